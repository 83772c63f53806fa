Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' The faces of a wall that circuits and areas snap to.
    Partial Public Class Wall

        ''' <summary>The wall's face on its left (walking from its first point to its second): its line moved left by half the thickness.</summary>
        Public ReadOnly Property LeftVectors As VectorCollection
            Get
                Return FaceVectors(1)
            End Get
        End Property

        ''' <summary>The wall's face on its right: its line moved right by half the thickness.</summary>
        Public ReadOnly Property RightVectors As VectorCollection
            Get
                Return FaceVectors(-1)
            End Get
        End Property

        ' The wall's line moved by half the thickness to the side (1 left, -1 right).
        Private Function FaceVectors(ByVal side As Integer) As VectorCollection
            Dim result As New VectorCollection
            If m_Vector Is Nothing OrElse m_Vector.IsZeroLength Then Return result
            Dim half As Double = If(Floorplan IsNot Nothing, Floorplan.ConvertToWorld(Thickness), Thickness.ConvertTo(UnitLength.Inches)) / 2
            Dim face As Vector = m_Vector.Clone()
            Dim a = m_Vector.AngleRadians + side * Math.PI / 2
            face.Translate(half * Math.Cos(a), half * Math.Sin(a))
            result.Add(face)
            Return result
        End Function

    End Class

End Namespace
