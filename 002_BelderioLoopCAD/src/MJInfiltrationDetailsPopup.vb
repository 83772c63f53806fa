''' <summary>
''' Form whose OK button closes it and reports DialogResult.OK to whoever opened it.
''' </summary>
Public Class MJInfiltrationDetailsPopup


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


End Class
