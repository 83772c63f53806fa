' Confirmation dialog whose OK button sets DialogResult to OK before closing, so the caller can
' tell acceptance from dismissal.
Imports DevComponents.DotNetBar

Public Class ConstructionDetailsPopup
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ConstructionDetailsPopup_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Escape closes without setting a result, so a dialog shown with ShowDialog reports
        ' Cancel.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
