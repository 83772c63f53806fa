Namespace Belderio.CAD.Geometry

    Partial Public Class Vector

        ''' <summary>
        ''' A vector from point to point moved by dx, dy: New Vector(p, 1, 0) runs one unit along X
        ''' from p, New Vector(p, length) runs length along X.
        ''' </summary>
        Public Sub New(ByVal point As PointG, ByVal dx As Double, Optional ByVal dy As Double = 0)
            Me.New(point.Clone(), New PointG(point.X + dx, point.Y + dy, point.Z))
        End Sub

        ''' <summary>Moves both ends by distance in the direction angleRadians.</summary>
        Public Sub OffsetPolar(ByVal distance As Double, ByVal angleRadians As Double)
            Translate(distance * Math.Cos(angleRadians), distance * Math.Sin(angleRadians))
        End Sub

    End Class

End Namespace
