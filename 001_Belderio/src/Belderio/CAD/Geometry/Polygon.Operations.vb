Namespace Belderio.CAD.Geometry

    Partial Public Class Polygon

#Region "Overlay (cutting, intersecting and joining regions)"
        ''' <summary>
        ''' The regions made by laying all the edges on one another: they are split where they
        ''' cross, the faces of the resulting plane graph are found, the faces that keep(...)
        ''' accepts (tested at an inside point of each) are kept, and neighbouring kept faces are
        ''' joined by dropping the edges they share. Only outer rings are returned.
        ''' </summary>
        Friend Shared Function Overlay(ByVal edges As VectorCollection, ByVal keep As Func(Of PointG, Boolean)) As PolygonCollection
            Dim kept As New List(Of Polygon)
            For Each face As Polygon In edges.MinimalPolygons3
                If face.Area <= PointG.Tolerance Then Continue For
                If keep(face.LabelPoint) Then kept.Add(face)
            Next
            ' Directed edges of the kept faces; an edge met both ways lies between two kept faces.
            Dim directed As New List(Of Vector)
            For Each f As Polygon In kept
                directed.AddRange(f.EdgeVectors)
            Next
            Dim boundary As New List(Of Vector)
            For Each e As Vector In directed
                Dim isShared As Boolean = directed.Any(Function(o) o.Point1.IsEqualTo(e.Point2) AndAlso o.Point2.IsEqualTo(e.Point1))
                If Not isShared Then boundary.Add(e)
            Next
            Dim result As New PolygonCollection
            While boundary.Count > 0
                Dim ring As New Polygon
                Dim e As Vector = boundary(0)
                boundary.RemoveAt(0)
                ring.Points.Add(e.Point1.Clone)
                Dim tip As PointG = e.Point2
                Do Until tip.IsEqualTo(ring.Points.FirstPoint)
                    Dim nxt As Vector = boundary.FirstOrDefault(Function(o) o.Point1.IsEqualTo(tip))
                    If nxt Is Nothing Then Exit Do
                    boundary.Remove(nxt)
                    ring.Points.Add(tip.Clone)
                    tip = nxt.Point2
                Loop
                ring.RemoveCollinearPoints()
                If ring.Points.Count >= 3 AndAlso ring.AreaSigned > PointG.Tolerance Then result.Add(ring)
            End While
            Return result
        End Function

        ''' <summary>True when p lies strictly inside (ray casting, no edge test).</summary>
        Private Function Holds(ByVal p As PointG) As Boolean
            Return FastIsXYInside(p.X, p.Y, EdgeVectors)
        End Function

        ''' <summary>The parts of this polygon outside all of the others (points first rounded to tol when tol is given).</summary>
        Public Function SubtractPolygons(ByVal others As PolygonCollection, Optional ByVal tol As Double = -1.0) As PolygonCollection
            Dim a As Polygon = If(tol > 0, NormalizedCopy(tol), Clone())
            Dim bs As New List(Of Polygon)
            Dim edges As VectorCollection = a.EdgeVectors
            For Each b As Polygon In others
                Dim bb As Polygon = If(tol > 0, b.NormalizedCopy(tol), b)
                bs.Add(bb)
                edges.Add(bb.EdgeVectors)
            Next
            Return Overlay(edges, Function(p) a.Holds(p) AndAlso Not bs.Any(Function(b) b.Holds(p)))
        End Function

        ''' <summary>The regions that this polygon and the other both cover.</summary>
        Public Function GetIntersectingRegion(ByVal other As Polygon) As PolygonCollection
            Dim edges As VectorCollection = EdgeVectors
            edges.Add(other.EdgeVectors)
            Return Overlay(edges, Function(p) Holds(p) AndAlso other.Holds(p))
        End Function

        ''' <summary>The pieces made by cutting this polygon along a polyline that crosses it.</summary>
        Public Function Split(ByVal cutLine As Polyline) As PolygonCollection
            Dim edges As VectorCollection = EdgeVectors
            edges.Add(cutLine.Vectors)
            Dim pieces As New PolygonCollection
            For Each face As Polygon In edges.MinimalPolygons3
                If face.Area > PointG.Tolerance AndAlso Holds(face.LabelPoint) Then pieces.Add(face)
            Next
            Return pieces
        End Function
#End Region

#Region "Tests against other shapes"
        ''' <summary>True when the other polygon lies wholly inside this one (touching edges allowed).</summary>
        Public Function IsPolygonInside(ByVal other As Polygon) As Boolean
            If Not IsPointsInside(other.Points, True) Then Return False
            Dim mine As VectorCollection = EdgeVectors
            For Each e As Vector In other.EdgeVectors
                For Each m As Vector In mine
                    If m.CanVectorsIntersect(e) AndAlso m.IntersectPoint(e, False) IsNot Nothing Then Return False
                Next
                If Not IsPointInside(e.GetMidPoint, True) Then Return False
            Next
            Return True
        End Function

        ''' <summary>True when the polyline lies wholly inside (its points on an edge counting as inside with includeEdge).</summary>
        Public Function IsPolylineInside(ByVal polyline As Polyline, Optional ByVal includeEdge As Boolean = True) As Boolean
            If Not IsPointsInside(polyline.Points, includeEdge) Then Return False
            Dim mine As VectorCollection = EdgeVectors
            For Each e As Vector In polyline.Vectors
                For Each m As Vector In mine
                    If m.CanVectorsIntersect(e) AndAlso m.IntersectPoint(e, False) IsNot Nothing Then Return False
                Next
            Next
            Return True
        End Function

        ''' <summary>Where the vector meets the edges; with includeEnds touches at ends count.</summary>
        Public Function IntersectPoints(ByVal v As Vector, Optional ByVal includeEnds As Boolean = True) As PointCollection
            Dim pc As New PointCollection
            For Each e As Vector In EdgeVectors
                If e.CanVectorsIntersect(v) Then
                    Dim p As PointG = e.IntersectPoint(v, includeEnds)
                    If p IsNot Nothing AndAlso Not pc.Includes(p) Then pc.Add(p)
                End If
            Next
            Return pc
        End Function
#End Region

#Region "Derived polygons"
        ''' <summary>A copy with every coordinate rounded to a multiple of tol and repeated points removed.</summary>
        Public Function NormalizedCopy(ByVal tol As Double) As Polygon
            Dim pg As Polygon = Clone()
            For Each p As PointG In pg.Points
                p.Normalize(tol)
            Next
            pg.RemoveDuplicatePoints()
            Return pg
        End Function

        ''' <summary>
        ''' A copy with every edge moved by distance: side 1 outward, side 2 inward (a negative
        ''' distance goes the other way), corners mitred. With removeCollinear points left on a
        ''' straight run are dropped.
        ''' </summary>
        Public Function GenerateCongruentPolygon(ByVal distance As Double, ByVal side As Integer, ByVal removeCollinear As Boolean) As Polygon
            Dim pg As Polygon = If(side = 1, InflatePolygon(distance), ShrinkPolygon(distance))
            If removeCollinear Then pg.RemoveCollinearPoints()
            Return pg
        End Function

        ''' <summary>A copy with points dropped that lie within tol of the line joining their kept neighbours (Douglas-Peucker).</summary>
        Public Function RecursiveSimplify(ByVal tol As Double) As Polygon
            Dim n As Integer = m_Points.Count
            If n < 4 Then Return Clone()
            ' Split the ring at the point farthest from the first, simplify both halves.
            Dim far As Integer = 0, farD As Double = -1
            For i As Integer = 1 To n - 1
                Dim d As Double = m_Points(0).DistancePointToPoint(m_Points(i))
                If d > farD Then
                    farD = d
                    far = i
                End If
            Next
            Dim keepIt(n) As Boolean
            keepIt(0) = True
            keepIt(far) = True
            Dim ring As New List(Of PointG)(m_Points)
            ring.Add(m_Points(0))
            keepIt(n) = True
            Simplify(ring, 0, far, tol, keepIt)
            Simplify(ring, far, n, tol, keepIt)
            Dim pg As New Polygon
            For i As Integer = 0 To n - 1
                If keepIt(i) Then pg.Points.Add(m_Points(i).Clone)
            Next
            Return pg
        End Function

        Private Shared Sub Simplify(ByVal pts As List(Of PointG), ByVal first As Integer, ByVal last As Integer, ByVal tol As Double, ByVal keepIt As Boolean())
            If last - first < 2 Then Return
            Dim chord As New Vector(pts(first), pts(last))
            Dim far As Integer = -1, farD As Double = -1
            For i As Integer = first + 1 To last - 1
                Dim d As Double = chord.DistanceToPoint(pts(i))
                If d > farD Then
                    farD = d
                    far = i
                End If
            Next
            If farD > tol Then
                keepIt(far) = True
                Simplify(pts, first, far, tol, keepIt)
                Simplify(pts, far, last, tol, keepIt)
            End If
        End Sub

        ''' <summary>The smallest rectangle round the polygon whose sides run along angleRadians and across it.</summary>
        Public Function RelativeBoundingRectangle(ByVal angleRadians As Double) As Polygon
            Dim c As PointG = PointG.Origin
            Dim turned As Polygon = Clone()
            turned.Rotate(c, -angleRadians)
            Dim r As Polygon = turned.BoundingRectangle.Polygon
            r.Rotate(c, angleRadians)
            Return r
        End Function

        ''' <summary>
        ''' The runs of edges that face the given vector: edges whose outward side looks towards
        ''' the vector's line and whose middle projects onto it, chained into polylines.
        ''' </summary>
        Public Function PolylinesFacingBoundingVector(ByVal bounding As Vector) As PolylineCollection
            Dim result As New PolylineCollection
            Dim ccw As Boolean = AreaSigned >= 0
            Dim current As Polyline = Nothing
            For Each e As Vector In EdgeVectors
                Dim m As PointG = e.GetMidPoint
                Dim outward As PointG = m.OffsetPolar(1.0, e.AngleRadians + If(ccw, -Math.PI / 2, Math.PI / 2))
                Dim foot As PointG = bounding.PointPerpendicularToPoint(m)
                Dim onSpan As Boolean = bounding.IsPointOnVector(foot, Math.Max(PointG.Tolerance, bounding.Length * 0.000001))
                Dim facing As Boolean = onSpan AndAlso (m.DistancePointToPoint(foot) <= PointG.Tolerance OrElse outward.DistancePointToPoint(foot) < m.DistancePointToPoint(foot))
                If facing Then
                    If current Is Nothing Then
                        current = New Polyline
                        current.Points.Add(e.Point1.Clone)
                        result.Add(current)
                    End If
                    current.Points.Add(e.Point2.Clone)
                Else
                    current = Nothing
                End If
            Next
            Return result
        End Function

        ''' <summary>A box of the given width and height, lower-left at the origin, its corners rounded with the given radius in segments steps each.</summary>
        Public Shared Function RoundedBox(ByVal width As Double, ByVal height As Double, ByVal radius As Double, ByVal segments As Integer) As Polygon
            Return RoundedCorners(New RectangleG(width, height).Polygon, radius, segments)
        End Function

        ''' <summary>A copy of the polygon with each corner replaced by an arc of the given radius in segments steps.</summary>
        Public Shared Function RoundedCorners(ByVal polygon As Polygon, ByVal radius As Double, ByVal segments As Integer) As Polygon
            Dim pg As New Polygon
            Dim edges As VectorCollection = polygon.EdgeVectors
            Dim n As Integer = edges.Count
            If segments < 1 Then segments = 1
            For i As Integer = 0 To n - 1
                Dim before As Vector = edges((i - 1 + n) Mod n), after As Vector = edges(i)
                Dim turn As Double = Math.Abs(before.AngleBetween(after))
                Dim r As Double = radius
                If turn > 0.000001 Then r = Math.Min(radius, Math.Min(before.Length, after.Length) / 2 / Math.Tan(turn / 2))
                Dim arc As Arc = before.Fillet(after, r)
                If arc Is Nothing Then
                    pg.Points.Add(after.Point1.Clone)
                Else
                    For k As Integer = 0 To segments
                        Dim a As Double = (arc.StartAngle + arc.SweepAngleDegrees * k / segments) * Math.PI / 180.0
                        pg.Points.Add(arc.Center.OffsetPolar(arc.Radius, a))
                    Next
                End If
            Next
            Return pg
        End Function
#End Region

    End Class

End Namespace
