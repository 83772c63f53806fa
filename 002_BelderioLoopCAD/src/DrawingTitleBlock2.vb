''' <summary>
''' Attaches an empty handler to the Detail1 section's Format event.
''' </summary>
Public Class DrawingTitleBlock2

    Private Sub Detail1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format

    End Sub
End Class
