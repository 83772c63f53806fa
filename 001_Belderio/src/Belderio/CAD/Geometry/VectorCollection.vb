Imports System.Collections.ObjectModel

Namespace Belderio.CAD.Geometry

    ''' <summary>A list of vectors, held by reference.</summary>
    <Serializable()>
    Public Class VectorCollection
        Inherits Collection(Of Vector)

#Region "Properties"
        ''' <summary>The last vector, or Nothing when empty.</summary>
        Public ReadOnly Property LastVector As Vector
            Get
                If Count = 0 Then Return Nothing
                Return Item(Count - 1)
            End Get
        End Property

        ''' <summary>The sum of the vectors' plan lengths.</summary>
        Public ReadOnly Property Length As Double
            Get
                Return Me.Sum(Function(v) v.Length)
            End Get
        End Property

        ''' <summary>The distinct end points of the vectors, in order met.</summary>
        Public ReadOnly Property Points As PointCollection
            Get
                Dim pc As New PointCollection
                For Each v As Vector In Me
                    If Not pc.Includes(v.Point1) Then pc.Add(v.Point1)
                    If Not pc.Includes(v.Point2) Then pc.Add(v.Point2)
                Next
                Return pc
            End Get
        End Property
#End Region

#Region "Adding and copies"
        ''' <summary>Adds every vector of another collection.</summary>
        Public Overloads Sub Add(ByVal vectors As IEnumerable(Of Vector))
            If vectors Is Nothing Then Return
            For Each v As Vector In vectors.ToList
                Add(v)
            Next
        End Sub

        ''' <summary>A collection of copied vectors with copied points.</summary>
        Public Function Clone() As VectorCollection
            Return DeepClone()
        End Function

        ''' <summary>A collection of copied vectors with copied points.</summary>
        Public Function DeepClone() As VectorCollection
            Dim vc As New VectorCollection
            For Each v As Vector In Me
                vc.Add(v.Clone)
            Next
            Return vc
        End Function

        ''' <summary>A collection of new vectors sharing these vectors' points.</summary>
        Public Function ShallowClone() As VectorCollection
            Dim vc As New VectorCollection
            For Each v As Vector In Me
                vc.Add(v.ShallowClone)
            Next
            Return vc
        End Function

        ''' <summary>Adds these vector references to another collection.</summary>
        Public Sub CopyReferencesTo(ByVal target As VectorCollection)
            target.Add(CType(Me, IEnumerable(Of Vector)))
        End Sub
#End Region

#Region "Removing"
        ''' <summary>Removes the vectors shorter than minLength.</summary>
        Public Sub RemoveShortVectors(ByVal minLength As Double)
            For i As Integer = Count - 1 To 0 Step -1
                If Item(i).Length < minLength Then RemoveAt(i)
            Next
        End Sub

        ''' <summary>Removes the vectors of zero length.</summary>
        Public Sub RemoveZeroLengthVectors()
            For i As Integer = Count - 1 To 0 Step -1
                If Item(i).IsZeroLength Then RemoveAt(i)
            Next
        End Sub
#End Region

#Region "Searching"
        ''' <summary>The vector before v, or Nothing.</summary>
        Public Function PreviousVector(ByVal v As Vector) As Vector
            Dim i As Integer = IndexOf(v)
            If i <= 0 Then Return Nothing
            Return Item(i - 1)
        End Function

        ''' <summary>The vector after v, or Nothing.</summary>
        Public Function NextVector(ByVal v As Vector) As Vector
            Dim i As Integer = IndexOf(v)
            If i < 0 OrElse i >= Count - 1 Then Return Nothing
            Return Item(i + 1)
        End Function

        ''' <summary>The first vector that p lies on, or Nothing.</summary>
        Public Function VectorAtPoint(ByVal p As PointG, Optional ByVal tol As Double = -1.0) As Vector
            For Each v As Vector In Me
                If v.IsPointOnVector(p, tol) Then Return v
            Next
            Return Nothing
        End Function

        ''' <summary>The sum of the vectors' plan lengths.</summary>
        Public Function TotalLength() As Double
            Return Length
        End Function

        ''' <summary>The first vector that x, y lies on (within tol; negative means the default), or Nothing.</summary>
        Public Function VectorAtXY(ByVal x As Double, ByVal y As Double, Optional ByVal tol As Double = -1.0) As Vector
            Return VectorAtPoint(New PointG(x, y), tol)
        End Function

        ''' <summary>The vector nearest to p (distance to the segment), or Nothing when empty.</summary>
        Public Function NearestVEctor(ByVal p As PointG) As Vector
            Return Me.OrderBy(Function(v) v.DistanceToPoint(p)).FirstOrDefault
        End Function

        ''' <summary>True when p lies on one of the vectors; without includeEnds a point at a vector's end does not count.</summary>
        Public Function IsPointOnVectors(ByVal p As PointG, Optional ByVal includeEnds As Boolean = True, Optional ByVal tol As Double = -1.0) As Boolean
            For Each v As Vector In Me
                If v.IsPointOnVector(p, tol) Then
                    If includeEnds OrElse Not (v.Point1.IsEqualTo(p, tol) OrElse v.Point2.IsEqualTo(p, tol)) Then Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>The distinct directions of the vectors, in radians, each also reversed.</summary>
        Public Function GetDistinctAngles() As List(Of Double)
            Dim angles As New List(Of Double)
            For Each v As Vector In Me
                If v.IsZeroLength Then Continue For
                For Each a As Double In {v.AngleRadians, Vector.NormalizeAngle(v.AngleRadians + Math.PI)}
                    If Not angles.Any(Function(b) Vector.MinAngleDiff(a, b) < 0.0001) Then angles.Add(a)
                Next
            Next
            Return angles
        End Function
#End Region

#Region "Intersections"
        ''' <summary>Where v meets the vectors of this collection, ends included.</summary>
        Public Function IntersectExplicit(ByVal v As Vector) As PointCollection
            Dim pc As New PointCollection
            For Each w As Vector In Me
                If w.CanVectorsIntersect(v) Then
                    Dim p As PointG = w.IntersectPoint(v, True)
                    If p IsNot Nothing Then pc.Add(p)
                End If
            Next
            Return pc
        End Function

        ''' <summary>Where the vectors of this collection cross each other away from their ends (self-crossings).</summary>
        Public Function IntersectPointsNoEnds() As PointCollection
            Dim pc As New PointCollection
            For i As Integer = 0 To Count - 1
                For j As Integer = i + 1 To Count - 1
                    Dim p As PointG = Item(i).IntersectPoint(Item(j), False)
                    If p IsNot Nothing Then pc.Add(p)
                Next
            Next
            Return pc
        End Function

        ''' <summary>These vectors cut into pieces where the cutting vectors cross them.</summary>
        Public Function CutVectors(ByVal cutters As IEnumerable(Of Vector)) As VectorCollection
            Dim result As New VectorCollection
            For Each v As Vector In Me
                result.Add(SplitAt(v, cutters))
            Next
            Return result
        End Function

        ''' <summary>The vectors split wherever they cross or touch one another.</summary>
        Public Function SplitVectors() As VectorCollection
            Return CutVectors(Me)
        End Function

        Private Shared Function SplitAt(ByVal v As Vector, ByVal cutters As IEnumerable(Of Vector)) As VectorCollection
            Dim cuts As New List(Of PointG)
            For Each c As Vector In cutters
                If c Is v OrElse Not c.CanVectorsIntersect(v) Then Continue For
                Dim p As PointG = v.IntersectPoint(c, True)
                If p IsNot Nothing AndAlso Not p.IsEqualTo(v.Point1) AndAlso Not p.IsEqualTo(v.Point2) Then cuts.Add(p)
                ' Ends of the cutter lying on v (T-junctions, overlapping collinear edges) cut it too.
                For Each e As PointG In {c.Point1, c.Point2}
                    If v.IsPointOnVector(e) AndAlso Not e.IsEqualTo(v.Point1) AndAlso Not e.IsEqualTo(v.Point2) Then cuts.Add(e)
                Next
            Next
            Dim ordered = cuts.OrderBy(Function(p) p.DistancePointToPoint(v.Point1)).ToList
            Dim vc As New VectorCollection
            Dim start As PointG = v.Point1.Clone
            For Each p As PointG In ordered
                If p.IsEqualTo(start) Then Continue For
                vc.Add(New Vector(start, p.Clone))
                start = p.Clone
            Next
            vc.Add(New Vector(start, v.Point2.Clone))
            Return vc
        End Function
#End Region

#Region "Shapes and transforms"
        ''' <summary>The polygon made by chaining the vectors end to start, beginning with the first.</summary>
        Public Function GenerateBoundingPolygon() As Polygon
            Dim pg As New Polygon
            If Count = 0 Then Return pg
            Dim left As New List(Of Vector)(Me)
            Dim current As Vector = left(0)
            left.RemoveAt(0)
            pg.Points.Add(current.Point1.Clone)
            Dim tip As PointG = current.Point2
            While left.Count > 0
                Dim nxt As Vector = Nothing
                Dim reversed As Boolean = False
                Dim bestD As Double = Double.MaxValue
                For Each w As Vector In left
                    Dim d1 As Double = w.Point1.DistancePointToPoint(tip), d2 As Double = w.Point2.DistancePointToPoint(tip)
                    If d1 < bestD Then
                        bestD = d1
                        nxt = w
                        reversed = False
                    End If
                    If d2 < bestD Then
                        bestD = d2
                        nxt = w
                        reversed = True
                    End If
                Next
                pg.Points.Add(tip.Clone)
                left.Remove(nxt)
                tip = If(reversed, nxt.Point1, nxt.Point2)
            End While
            If Not tip.IsEqualTo(pg.Points.FirstPoint) Then pg.Points.Add(tip.Clone)
            Return pg
        End Function

        ''' <summary>
        ''' The smallest closed regions that the vectors enclose, found by splitting them where
        ''' they cross and walking each face of the resulting plane graph, always taking the
        ''' sharpest left turn. The outer boundary is left out.
        ''' </summary>
        Public Function MinimalPolygons3() As PolygonCollection
            Dim edges As VectorCollection = SplitVectors()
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
            For Each e As Vector In edges
                If e.IsZeroLength Then Continue For
                Dim a As Integer = nodeOf(e.Point1), b As Integer = nodeOf(e.Point2)
                If a = b OrElse adj(a).Contains(b) Then Continue For
                adj(a).Add(b)
                adj(b).Add(a)
            Next
            Dim used As New HashSet(Of Long)
            Dim result As New PolygonCollection
            For a As Integer = 0 To nodes.Count - 1
                For Each b As Integer In adj(a)
                    If used.Contains(CLng(a) * nodes.Count + b) Then Continue For
                    Dim face As New List(Of Integer)
                    Dim u As Integer = a, w As Integer = b
                    Do
                        used.Add(CLng(u) * nodes.Count + w)
                        face.Add(u)
                        ' At w, coming from u, take the edge that turns most to the left.
                        Dim back As Double = Math.Atan2(nodes(u).Y - nodes(w).Y, nodes(u).X - nodes(w).X)
                        Dim nextNode As Integer = -1
                        Dim bestTurn As Double = Double.MaxValue
                        For Each c As Integer In adj(w)
                            Dim ang As Double = Math.Atan2(nodes(c).Y - nodes(w).Y, nodes(c).X - nodes(w).X)
                            Dim turn As Double = Vector.NormalizeAngle(back - ang)
                            If c = u Then turn = 2 * Math.PI
                            If turn < bestTurn Then
                                bestTurn = turn
                                nextNode = c
                            End If
                        Next
                        u = w
                        w = nextNode
                    Loop Until (u = a AndAlso w = b) OrElse face.Count > edges.Count * 2
                    If face.Count >= 3 Then
                        Dim pg As New Polygon
                        For Each i As Integer In face
                            pg.Points.Add(nodes(i).Clone)
                        Next
                        ' Faces walked this way are counter-clockwise; the outer boundary comes out clockwise.
                        If pg.AreaSigned > PointG.Tolerance Then result.Add(pg)
                    End If
                Next
            Next
            Return result
        End Function

        ''' <summary>Moves every vector by dx, dy, dz (shared points move once).</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double, Optional ByVal dz As Double = 0)
            For Each p As PointG In AllPointReferences()
                p.Translate(dx, dy, dz)
            Next
        End Sub

        ''' <summary>Moves every vector by another vector's deltas.</summary>
        Public Sub Translate(ByVal v As Vector)
            Translate(v.DeltaX, v.DeltaY, v.DeltaZ)
        End Sub

        ''' <summary>Maps every vector through a 2D matrix (shared points move once).</summary>
        Public Sub Translate(ByVal matrix As Drawing2D.Matrix)
            For Each p As PointG In AllPointReferences()
                p.Translate(matrix)
            Next
        End Sub

        ''' <summary>Turns every vector about a centre by an angle in radians.</summary>
        Public Sub Rotate(ByVal center As PointG, ByVal angleRadians As Double)
            Dim c As PointG = center.Clone
            For Each p As PointG In AllPointReferences()
                p.Rotate(c, angleRadians)
            Next
        End Sub

        Private Function AllPointReferences() As List(Of PointG)
            Dim l As New List(Of PointG)
            For Each v As Vector In Me
                l.Add(v.Point1)
                l.Add(v.Point2)
            Next
            Return l.Distinct.ToList
        End Function
#End Region

    End Class

End Namespace
