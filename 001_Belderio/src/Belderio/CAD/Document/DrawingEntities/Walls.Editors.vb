Imports System.Runtime.CompilerServices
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

    ''' <summary>The lines of a list of edges (walls or snow melt edges) that drawing tools snap to.</summary>
    Public Module EdgeListExtensions

        ''' <summary>The lines the edges are drawn on.</summary>
        <Extension()>
        Public Function Vectors(Of T As EdgeBase)(ByVal edges As IEnumerable(Of T)) As VectorCollection
            Dim result As New VectorCollection
            For Each e In edges
                If e.Vector IsNot Nothing Then result.Add(e.Vector)
            Next
            Return result
        End Function

        ''' <summary>The centre lines of the edges: the lines they are drawn on.</summary>
        <Extension()>
        Public Function CenterlineVectors(Of T As EdgeBase)(ByVal edges As IEnumerable(Of T)) As VectorCollection
            Return Vectors(edges)
        End Function

        ''' <summary>The faces of the edges: both faces of a wall, the line itself of an edge without thickness.</summary>
        <Extension()>
        Public Function EdgeVectors(Of T As EdgeBase)(ByVal edges As IEnumerable(Of T)) As VectorCollection
            Dim result As New VectorCollection
            For Each e In edges
                Dim w = TryCast(e, Wall)
                If w IsNot Nothing Then
                    result.Add(w.LeftVectors)
                    result.Add(w.RightVectors)
                ElseIf e.Vector IsNot Nothing Then
                    result.Add(e.Vector)
                End If
            Next
            Return result
        End Function

    End Module

End Namespace
