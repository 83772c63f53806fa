' Shows a log of applied template overrides, listing only those flagged for display, and marks
' itself as not needing to be shown when none are flagged.
Namespace ProjectTemplates
Public Class ProjectTemplateOverrideDisplayForm

    Public ShowDialogToUser As Boolean = True

    Public Sub New(appliedOverrides As List(Of ProjectTemplateOverride))
        InitializeComponent()

        TextBoxLog.AppendText("Template Override Log" & vbNewLine)
        Dim shouldOverrideDialogBeVisible As Boolean = False

        For Each o In appliedOverrides
            If o.DisplayOverrideToUser = True Then
                shouldOverrideDialogBeVisible = True
                ' A blank line separates each explanation from the entry before it.
                TextBoxLog.AppendText(vbCrLf)
                TextBoxLog.AppendText(o.OverrideExplanation & vbNewLine)
            End If
        Next

        ' With nothing to show, the result is preset to OK and ShowDialogToUser is cleared so the
        ' caller can skip displaying the form.
        If shouldOverrideDialogBeVisible = False Then
            ShowDialogToUser = False
            Me.DialogResult = DialogResult.OK
        End If
    End Sub


    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
End Namespace
