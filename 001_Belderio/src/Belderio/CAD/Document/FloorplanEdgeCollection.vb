Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The edges of a floorplan (the snow melt edges, or any edges given): their lines, and adding a
    ''' new edge to the floorplan joined into the others where they meet.
    ''' </summary>
    Public Class FloorplanEdgeCollection
        Inherits Collection(Of EdgeBase)

        Private ReadOnly m_Floorplan As FloorplanDrawing

        ''' <summary>The given edges of floorplan (entities that are not edges are left out).</summary>
        Public Sub New(ByVal floorplan As FloorplanDrawing, ByVal edges As IEnumerable)
            m_Floorplan = floorplan
            If edges Is Nothing Then Exit Sub
            For Each e In edges
                If TypeOf e Is EdgeBase Then Add(DirectCast(e, EdgeBase))
            Next
        End Sub

        ''' <summary>The floorplan the edges are on.</summary>
        Public ReadOnly Property Floorplan As FloorplanDrawing
            Get
                Return m_Floorplan
            End Get
        End Property

        ''' <summary>The lines of the edges.</summary>
        Public ReadOnly Property Vectors As VectorCollection
            Get
                Dim result As New VectorCollection
                For Each e In Me
                    If e.Vector IsNot Nothing Then result.Add(e.Vector)
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Adds edge to the floorplan and to the list, joined into the edges already there: an edge with
        ''' an end of the new one on its middle is cut in two there, and the new edge is cut at every end of
        ''' another that lies on its middle. An edge of no length, or one lying on an edge already there, is
        ''' not added. Returns the pieces added.
        ''' </summary>
        Public Function AddWall(ByVal edge As EdgeBase) As List(Of EdgeBase)
            Dim added As New List(Of EdgeBase)
            If edge Is Nothing OrElse edge.Vector Is Nothing OrElse edge.Vector.Length <= PointG.Tolerance Then Return added

            ' Existing edges with an end of the new edge on their middle are cut there.
            For Each p In {edge.Vector.Point1, edge.Vector.Point2}
                For Each other In Me.ToList()
                    If IsOnMiddle(other.Vector, p) Then SplitEdge(other, p)
                Next
            Next

            ' The new edge is cut at the ends of the others that lie on its middle, in order along it.
            Dim cuts = Me.SelectMany(Function(o) {o.Vector.Point1, o.Vector.Point2}).Where(Function(p) IsOnMiddle(edge.Vector, p)).
                OrderBy(Function(p) p.DistancePointToPoint(edge.Vector.Point1)).ToList()
            Dim start = edge.Vector.Point1
            Dim pieces As New List(Of Vector)
            For Each c In cuts
                If c.DistancePointToPoint(start) > PointG.Tolerance Then
                    pieces.Add(New Vector(start.Clone(), c.Clone()))
                    start = c
                End If
            Next
            pieces.Add(New Vector(start.Clone(), edge.Vector.Point2.Clone()))

            For i As Integer = 0 To pieces.Count - 1
                Dim v = pieces(i)
                If v.Length <= PointG.Tolerance OrElse Me.Any(Function(o) SameLine(o.Vector, v)) Then Continue For
                Dim piece As EdgeBase = If(i = 0, edge, New EdgeBase(v))
                piece.Vector = v
                m_Floorplan.Entities.Add(piece)
                Add(piece)
                added.Add(piece)
            Next
            Return added
        End Function

        ' Cuts edge at p: it keeps the part up to p and a new edge takes the rest.
        Private Sub SplitEdge(ByVal edge As EdgeBase, ByVal p As PointG)
            Dim rest As New EdgeBase(New Vector(p.Clone(), edge.Vector.Point2.Clone()))
            edge.OpenForWrite()
            edge.Vector = New Vector(edge.Vector.Point1.Clone(), p.Clone())
            m_Floorplan.Entities.Add(rest)
            Add(rest)
        End Sub

        ' True when p lies on v away from its ends.
        Friend Shared Function IsOnMiddle(ByVal v As Vector, ByVal p As PointG) As Boolean
            If v Is Nothing OrElse p Is Nothing Then Return False
            If p.DistancePointToPoint(v.Point1) <= PointG.Tolerance OrElse p.DistancePointToPoint(v.Point2) <= PointG.Tolerance Then Return False
            Return v.DistanceToPoint(p) <= PointG.Tolerance
        End Function

        ' True when a and b join the same two points (either way round).
        Friend Shared Function SameLine(ByVal a As Vector, ByVal b As Vector) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return False
            Return (a.Point1.DistancePointToPoint(b.Point1) <= PointG.Tolerance AndAlso a.Point2.DistancePointToPoint(b.Point2) <= PointG.Tolerance) OrElse
                   (a.Point1.DistancePointToPoint(b.Point2) <= PointG.Tolerance AndAlso a.Point2.DistancePointToPoint(b.Point1) <= PointG.Tolerance)
        End Function

    End Class

End Namespace
