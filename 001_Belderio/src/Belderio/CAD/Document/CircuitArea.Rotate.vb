Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    Partial Public Class CircuitArea

        ''' <summary>Turns the area's outline (and its label) by angleRadians, counterclockwise, about center.</summary>
        Public Sub Rotate(ByVal center As PointG, ByVal angleRadians As Double)
            If center Is Nothing Then Exit Sub
            Using m As New Drawing2D.Matrix
                m.RotateAt(CSng(angleRadians * 180 / Math.PI), New PointF(CSng(center.X), CSng(center.Y)))
                Transform(m)
            End Using
        End Sub

    End Class

End Namespace
