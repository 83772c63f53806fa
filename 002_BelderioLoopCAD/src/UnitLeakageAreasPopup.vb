''' <summary>
''' Closes this popup as a dialog: the OK button sets DialogResult to OK before closing, while
''' releasing Escape closes the form without setting a result first.
''' </summary>
Public Class UnitLeakageAreasPopup

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub UnitLeakageAreasPopup_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

End Class
