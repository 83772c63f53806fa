Imports System.Runtime.CompilerServices

Namespace Belderio.CAD

    ''' <summary>The lines of a list of edges (walls or snow melt edges) that drawing tools snap to.</summary>
    Public Module EdgeListExtensions

        ''' <summary>The lines the edges are drawn on.</summary>
        <Extension()>
        Public Function Vectors(Of T As Document.DrawingEntities.EdgeBase)(ByVal edges As IEnumerable(Of T)) As Geometry.VectorCollection
            Dim result As New Geometry.VectorCollection
            For Each e In edges
                If e.Vector IsNot Nothing Then result.Add(e.Vector)
            Next
            Return result
        End Function

        ''' <summary>The centre lines of the edges: the lines they are drawn on.</summary>
        <Extension()>
        Public Function CenterlineVectors(Of T As Document.DrawingEntities.EdgeBase)(ByVal edges As IEnumerable(Of T)) As Geometry.VectorCollection
            Return Vectors(edges)
        End Function

        ''' <summary>The faces of the edges: both faces of a wall, the line itself of an edge without thickness.</summary>
        <Extension()>
        Public Function EdgeVectors(Of T As Document.DrawingEntities.EdgeBase)(ByVal edges As IEnumerable(Of T)) As Geometry.VectorCollection
            Dim result As New Geometry.VectorCollection
            For Each e In edges
                Dim w = TryCast(e, Document.DrawingEntities.Wall)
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
