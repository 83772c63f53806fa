' Always-enabled command that opens the multiple tube spacing dialog modally with fixed starting
' values and disposes it once closed.
Imports Belderio.CAD.Application
Imports Belderio.Units

Public Class ShowMultiTubeSpacingDialogCommand
    Implements ICommand

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    Public Sub Execute() Implements ICommand.Execute
        ' The area and length are built by multiplying unit constants, giving 100 square feet and
        ' 12 inches; the last two arguments are passed as Nothing.
        Using dlg As New MultiTubeSpacingDialog(100 * UnitArea.Feet2, 12 * UnitLength.Inches, Nothing, Nothing)
            dlg.ShowDialog()
        End Using
    End Sub

    Private ReadOnly Property ICommand_LargeImage As System.Drawing.Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' With no Return, this getter yields eShortcut's default zero value.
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
            Return "Multiple Tube Spacings"
        End Get
    End Property

    Private ReadOnly Property ICommand_ToolTipText As String Implements ICommand.ToolTipText
        Get
            Return "Set Multiple Tube Spacings"
        End Get
    End Property
End Class
