Namespace Belderio.CAD.Geometry

    ''' <summary>
    ''' An open chain of points. Corners can be rounded (filleted): the radius at a corner is
    ''' the number held in that point's Tag, or the default radius when the tag holds none.
    ''' </summary>
    <Serializable()>
    Public Class Polyline

#Region "Fields"
        ''' <summary>Fillet radius used at a corner whose point carries no radius.</summary>
        Public Const DefaultFilletRadius As Double = 6.0
        Private m_Points As PointCollection
        <NonSerialized> Private m_FilletObjects As ArrayList
#End Region

#Region "Constructors"
        ''' <summary>An empty polyline.</summary>
        Public Sub New()
            m_Points = New PointCollection
        End Sub

        ''' <summary>A polyline through the given points (the point references are kept).</summary>
        Public Sub New(ByVal points As IEnumerable(Of PointG))
            m_Points = New PointCollection
            If points IsNot Nothing Then m_Points.AddPoints(points)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The points, in order.</summary>
        Public Property Points As PointCollection
            Get
                Return m_Points
            End Get
            Set(ByVal value As PointCollection)
                m_Points = value
                m_FilletObjects = Nothing
            End Set
        End Property

        ''' <summary>The first point.</summary>
        Public ReadOnly Property StartPoint As PointG
            Get
                Return m_Points.FirstPoint
            End Get
        End Property

        ''' <summary>The last point.</summary>
        Public ReadOnly Property EndPoint As PointG
            Get
                Return m_Points.LastPoint
            End Get
        End Property

        ''' <summary>The first segment, or Nothing with fewer than two points.</summary>
        Public ReadOnly Property StartVector As Vector
            Get
                If m_Points.Count < 2 Then Return Nothing
                Return New Vector(m_Points(0), m_Points(1))
            End Get
        End Property

        ''' <summary>The last segment, or Nothing with fewer than two points.</summary>
        Public ReadOnly Property EndVector As Vector
            Get
                If m_Points.Count < 2 Then Return Nothing
                Return New Vector(m_Points(m_Points.Count - 2), m_Points(m_Points.Count - 1))
            End Get
        End Property

        ''' <summary>The segments, sharing the points.</summary>
        Public ReadOnly Property Vectors As VectorCollection
            Get
                Return m_Points.SequentialVectorization
            End Get
        End Property

        ''' <summary>The plan length along the points.</summary>
        Public ReadOnly Property Length As Double
            Get
                Return Vectors.Length
            End Get
        End Property

        ''' <summary>True when the last point is at the first.</summary>
        Public ReadOnly Property IsLoop As Boolean
            Get
                Return m_Points.Count > 2 AndAlso m_Points.FirstPoint.IsEqualTo(m_Points.LastPoint)
            End Get
        End Property

        ''' <summary>True when two segments that are not neighbours cross or touch.</summary>
        Public ReadOnly Property SelfIntersects As Boolean
            Get
                Dim vc As VectorCollection = Vectors
                For i As Integer = 0 To vc.Count - 1
                    For j As Integer = i + 2 To vc.Count - 1
                        If i = 0 AndAlso j = vc.Count - 1 AndAlso IsLoop Then Continue For
                        If vc(i).CanVectorsIntersect(vc(j)) AndAlso vc(i).IntersectPoint(vc(j), True) IsNot Nothing Then Return True
                    Next
                Next
                Return False
            End Get
        End Property
#End Region

#Region "Points"
        ''' <summary>Adds a point at the end.</summary>
        Public Sub AddPoint(ByVal p As PointG)
            m_Points.Add(p)
            m_FilletObjects = Nothing
        End Sub

        ''' <summary>Removes every point.</summary>
        Public Sub Clear()
            m_Points.Clear()
            m_FilletObjects = Nothing
        End Sub

        ''' <summary>The segments, sharing the points.</summary>
        Public Function SequentialVectorization() As VectorCollection
            Return m_Points.SequentialVectorization
        End Function

        ''' <summary>A copy with copied points.</summary>
        Public Function Clone() As Polyline
            Return New Polyline(m_Points.Clone)
        End Function

        ''' <summary>A copy running the other way (copied points).</summary>
        Public Function ReversePoints() As Polyline
            Dim pc As PointCollection = m_Points.Clone
            pc.ReverseOrder()
            Return New Polyline(pc)
        End Function

        ''' <summary>Replaces the points with the given ones (the references are kept).</summary>
        Public Sub Init(ByVal points As IEnumerable(Of PointG))
            m_Points = New PointCollection
            m_Points.AddPoints(points)
            m_FilletObjects = Nothing
        End Sub

        ''' <summary>True when no point repeats the one before it and no inner point lies on a straight run between its neighbours.</summary>
        Public Function Validate() As Boolean
            For i As Integer = 1 To m_Points.Count - 1
                If m_Points(i).IsEqualTo(m_Points(i - 1)) Then Return False
                If i < m_Points.Count - 1 AndAlso New Vector(m_Points(i - 1), m_Points(i + 1)).IsPointOnVector(m_Points(i)) Then Return False
            Next
            Return True
        End Function

        ''' <summary>Removes each point at the same plan place as the one before it.</summary>
        Public Sub RemoveSequentialDuplicatePoints()
            m_Points.RemoveSequentialDuplicatePoints()
            m_FilletObjects = Nothing
        End Sub

        ''' <summary>Removes inner points that lie on the straight line between their neighbours.</summary>
        Public Sub RemoveCollinearPoints()
            Dim i As Integer = 1
            While i < m_Points.Count - 1
                If New Vector(m_Points(i - 1), m_Points(i + 1)).DistancePerpendicularToPoint(m_Points(i)) <= PointG.Tolerance AndAlso
                   New Vector(m_Points(i - 1), m_Points(i + 1)).IsPointOnVector(m_Points(i)) Then
                    m_Points.RemoveAt(i)
                Else
                    i += 1
                End If
            End While
            m_FilletObjects = Nothing
        End Sub

        ''' <summary>Same as RemoveCollinearPoints: drops inner points on a straight run.</summary>
        Public Sub MergeCollinearPoints()
            RemoveCollinearPoints()
        End Sub

        ''' <summary>A copy without the inner points that lie on a straight run in space.</summary>
        Public Function MergeCollinearPoints3D() As Polyline
            Dim pc As PointCollection = m_Points.Clone
            pc.RemoveSequentialDuplicatePoints3D()
            Dim i As Integer = 1
            While i < pc.Count - 1
                Dim a As New Vector(pc(i - 1), pc(i)), b As New Vector(pc(i), pc(i + 1))
                If a.AngleBetween3D(b) < 0.0001 Then
                    pc.RemoveAt(i)
                Else
                    i += 1
                End If
            End While
            Return New Polyline(pc)
        End Function

        ''' <summary>True when x, y lies on one of the segments.</summary>
        Public Function IsXYOnPolyLine(ByVal x As Double, ByVal y As Double) As Boolean
            Return IsPointOnPolyline(New PointG(x, y))
        End Function

        ''' <summary>True when p lies on one of the segments.</summary>
        Public Function IsPointOnPolyline(ByVal p As PointG) As Boolean
            Return Vectors.VectorAtPoint(p) IsNot Nothing
        End Function

        ''' <summary>True when p lies on one of the segments in space.</summary>
        Public Function IsPointOnPolyline3D(ByVal p As PointG) As Boolean
            Return Vectors.Any(Function(v) v.DistanceToPoint3D(p) <= PointG.Tolerance)
        End Function

        ''' <summary>The parts of the line that lie inside the polygon, in order.</summary>
        Public Function Clip(ByVal polygon As Polygon) As PolylineCollection
            Dim result As New PolylineCollection
            Dim current As Polyline = Nothing
            For Each piece As Vector In Vectors.CutVectors(polygon.EdgeVectors)
                If piece.IsZeroLength Then Continue For
                If polygon.IsPointInside(piece.GetMidPoint, True) Then
                    If current Is Nothing OrElse Not current.EndPoint.IsEqualTo(piece.Point1) Then
                        current = New Polyline
                        current.Points.Add(piece.Point1)
                        result.Add(current)
                    End If
                    current.Points.Add(piece.Point2)
                Else
                    current = Nothing
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' The corners where the bend cannot reach minRadius (the neighbouring segments are too
        ''' short for an arc of that radius), joined in order as a polyline.
        ''' </summary>
        Public Function TEST_CheckForMinBendRadius(ByVal minRadius As Double) As Polyline
            Dim tight As New Polyline
            Dim vc As VectorCollection = Vectors
            For i As Integer = 1 To vc.Count - 1
                Dim turn As Double = Math.Abs(vc(i - 1).AngleBetween(vc(i)))
                If turn < 0.000001 Then Continue For
                Dim room As Double = Math.Min(vc(i - 1).Length, vc(i).Length) / 2
                If room / Math.Tan(turn / 2) < minRadius Then tight.Points.Add(vc(i).Point1.Clone)
            Next
            Return tight
        End Function

        ''' <summary>
        ''' A route from the line's last point to the target along the given vectors: the
        ''' shortest through the network they form, entered and left at the nearest nodes. With
        ''' side Left or Right the route must enter the network on that side of the last segment.
        ''' Nothing when the target cannot be reached.
        ''' </summary>
        Public Function FindPathToPoint(ByVal network As VectorCollection, ByVal target As PointG, ByVal side As Vector.avVectorSide) As Polyline
            If network Is Nothing OrElse m_Points.Count = 0 Then Return Nothing
            Dim nodes As New List(Of PointG)
            Dim adj As New List(Of List(Of Integer))
            Dim nodeOf = Function(p As PointG) As Integer
                             For i As Integer = 0 To nodes.Count - 1
                                 If nodes(i).IsEqualTo(p) Then Return i
                             Next
                             nodes.Add(p.Clone)
                             adj.Add(New List(Of Integer))
                             Return nodes.Count - 1
                         End Function
            For Each e As Vector In network.SplitVectors
                If e.IsZeroLength Then Continue For
                Dim a As Integer = nodeOf(e.Point1), b As Integer = nodeOf(e.Point2)
                If a <> b AndAlso Not adj(a).Contains(b) Then
                    adj(a).Add(b)
                    adj(b).Add(a)
                End If
            Next
            If nodes.Count = 0 Then Return Nothing
            Dim start As PointG = EndPoint
            Dim last As Vector = EndVector
            Dim allowed = Function(i As Integer) As Boolean
                              If last Is Nothing OrElse last.IsZeroLength Then Return True
                              Select Case side
                                  Case Vector.avVectorSide.Left, Vector.avVectorSide.TurnLeftSide
                                      Return last.IsLeftTurn(nodes(i))
                                  Case Vector.avVectorSide.Right, Vector.avVectorSide.TurnRightSide
                                      Return Not last.IsLeftTurn(nodes(i))
                                  Case Else
                                      Return True
                              End Select
                          End Function
            Dim candidates As List(Of Integer) = Enumerable.Range(0, nodes.Count).Where(allowed).ToList
            If candidates.Count = 0 Then Return Nothing
            Dim s As Integer = candidates.OrderBy(Function(i) nodes(i).DistancePointToPoint(start)).First
            Dim t As Integer = Enumerable.Range(0, nodes.Count).OrderBy(Function(i) nodes(i).DistancePointToPoint(target)).First
            ' Dijkstra over the network.
            Dim dist(nodes.Count - 1) As Double, prev(nodes.Count - 1) As Integer, done(nodes.Count - 1) As Boolean
            For i As Integer = 0 To nodes.Count - 1
                dist(i) = Double.MaxValue
                prev(i) = -1
            Next
            dist(s) = 0
            Do
                Dim u As Integer = -1
                For i As Integer = 0 To nodes.Count - 1
                    If Not done(i) AndAlso dist(i) < Double.MaxValue AndAlso (u < 0 OrElse dist(i) < dist(u)) Then u = i
                Next
                If u < 0 OrElse u = t Then Exit Do
                done(u) = True
                For Each w As Integer In adj(u)
                    Dim d As Double = dist(u) + nodes(u).DistancePointToPoint(nodes(w))
                    If d < dist(w) Then
                        dist(w) = d
                        prev(w) = u
                    End If
                Next
            Loop
            If dist(t) = Double.MaxValue Then Return Nothing
            Dim pl As New Polyline
            Dim k As Integer = t
            While k >= 0
                pl.Points.Insert(0, nodes(k).Clone)
                k = prev(k)
            End While
            pl.Points.Insert(0, start.Clone)
            pl.Points.Add(target.Clone)
            pl.RemoveSequentialDuplicatePoints()
            Return pl
        End Function

        ''' <summary>Inserts p into the segment it lies on, unless it is already a point of the line.</summary>
        Public Sub SafeInsertPoint(ByVal p As PointG)
            If m_Points.Includes(p) Then Return
            For i As Integer = 0 To m_Points.Count - 2
                If New Vector(m_Points(i), m_Points(i + 1)).IsPointOnVector(p) Then
                    m_Points.Insert(i + 1, p)
                    m_FilletObjects = Nothing
                    Return
                End If
            Next
        End Sub

        ''' <summary>The distance along the line from the start to p (p on or nearest the line).</summary>
        Public Function DistanceAlongLineToPoint(ByVal p As PointG) As Double
            Dim run As Double = 0, best As Double = 0, bestD As Double = Double.MaxValue
            For Each v As Vector In Vectors
                Dim q As PointG = v.ClosestPointOnVector(p)
                Dim d As Double = q.DistancePointToPoint(p)
                If d < bestD - PointG.Tolerance Then
                    bestD = d
                    best = run + v.Point1.DistancePointToPoint(q)
                End If
                run += v.Length
            Next
            Return best
        End Function

        ''' <summary>Cuts the line at p (on a segment): the part after p is dropped.</summary>
        Public Sub TruncateAtPoint(ByVal p As PointG)
            For i As Integer = 0 To m_Points.Count - 2
                If New Vector(m_Points(i), m_Points(i + 1)).IsPointOnVector(p) Then
                    While m_Points.Count > i + 1
                        m_Points.RemoveAt(m_Points.Count - 1)
                    End While
                    If Not m_Points(i).IsEqualTo(p) Then m_Points.Add(p.Clone)
                    m_FilletObjects = Nothing
                    Return
                End If
            Next
        End Sub

        ''' <summary>The two parts of the line on either side of p (p on a segment); empty when p is not on the line.</summary>
        Public Function SplitPolyline(ByVal p As PointG) As PolylineCollection
            Dim result As New PolylineCollection
            For i As Integer = 0 To m_Points.Count - 2
                If New Vector(m_Points(i), m_Points(i + 1)).IsPointOnVector(p) Then
                    Dim first As New Polyline, second As New Polyline
                    For j As Integer = 0 To i
                        first.Points.Add(m_Points(j).Clone)
                    Next
                    If Not first.EndPoint.IsEqualTo(p) Then first.Points.Add(p.Clone)
                    second.Points.Add(p.Clone)
                    For j As Integer = i + 1 To m_Points.Count - 1
                        If j = i + 1 AndAlso m_Points(j).IsEqualTo(p) Then Continue For
                        second.Points.Add(m_Points(j).Clone)
                    Next
                    result.Add(first)
                    result.Add(second)
                    Exit For
                End If
            Next
            Return result
        End Function

        ''' <summary>A copy without corners whose two segments fold back on each other more sharply than minAngle radians.</summary>
        Public Function EliminateNarrowCorners(ByVal minAngle As Double) As Polyline
            Dim pc As PointCollection = m_Points.Clone
            Dim changed As Boolean = True
            While changed
                changed = False
                For i As Integer = 1 To pc.Count - 2
                    Dim a As New Vector(pc(i), pc(i - 1)), b As New Vector(pc(i), pc(i + 1))
                    If Not a.IsZeroLength AndAlso Not b.IsZeroLength AndAlso Vector.MinAngleDiff(a.AngleRadians, b.AngleRadians) < minAngle Then
                        pc.RemoveAt(i)
                        changed = True
                        Exit For
                    End If
                Next
            End While
            Return New Polyline(pc)
        End Function

        ''' <summary>A copy moved by the point's coordinates.</summary>
        Public Function OffsetPolyline(ByVal offset As PointG) As Polyline
            Dim pl As Polyline = Clone()
            pl.Translate(offset.X, offset.Y)
            Return pl
        End Function
#End Region

#Region "Offsets"
        ''' <summary>
        ''' The points of the line offset sideways by distance, corners mitred (neighbouring
        ''' offset segments meet where their lines cross). Left and TurnLeftSide offset to the
        ''' left of the direction of travel, Right and TurnRightSide to the right; a negative
        ''' distance goes to the other side.
        ''' </summary>
        Public Function MiterPolylinePoints(ByVal distance As Double, ByVal side As Vector.avVectorSide) As PointCollection
            Select Case side
                Case Vector.avVectorSide.Right, Vector.avVectorSide.TurnRightSide
                    Return OffsetPoints(m_Points, -distance, False)
                Case Vector.avVectorSide.Left, Vector.avVectorSide.TurnLeftSide
                    Return OffsetPoints(m_Points, distance, False)
                Case Else
                    Return m_Points.Clone
            End Select
        End Function

        ''' <summary>Same offset as MiterPolylinePoints.</summary>
        Public Function MiterPolylinePoints2(ByVal distance As Double, ByVal side As Vector.avVectorSide) As PointCollection
            Return MiterPolylinePoints(distance, side)
        End Function

        ''' <summary>The line offset by distance: positive to the right of travel, negative to the left.</summary>
        Public Function MiterPolyline(ByVal distance As Double) As Polyline
            Return New Polyline(OffsetPoints(m_Points, -distance, False))
        End Function

        ''' <summary>
        ''' The closed outline at distance all round the line (both sides and both ends), as a
        ''' counter-clockwise polygon; Nothing for fewer than two points.
        ''' </summary>
        Public Function PerimeterPolygon(ByVal distance As Double) As Polygon
            Dim pts As PointCollection = m_Points.Clone
            pts.RemoveSequentialDuplicatePoints()
            If pts.Count < 2 Then Return Nothing
            Dim first As New Vector(pts(0), pts(1)), last As New Vector(pts(pts.Count - 2), pts(pts.Count - 1))
            Dim ext As PointCollection = pts.Clone
            ext(0) = pts(0).OffsetPolar(-distance, first.AngleRadians)
            ext(ext.Count - 1) = pts.LastPoint.OffsetPolar(distance, last.AngleRadians)
            Dim rightSide As PointCollection = OffsetPoints(ext, -distance, False)
            Dim leftSide As PointCollection = OffsetPoints(ext, distance, False)
            leftSide.ReverseOrder()
            Dim pg As New Polygon
            pg.Points.AddPoints(rightSide)
            pg.Points.AddPoints(leftSide)
            Return pg
        End Function

        ''' <summary>Points offset by distance to the left (negative: right), mitred at corners; closed joins the last segment to the first.</summary>
        Friend Shared Function OffsetPoints(ByVal source As PointCollection, ByVal distance As Double, ByVal closed As Boolean) As PointCollection
            Dim pts As PointCollection = source.Clone
            pts.RemoveSequentialDuplicatePoints()
            If closed AndAlso pts.Count > 1 AndAlso pts.FirstPoint.IsEqualTo(pts.LastPoint) Then pts.RemoveLast()
            Dim n As Integer = pts.Count
            Dim result As New PointCollection
            If n < 2 Then Return pts
            Dim segs As New List(Of Vector)
            Dim segCount As Integer = If(closed, n, n - 1)
            For i As Integer = 0 To segCount - 1
                Dim a As PointG = pts(i), b As PointG = pts((i + 1) Mod n)
                Dim v As New Vector(a, b)
                Dim l As Double = v.Length
                Dim nx As Double = -v.DeltaY / l * distance, ny As Double = v.DeltaX / l * distance
                segs.Add(New Vector(New PointG(a.X + nx, a.Y + ny, a.Z), New PointG(b.X + nx, b.Y + ny, b.Z)))
            Next
            For i As Integer = 0 To n - 1
                Dim before As Vector = Nothing, after As Vector = Nothing
                If closed Then
                    before = segs((i - 1 + n) Mod n)
                    after = segs(i)
                Else
                    If i > 0 Then before = segs(i - 1)
                    If i < n - 1 Then after = segs(i)
                End If
                Dim p As PointG
                If before Is Nothing Then
                    p = after.Point1.Clone
                ElseIf after Is Nothing Then
                    p = before.Point2.Clone
                Else
                    p = before.LineIntersection(after)
                    If p Is Nothing Then p = after.Point1.Clone
                End If
                p.Z = pts(i).Z
                p.D = pts(i).D
                p.Tag = pts(i).Tag
                result.Add(p)
            Next
            If closed AndAlso source.Count > 1 AndAlso source.FirstPoint.IsEqualTo(source.LastPoint) Then result.Add(result.FirstPoint.Clone)
            Return result
        End Function
#End Region

#Region "Fillets"
        ''' <summary>Rounds the corners: works out the arcs and the straight pieces between them.</summary>
        Public Sub Fillet()
            m_FilletObjects = BuildFillets()
        End Sub

        ''' <summary>The straight pieces and arcs of the rounded line, in order.</summary>
        Public ReadOnly Property FilletObjects As ArrayList
            Get
                If m_FilletObjects Is Nothing Then Fillet()
                Return m_FilletObjects
            End Get
        End Property

        ''' <summary>The arcs of the rounded line.</summary>
        Public ReadOnly Property FilletArcs As List(Of Arc)
            Get
                Return FilletObjects.OfType(Of Arc).ToList
            End Get
        End Property

        ''' <summary>The straight pieces of the rounded line.</summary>
        Public ReadOnly Property FilletVectors As VectorCollection
            Get
                Dim vc As New VectorCollection
                vc.Add(FilletObjects.OfType(Of Vector))
                Return vc
            End Get
        End Property

        ''' <summary>The length along the rounded line (straight pieces plus arcs).</summary>
        Public ReadOnly Property FilletedLength As Double
            Get
                Return FilletVectors.Length + FilletArcs.Sum(Function(a) a.Length)
            End Get
        End Property

        Private Function BuildFillets() As ArrayList
            Dim result As New ArrayList
            Dim vc As VectorCollection = Vectors.DeepClone
            vc.RemoveZeroLengthVectors()
            If vc.Count = 0 Then Return result
            ' Each segment may give up at most half its length to each of its two corners.
            Dim current As Vector = vc(0)
            For i As Integer = 1 To vc.Count - 1
                Dim nextV As Vector = vc(i)
                Dim radius As Double = CornerRadius(m_Points, current.Point2)
                Dim turn As Double = Math.Abs(current.AngleBetween(nextV))
                Dim arc As Arc = Nothing
                If turn > 0.000001 AndAlso turn < Math.PI - 0.000001 Then
                    Dim room As Double = Math.Min(current.Length, nextV.Length / 2)
                    Dim r As Double = Math.Min(radius, room / Math.Tan(turn / 2))
                    If r > PointG.Tolerance Then arc = current.Fillet(nextV, r)
                End If
                If arc IsNot Nothing Then
                    Dim corner As PointG = current.Point2
                    Dim startP As PointG = arc.StartPoint, endP As PointG = arc.EndPoint
                    Dim piece As New Vector(current.Point1, startP)
                    If Not piece.IsZeroLength Then result.Add(piece)
                    result.Add(arc)
                    current = New Vector(endP, nextV.Point2)
                Else
                    If Not current.IsZeroLength Then result.Add(current)
                    current = nextV
                End If
            Next
            If Not current.IsZeroLength Then result.Add(current)
            Return result
        End Function

        Private Shared Function CornerRadius(ByVal pts As PointCollection, ByVal corner As PointG) As Double
            Dim p As PointG = pts.PointAtPoint(corner)
            Dim r As Double = 0
            If p IsNot Nothing AndAlso Not String.IsNullOrEmpty(p.Tag) Then Double.TryParse(p.Tag, r)
            If r <= 0 Then r = DefaultFilletRadius
            Return r
        End Function
#End Region

#Region "Transforms"
        ''' <summary>Moves every point by dx, dy, dz.</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double, Optional ByVal dz As Double = 0)
            m_Points.Translate(dx, dy, dz)
            m_FilletObjects = Nothing
        End Sub

        ''' <summary>Maps every point through a 2D matrix.</summary>
        Public Sub Translate(ByVal matrix As Drawing2D.Matrix)
            m_Points.Translate(matrix)
            m_FilletObjects = Nothing
        End Sub

        ''' <summary>Turns every point about a centre by an angle in radians.</summary>
        Public Sub Rotate(ByVal center As PointG, ByVal angleRadians As Double)
            m_Points.Rotate(center, angleRadians)
            m_FilletObjects = Nothing
        End Sub

#End Region

    End Class

End Namespace
