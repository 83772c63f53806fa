' Always-enabled menu command that opens the calculation methods dialog modally and disposes it
' when closed, labelled "Calculations" with no images.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Radiant

Public Class ShowCalculationMethodsDialogCommand
    Implements ICommand

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    Public Sub Execute() Implements ICommand.Execute
        ' The dialog result is ignored; the Using block disposes the dialog once ShowDialog
        ' returns.
        Using dlg As New LoopCADMainMenu_CalculationMethodsDialog
            dlg.ShowDialog()
        End Using
    End Sub

    Private ReadOnly Property ICommand_LargeImage As System.Drawing.Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The getter has no Return, so it yields the default value of eShortcut, which is zero for an
    ''' enum.
    ''' </summary>
    Private ReadOnly Property ICommand_Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get

        End Get
    End Property

    Private ReadOnly Property ICommand_SmallImage As System.Drawing.Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICommand_Text As String Implements ICommand.Text
        Get
            Return "Calculations"
        End Get
    End Property

    Private ReadOnly Property ICommand_ToolTipText As String Implements ICommand.ToolTipText
        Get
            Return "Show Calculations"
        End Get
    End Property
End Class
