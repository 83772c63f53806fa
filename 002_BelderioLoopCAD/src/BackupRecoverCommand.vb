' Menu command that recovers a project backup through the application window and is offered only
' while no document is open. Any exception raised during recovery is caught and its message is
' shown in a warning box, so a failed recovery does not end the application.
Imports Belderio.CAD.Application

Public Class BackupRecoverCommand
    Implements ICommand

    ''' <summary>
    ''' This is the reverse of the other commands, which need an open document. It is Overridable,
    ''' so a subclass can change when recovery is offered.
    ''' </summary>
    Public Overridable Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return App.AW.CurrentDocument Is Nothing
    End Function

    Public Sub Execute() Implements ICommand.Execute

        Try
            App.AW.RecoverBackup()
        Catch ex As Exception
            MsgBox("The following error occurred with the 'Backup Recovery' tool." & _
                    vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Error!")
        End Try

    End Sub

    Private ReadOnly Property LargeImage As Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property SmallImage As Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get

        End Get
    End Property

    Private ReadOnly Property Text As String Implements ICommand.Text
        Get
            Return "Recover Backup File"
        End Get
    End Property


    Private ReadOnly Property ToolTipText As String Implements ICommand.ToolTipText
        Get
            Return "Recover the backup of a project file"
        End Get
    End Property

End Class
