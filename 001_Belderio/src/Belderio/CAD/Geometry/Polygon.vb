Namespace Belderio.CAD.Geometry

    ''' <summary>
    ''' A closed ring of points (the last point joins back to the first; the first point is not
    ''' repeated). Areas are positive for counter-clockwise rings in AreaSigned.
    ''' </summary>
    <Serializable()>
    Partial Public Class Polygon

#Region "Enums"
        ''' <summary>The direction the points run round the polygon.</summary>
        Public Enum avLCPolygonOrientation
            Clockwise = 0
            AntiClockwise = 1
            ''' <summary>Another name for AntiClockwise.</summary>
            ANSICLockwise = 1
        End Enum
#End Region

#Region "Fields"
        Private m_Points As PointCollection
#End Region

#Region "Constructors"
        ''' <summary>An empty polygon.</summary>
        Public Sub New()
            m_Points = New PointCollection
        End Sub

        ''' <summary>A polygon through the given points (the point references are kept).</summary>
        Public Sub New(ByVal points As IEnumerable(Of PointG))
            m_Points = New PointCollection
            If points IsNot Nothing Then m_Points.AddPoints(points)
            If m_Points.Count > 2 AndAlso m_Points.FirstPoint.IsEqualTo(m_Points.LastPoint) Then m_Points.RemoveLast()
        End Sub

        ''' <summary>A copy of another polygon (copied points).</summary>
        Public Sub New(ByVal polygon As Polygon)
            Me.New(polygon.Points.Clone)
        End Sub

        ''' <summary>A regular polygon of the given number of sides round a centre, corners at radius.</summary>
        Public Sub New(ByVal center As PointG, ByVal radius As Double, ByVal sides As Integer)
            m_Points = New PointCollection
            For i As Integer = 0 To sides - 1
                m_Points.Add(center.OffsetPolar(radius, 2 * Math.PI * i / sides))
            Next
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The corner points, in order.</summary>
        Public Property Points As PointCollection
            Get
                Return m_Points
            End Get
            Set(ByVal value As PointCollection)
                m_Points = value
            End Set
        End Property

        ''' <summary>The edges, from each point to the next and from the last back to the first (sharing the points).</summary>
        Public ReadOnly Property EdgeVectors As VectorCollection
            Get
                Dim vc As New VectorCollection
                Dim n As Integer = m_Points.Count
                If n < 2 Then Return vc
                For i As Integer = 0 To n - 1
                    vc.Add(New Vector(m_Points(i), m_Points((i + 1) Mod n)))
                Next
                Return vc
            End Get
        End Property

        ''' <summary>The edges (same as EdgeVectors).</summary>
        Public ReadOnly Property BoundingVectors As VectorCollection
            Get
                Return EdgeVectors
            End Get
        End Property

        ''' <summary>The area by the shoelace formula: positive counter-clockwise, negative clockwise.</summary>
        Public ReadOnly Property AreaSigned As Double
            Get
                Dim s As Double = 0
                Dim n As Integer = m_Points.Count
                For i As Integer = 0 To n - 1
                    Dim a As PointG = m_Points(i), b As PointG = m_Points((i + 1) Mod n)
                    s += a.X * b.Y - b.X * a.Y
                Next
                Return s / 2
            End Get
        End Property

        ''' <summary>The enclosed area.</summary>
        Public ReadOnly Property Area As Double
            Get
                Return Math.Abs(AreaSigned)
            End Get
        End Property

        ''' <summary>The length round the edges.</summary>
        Public ReadOnly Property Permimeter As Double
            Get
                Return EdgeVectors.Length
            End Get
        End Property

        ''' <summary>The centre of area; the mean of the points when the area is zero.</summary>
        Public ReadOnly Property Centroid As PointG
            Get
                Dim n As Integer = m_Points.Count
                If n = 0 Then Return New PointG
                Dim a As Double = AreaSigned
                If Math.Abs(a) < 0.000000001 Then
                    Return New PointG(m_Points.Average(Function(p) p.X), m_Points.Average(Function(p) p.Y))
                End If
                Dim cx As Double = 0, cy As Double = 0
                For i As Integer = 0 To n - 1
                    Dim p As PointG = m_Points(i), q As PointG = m_Points((i + 1) Mod n)
                    Dim f As Double = p.X * q.Y - q.X * p.Y
                    cx += (p.X + q.X) * f
                    cy += (p.Y + q.Y) * f
                Next
                Return New PointG(cx / (6 * a), cy / (6 * a))
            End Get
        End Property

        ''' <summary>
        ''' A point for a label: the centroid when it lies inside, else the middle of the widest
        ''' inside run of the horizontal line through the centroid.
        ''' </summary>
        Public ReadOnly Property LabelPoint As PointG
            Get
                Dim c As PointG = Centroid
                If m_Points.Count < 3 OrElse IsPointInside(c) Then Return c
                Dim xs As New List(Of Double)
                For Each v As Vector In EdgeVectors
                    If (v.Y1 > c.Y) <> (v.Y2 > c.Y) Then xs.Add(v.X1 + (c.Y - v.Y1) * v.DeltaX / v.DeltaY)
                Next
                xs.Sort()
                Dim best As PointG = c, bestW As Double = -1
                For i As Integer = 0 To xs.Count - 2 Step 2
                    If xs(i + 1) - xs(i) > bestW Then
                        bestW = xs(i + 1) - xs(i)
                        best = New PointG((xs(i) + xs(i + 1)) / 2, c.Y)
                    End If
                Next
                Return best
            End Get
        End Property

        ''' <summary>The axis-aligned rectangle round the polygon.</summary>
        Public ReadOnly Property BoundingRectangle As RectangleG
            Get
                Return RectangleG.FromPoints(m_Points)
            End Get
        End Property

        ''' <summary>Whether the points run clockwise or anticlockwise.</summary>
        Public ReadOnly Property Orientation As avLCPolygonOrientation
            Get
                Return If(AreaSigned < 0, avLCPolygonOrientation.Clockwise, avLCPolygonOrientation.AntiClockwise)
            End Get
        End Property
#End Region

#Region "Copies and clean-up"
        ''' <summary>A copy with copied points.</summary>
        Public Function Clone() As Polygon
            Return New Polygon(Me)
        End Function

        ''' <summary>Reverses the order of the points, in place.</summary>
        Public Sub ReverseOrientation()
            m_Points.ReverseOrder()
        End Sub

        ''' <summary>Removes points at the same place as the one before (and a last point equal to the first).</summary>
        Public Sub RemoveDuplicatePoints()
            m_Points.RemoveSequentialDuplicatePoints()
            If m_Points.Count > 1 AndAlso m_Points.FirstPoint.IsEqualTo(m_Points.LastPoint) Then m_Points.RemoveLast()
        End Sub

        ''' <summary>Removes points that lie on the straight line between their neighbours.</summary>
        Public Sub RemoveCollinearPoints()
            RemoveDuplicatePoints()
            Dim changed As Boolean = True
            While changed AndAlso m_Points.Count > 3
                changed = False
                Dim n As Integer = m_Points.Count
                For i As Integer = 0 To n - 1
                    Dim a As PointG = m_Points((i - 1 + n) Mod n), b As PointG = m_Points(i), c As PointG = m_Points((i + 1) Mod n)
                    If New Vector(a, c).DistancePerpendicularToPoint(b) <= PointG.Tolerance Then
                        m_Points.RemoveAt(i)
                        changed = True
                        Exit For
                    End If
                Next
            End While
        End Sub
#End Region

#Region "Containment"
        ''' <summary>True when p lies inside (ray casting); with includeEdge a point on an edge counts as inside.</summary>
        Public Function IsPointInside(ByVal p As PointG, Optional ByVal includeEdge As Boolean = True) As Boolean
            Dim edges As VectorCollection = EdgeVectors
            If edges.IsPointOnVectors(p) Then Return includeEdge
            Return FastIsXYInside(p.X, p.Y, edges)
        End Function

        ''' <summary>True when every point lies inside (edges counting as inside with includeEdge).</summary>
        Public Function IsPointsInside(ByVal points As IEnumerable(Of PointG), Optional ByVal includeEdge As Boolean = True) As Boolean
            For Each p As PointG In points
                If Not IsPointInside(p, includeEdge) Then Return False
            Next
            Return True
        End Function

        ''' <summary>True when any of the points lies inside or on an edge.</summary>
        Public Function AnyPointsInside(ByVal points As IEnumerable(Of PointG)) As Boolean
            For Each p As PointG In points
                If IsPointInside(p) Then Return True
            Next
            Return False
        End Function

        ''' <summary>True when x, y lies inside the closed ring of edge vectors (even-odd ray casting).</summary>
        Public Shared Function FastIsXYInside(ByVal x As Double, ByVal y As Double, ByVal edges As VectorCollection) As Boolean
            Dim inside As Boolean = False
            For Each v As Vector In edges
                Dim y1 As Double = v.Point1.Y, y2 As Double = v.Point2.Y
                If (y1 > y) <> (y2 > y) Then
                    Dim xc As Double = v.Point1.X + (y - y1) * (v.Point2.X - v.Point1.X) / (y2 - y1)
                    If x < xc Then inside = Not inside
                End If
            Next
            Return inside
        End Function

        ''' <summary>True when any of the points lies inside the ring of edge vectors.</summary>
        Public Shared Function FastIsAnyInside(ByVal points As IEnumerable(Of PointG), ByVal edges As VectorCollection) As Boolean
            For Each p As PointG In points
                If FastIsXYInside(p.X, p.Y, edges) Then Return True
            Next
            Return False
        End Function
#End Region

#Region "Offsets"
        ''' <summary>A copy grown outward by distance on every edge, corners mitred.</summary>
        Public Function InflatePolygon(ByVal distance As Double) As Polygon
            ' Offsetting to the left of a counter-clockwise ring moves it inward.
            Dim sign As Double = If(AreaSigned >= 0, -1.0, 1.0)
            Return New Polygon(Polyline.OffsetPoints(m_Points, sign * distance, True))
        End Function

        ''' <summary>A copy shrunk inward by distance on every edge, corners mitred.</summary>
        Public Function ShrinkPolygon(ByVal distance As Double) As Polygon
            Return InflatePolygon(-distance)
        End Function
#End Region

#Region "Transforms"
        ''' <summary>Moves every point by dx, dy, dz.</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double, Optional ByVal dz As Double = 0)
            m_Points.Translate(dx, dy, dz)
        End Sub

        ''' <summary>Maps every point through a 2D matrix.</summary>
        Public Sub Translate(ByVal matrix As Drawing2D.Matrix)
            m_Points.Translate(matrix)
        End Sub

        ''' <summary>Turns every point about a centre by an angle in radians.</summary>
        Public Sub Rotate(ByVal center As PointG, ByVal angleRadians As Double)
            m_Points.Rotate(center, angleRadians)
        End Sub

#End Region

    End Class

End Namespace
