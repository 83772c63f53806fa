Namespace CustomControls
Public Class DoubleBufferedTableLayoutPanel
    Inherits TableLayoutPanel

    Public Sub New()
        ' DoubleBuffered is protected, so setting it needs a subclass. It reduces flicker while
        ' cells repaint.
        DoubleBuffered = True
    End Sub

End Class
End Namespace
