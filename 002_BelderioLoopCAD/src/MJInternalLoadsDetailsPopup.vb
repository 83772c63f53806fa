''' <summary>
''' Dialog whose OK button closes it and reports OK to the caller.
''' </summary>
Public Class MJInternalLoadsDetailsPopup

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' ShowDialog returns this result after Close.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
