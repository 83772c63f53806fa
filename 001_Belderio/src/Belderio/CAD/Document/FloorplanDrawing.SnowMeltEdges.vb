Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ' A floorplan's snow melt edges: the plain edges that bound its snow melt areas, and the areas
    ' made in the outlines they close.
    Partial Public Class FloorplanDrawing

        ''' <summary>The snow melt edges of the floorplan: its edges that are not walls.</summary>
        Public ReadOnly Property SnowMeltEdges As FloorplanEdgeCollection
            Get
                Return New FloorplanEdgeCollection(Me, Entities.OfType(Of EdgeBase)().Where(Function(e) Not TypeOf e Is Wall))
            End Get
        End Property

        ''' <summary>Adds a snow melt edge, joined into the floorplan's other snow melt edges where they meet.</summary>
        Public Sub AddSnowMeltEdge(ByVal edge As EdgeBase)
            SnowMeltEdges.AddWall(edge)
        End Sub

        ''' <summary>
        ''' Makes a snow melt area, with the project's snow melt panel, in each closed outline of snow
        ''' melt edges that no area or room covers yet (an outline drawn by Draw Boundary).
        ''' </summary>
        Private Sub MakeSnowMeltAreasFromEdges()
            ' The corners (one per place) and, for each, the corners its edges lead to.
            Dim corners As New List(Of PointG)
            Dim links As New List(Of List(Of Integer))
            Dim cornerAt = Function(p As PointG) As Integer
                               Dim i = corners.FindIndex(Function(c) c.DistancePointToPoint(p) <= PointG.Tolerance)
                               If i >= 0 Then Return i
                               corners.Add(p)
                               links.Add(New List(Of Integer))
                               Return corners.Count - 1
                           End Function
            For Each e In SnowMeltEdges.Where(Function(x) x.Vector IsNot Nothing AndAlso x.Vector.Length > PointG.Tolerance)
                Dim a = cornerAt(e.Vector.Point1), b = cornerAt(e.Vector.Point2)
                If a = b OrElse links(a).Contains(b) Then Continue For
                links(a).Add(b)
                links(b).Add(a)
            Next
            ' Edges that end loose close nothing.
            Dim pruned = True
            While pruned
                pruned = False
                For i = 0 To corners.Count - 1
                    If links(i).Count = 1 Then
                        links(links(i)(0)).Remove(i)
                        links(i).Clear()
                        pruned = True
                    End If
                Next
            End While
            ' Each corner's links in turning order; walking each edge both ways and always taking the
            ' next edge clockwise goes round every face once, the enclosed ones anticlockwise.
            Dim angle = Function(a As Integer, b As Integer) Math.Atan2(corners(b).Y - corners(a).Y, corners(b).X - corners(a).X)
            For i = 0 To corners.Count - 1
                Dim from = i
                links(i).Sort(Function(x, y) angle(from, x).CompareTo(angle(from, y)))
            Next
            Dim walked As New HashSet(Of Long)
            For start = 0 To corners.Count - 1
                For Each firstNext In links(start)
                    Dim a = start, b = firstNext
                    Dim face As New List(Of PointG)
                    While walked.Add(CLng(a) * corners.Count + b)
                        face.Add(corners(a))
                        Dim around = links(b)
                        Dim k = around.IndexOf(a)
                        Dim c = around((k + around.Count - 1) Mod around.Count)
                        a = b
                        b = c
                    End While
                    If face.Count < 3 Then Continue For
                    Dim twiceArea = 0.0
                    For j = 0 To face.Count - 1
                        Dim p = face(j), q = face((j + 1) Mod face.Count)
                        twiceArea += p.X * q.Y - q.X * p.Y
                    Next
                    If twiceArea <= 2 * PointG.Tolerance Then Continue For
                    Dim outline As New Polygon(face.Select(Function(p) p.Clone()))
                    Dim inside = outline.LabelPoint
                    If SnowMeltAreas.Any(Function(x) x.Polygon IsNot Nothing AndAlso x.Polygon.IsPointInside(inside)) OrElse Rooms.FindRoomAtPoint(inside) IsNot Nothing Then Continue For
                    Dim area As New SnowMeltArea(outline)
                    Entities.Add(area)
                    area.SnowMeltPanel.ResetToDefaults()
                Next
            Next
        End Sub

    End Class

End Namespace
