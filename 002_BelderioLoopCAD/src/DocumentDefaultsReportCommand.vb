' Exposes the document defaults report as a host command: the interface properties supply its
' caption and empty image and tooltip values, and Execute shows the report form as a modal dialog.
Imports Belderio.CAD.Application

''' <summary>
''' Always-enabled command that opens the document defaults report.
''' </summary>
Public Class DocumentDefaultsReportCommand
    Implements ICommand

    ''' <summary>
    ''' These members are Private, so callers reach them only through the ICommand interface.
    ''' </summary>
    Private ReadOnly Property Image As Drawing.Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get
        End Get
    End Property

    Private ReadOnly Property SmallImage As Drawing.Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Text As String Implements ICommand.Text
        Get
            Return "Document Defaults Report"
        End Get
    End Property

    Private ReadOnly Property ToolTipText As String Implements ICommand.ToolTipText
        Get
            Return Nothing
        End Get
    End Property

    Public Sub Execute() Implements ICommand.Execute
        ' The Using block disposes the form once the dialog closes, so each run builds a fresh
        ' form.
        Using f As New DocumentDefaultsReportForm
            ' ShowDialog blocks until the form closes.
            f.ShowDialog()
        End Using
    End Sub

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        ' No document or selection state is checked.
        Return True
    End Function
End Class
