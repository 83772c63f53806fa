Namespace Belderio.CAD.Geometry

    ''' <summary>
    ''' A straight segment from Point1 to Point2. The two points are held by reference.
    ''' Angles are in radians and counter-clockwise unless a name says degrees.
    ''' </summary>
    <Serializable()>
    Public Class Vector

#Region "Enums"
        ''' <summary>The side of a vector, looking from Point1 to Point2.</summary>
        Public Enum avVectorSide
            None = 0
            Left = 1
            Right = 2
            TurnLeftSide = 3
            TurnRightSide = 4
        End Enum

        ''' <summary>Which part of a vector an operation keeps or moves.</summary>
        Public Enum avVectorPoint
            Start = 0
            [End] = 1
            avMidpoint = 2
        End Enum
#End Region

#Region "Fields"
        ''' <summary>Default angle tolerance, in degrees, for parallel and perpendicular tests.</summary>
        Public Const AngleToleranceDegrees As Double = 0.1
        Private m_Point1 As PointG
        Private m_Point2 As PointG
        Private m_Tag As Object
#End Region

#Region "Constructors"
        ''' <summary>A zero-length vector at the origin.</summary>
        Public Sub New()
            m_Point1 = New PointG
            m_Point2 = New PointG
        End Sub

        ''' <summary>A vector between two points (held by reference).</summary>
        Public Sub New(ByVal point1 As PointG, ByVal point2 As PointG)
            m_Point1 = point1
            m_Point2 = point2
        End Sub

        ''' <summary>A vector between x1, y1 and x2, y2.</summary>
        Public Sub New(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
            m_Point1 = New PointG(x1, y1)
            m_Point2 = New PointG(x2, y2)
        End Sub

        ''' <summary>A vector in space between x1, y1, z1 and x2, y2, z2.</summary>
        Public Sub New(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double)
            m_Point1 = New PointG(x1, y1, z1)
            m_Point2 = New PointG(x2, y2, z2)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The start point.</summary>
        Public Property Point1 As PointG
            Get
                Return m_Point1
            End Get
            Set(ByVal value As PointG)
                m_Point1 = value
            End Set
        End Property

        ''' <summary>The end point.</summary>
        Public Property Point2 As PointG
            Get
                Return m_Point2
            End Get
            Set(ByVal value As PointG)
                m_Point2 = value
            End Set
        End Property

        ''' <summary>Start X.</summary>
        Public Property X1 As Double
            Get
                Return m_Point1.X
            End Get
            Set(ByVal value As Double)
                m_Point1.X = value
            End Set
        End Property

        ''' <summary>Start Y.</summary>
        Public Property Y1 As Double
            Get
                Return m_Point1.Y
            End Get
            Set(ByVal value As Double)
                m_Point1.Y = value
            End Set
        End Property

        ''' <summary>End X.</summary>
        Public Property X2 As Double
            Get
                Return m_Point2.X
            End Get
            Set(ByVal value As Double)
                m_Point2.X = value
            End Set
        End Property

        ''' <summary>End Y.</summary>
        Public Property Y2 As Double
            Get
                Return m_Point2.Y
            End Get
            Set(ByVal value As Double)
                m_Point2.Y = value
            End Set
        End Property

        ''' <summary>Free object carried by the vector.</summary>
        Public Property Tag As Object
            Get
                Return m_Tag
            End Get
            Set(ByVal value As Object)
                m_Tag = value
            End Set
        End Property

        ''' <summary>X2 - X1.</summary>
        Public ReadOnly Property DeltaX As Double
            Get
                Return m_Point2.X - m_Point1.X
            End Get
        End Property

        ''' <summary>Y2 - Y1.</summary>
        Public ReadOnly Property DeltaY As Double
            Get
                Return m_Point2.Y - m_Point1.Y
            End Get
        End Property

        ''' <summary>Z2 - Z1.</summary>
        Public ReadOnly Property DeltaZ As Double
            Get
                Return m_Point2.Z - m_Point1.Z
            End Get
        End Property

        ''' <summary>Plan length.</summary>
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(DeltaX ^ 2 + DeltaY ^ 2)
            End Get
        End Property

        ''' <summary>Length in space.</summary>
        Public ReadOnly Property Length3D As Double
            Get
                Return Math.Sqrt(DeltaX ^ 2 + DeltaY ^ 2 + DeltaZ ^ 2)
            End Get
        End Property

        ''' <summary>Direction from Point1 to Point2, 0 to 2 pi.</summary>
        Public ReadOnly Property AngleRadians As Double
            Get
                Return NormalizeAngle(Math.Atan2(DeltaY, DeltaX))
            End Get
        End Property

        ''' <summary>Direction from Point1 to Point2, 0 to 360 degrees.</summary>
        Public ReadOnly Property AngleDegrees As Double
            Get
                Return AngleRadians * 180.0 / Math.PI
            End Get
        End Property

        ''' <summary>The two end points.</summary>
        Public ReadOnly Property Points As PointCollection
            Get
                Dim pc As New PointCollection
                pc.Add(m_Point1)
                pc.Add(m_Point2)
                Return pc
            End Get
        End Property

        ''' <summary>True when the vector is shorter than the point tolerance.</summary>
        Public ReadOnly Property IsZeroLength As Boolean
            Get
                Return Length < PointG.Tolerance
            End Get
        End Property
#End Region

#Region "Shared"
        ''' <summary>An angle brought into 0 to 2 pi.</summary>
        Public Shared Function NormalizeAngle(ByVal a As Double) As Double
            a = a Mod (2 * Math.PI)
            If a < 0 Then a += 2 * Math.PI
            Return a
        End Function

        ''' <summary>The smallest difference between two directions, 0 to pi.</summary>
        Public Shared Function MinAngleDiff(ByVal a As Double, ByVal b As Double) As Double
            Dim d As Double = NormalizeAngle(a - b)
            Return Math.Min(d, 2 * Math.PI - d)
        End Function
#End Region

#Region "Copies and set-up"
        ''' <summary>A copy with copied points.</summary>
        Public Function Clone() As Vector
            Dim v As New Vector(m_Point1.Clone, m_Point2.Clone)
            v.Tag = m_Tag
            Return v
        End Function

        ''' <summary>Same as Clone: a copy with copied points.</summary>
        Public Function DeepClone() As Vector
            Return Clone()
        End Function

        ''' <summary>A new vector sharing this one's points.</summary>
        Public Function ShallowClone() As Vector
            Dim v As New Vector(m_Point1, m_Point2)
            v.Tag = m_Tag
            Return v
        End Function

        ''' <summary>Sets both points.</summary>
        Public Sub Initialize(ByVal point1 As PointG, ByVal point2 As PointG)
            m_Point1 = point1
            m_Point2 = point2
        End Sub

        ''' <summary>Sets both points from coordinates.</summary>
        Public Sub InitializeXY(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
            m_Point1 = New PointG(x1, y1)
            m_Point2 = New PointG(x2, y2)
        End Sub

        ''' <summary>Exchanges Point1 and Point2.</summary>
        Public Sub SwapPoints()
            Dim p As PointG = m_Point1
            m_Point1 = m_Point2
            m_Point2 = p
        End Sub

        ''' <summary>A new vector running the other way.</summary>
        Public Function ReverseVector() As Vector
            Return New Vector(m_Point2.Clone, m_Point1.Clone)
        End Function

        ''' <summary>A vector of length 1 from the origin in this direction (3D).</summary>
        Public Function UnitVector() As Vector
            Dim l As Double = Length3D
            If l = 0 Then Return New Vector
            Return New Vector(New PointG(0, 0, 0), New PointG(DeltaX / l, DeltaY / l, DeltaZ / l))
        End Function

        ''' <summary>True when both ends match the other vector's ends in space, in order.</summary>
        Public Function Equals3D(ByVal v As Vector) As Boolean
            If v Is Nothing Then Return False
            Return m_Point1.Equals3D(v.Point1) AndAlso m_Point2.Equals3D(v.Point2)
        End Function

        ''' <summary>True when both ends match the other vector's ends, in order.</summary>
        Public Function Equals_Renamed(ByVal v As Vector) As Boolean
            If v Is Nothing Then Return False
            Return m_Point1.IsEqualTo(v.Point1) AndAlso m_Point2.IsEqualTo(v.Point2)
        End Function
#End Region

#Region "Points on the vector"
        ''' <summary>The middle point.</summary>
        Public Function GetMidPoint() As PointG
            Return New PointG((m_Point1.X + m_Point2.X) / 2, (m_Point1.Y + m_Point2.Y) / 2, (m_Point1.Z + m_Point2.Z) / 2)
        End Function

        ''' <summary>The end that is not p.</summary>
        Public Function OppositePoint(ByVal p As PointG) As PointG
            If p Is m_Point1 OrElse p.IsEqualTo(m_Point1) Then Return m_Point2
            Return m_Point1
        End Function

        ''' <summary>The point a distance from one end towards the other.</summary>
        Public Function PointAlongVector(ByVal distance As Double, ByVal fromPoint As PointG) As PointG
            Dim toPoint As PointG = OppositePoint(fromPoint)
            Dim l As Double = fromPoint.DistancePointToPoint(toPoint)
            If l = 0 Then Return fromPoint.Clone
            Return New PointG(fromPoint.X + (toPoint.X - fromPoint.X) * distance / l, fromPoint.Y + (toPoint.Y - fromPoint.Y) * distance / l)
        End Function

        ''' <summary>The foot of the perpendicular from p to the line through this vector.</summary>
        Public Function PointPerpendicularToPoint(ByVal p As PointG) As PointG
            Dim t As Double = ParameterOf(p)
            Return New PointG(m_Point1.X + t * DeltaX, m_Point1.Y + t * DeltaY)
        End Function

        ''' <summary>The nearest point of the segment to p.</summary>
        Public Function ClosestPointOnVector(ByVal p As PointG) As PointG
            Dim t As Double = Math.Max(0.0, Math.Min(1.0, ParameterOf(p)))
            Return New PointG(m_Point1.X + t * DeltaX, m_Point1.Y + t * DeltaY)
        End Function

        ''' <summary>Position of p's projection along the line: 0 at Point1, 1 at Point2.</summary>
        Private Function ParameterOf(ByVal p As PointG) As Double
            Dim l2 As Double = DeltaX ^ 2 + DeltaY ^ 2
            If l2 = 0 Then Return 0
            Return ((p.X - m_Point1.X) * DeltaX + (p.Y - m_Point1.Y) * DeltaY) / l2
        End Function

        ''' <summary>Two vectors made by cutting this one at p.</summary>
        Public Function SplitAtPoint(ByVal p As PointG) As VectorCollection
            Dim vc As New VectorCollection
            vc.Add(New Vector(m_Point1.Clone, p.Clone))
            vc.Add(New Vector(p.Clone, m_Point2.Clone))
            Return vc
        End Function
#End Region

#Region "Distances and tests"
        ''' <summary>Distance from p to the nearest point of the segment.</summary>
        Public Function DistanceToPoint(ByVal p As PointG) As Double
            Return ClosestPointOnVector(p).DistancePointToPoint(p)
        End Function

        ''' <summary>Distance from x, y to the nearest point of the segment.</summary>
        Public Function DistanceToXYLine(ByVal x As Double, ByVal y As Double) As Double
            Return DistanceToPoint(New PointG(x, y))
        End Function

        ''' <summary>Distance in space from p to the nearest point of the segment.</summary>
        Public Function DistanceToPoint3D(ByVal p As PointG) As Double
            Dim l2 As Double = DeltaX ^ 2 + DeltaY ^ 2 + DeltaZ ^ 2
            Dim t As Double = 0
            If l2 > 0 Then t = ((p.X - m_Point1.X) * DeltaX + (p.Y - m_Point1.Y) * DeltaY + (p.Z - m_Point1.Z) * DeltaZ) / l2
            t = Math.Max(0.0, Math.Min(1.0, t))
            Dim q As New PointG(m_Point1.X + t * DeltaX, m_Point1.Y + t * DeltaY, m_Point1.Z + t * DeltaZ)
            Return q.DistancePointToPoint3D(p)
        End Function

        ''' <summary>Distance from p to the infinite line through this vector.</summary>
        Public Function DistancePerpendicularToPoint(ByVal p As PointG) As Double
            Return PointPerpendicularToPoint(p).DistancePointToPoint(p)
        End Function

        ''' <summary>True when p lies on the segment within tolerance.</summary>
        Public Function IsPointOnVector(ByVal p As PointG, Optional ByVal tol As Double = -1.0) As Boolean
            If tol < 0 Then tol = PointG.Tolerance
            Return DistanceToPoint(p) <= tol
        End Function

        ''' <summary>True when p lies left of the direction Point1 to Point2.</summary>
        Public Function IsLeftTurn(ByVal p As PointG) As Boolean
            Return Cross(p) > 0
        End Function

        Private Function Cross(ByVal p As PointG) As Double
            Return DeltaX * (p.Y - m_Point1.Y) - DeltaY * (p.X - m_Point1.X)
        End Function

        ''' <summary>Dot product of the two vectors (3D).</summary>
        Public Function dotproduct(ByVal v As Vector) As Double
            Return DeltaX * v.DeltaX + DeltaY * v.DeltaY + DeltaZ * v.DeltaZ
        End Function

        ''' <summary>Signed turn from this direction to v's, -pi to pi (positive to the left).</summary>
        Public Function AngleBetween(ByVal v As Vector) As Double
            Dim d As Double = NormalizeAngle(v.AngleRadians - AngleRadians)
            If d > Math.PI Then d -= 2 * Math.PI
            Return d
        End Function

        ''' <summary>Angle between the two directions in space, 0 to pi.</summary>
        Public Function AngleBetween3D(ByVal v As Vector) As Double
            Dim l As Double = Length3D * v.Length3D
            If l = 0 Then Return 0
            Return Math.Acos(Math.Max(-1.0, Math.Min(1.0, dotproduct(v) / l)))
        End Function

        ''' <summary>True when the directions agree (either way) within a tolerance in degrees.</summary>
        Public Function IsParallelToVector(ByVal v As Vector, Optional ByVal tolDegrees As Double = AngleToleranceDegrees) As Boolean
            Dim d As Double = MinAngleDiff(AngleRadians, v.AngleRadians)
            d = Math.Min(d, Math.PI - d)
            Return d * 180.0 / Math.PI <= tolDegrees
        End Function

        ''' <summary>True when the directions are at right angles within a tolerance in degrees.</summary>
        Public Function IsPerpendicularTo(ByVal v As Vector, Optional ByVal tolDegrees As Double = AngleToleranceDegrees) As Boolean
            Dim d As Double = MinAngleDiff(AngleRadians, v.AngleRadians)
            Return Math.Abs(d - Math.PI / 2) * 180.0 / Math.PI <= tolDegrees
        End Function
#End Region

#Region "Intersections"
        ''' <summary>True when the two vectors' bounding boxes meet, so they may cross.</summary>
        Public Function CanVectorsIntersect(ByVal v As Vector) As Boolean
            Dim t As Double = PointG.Tolerance
            Return Math.Max(X1, X2) + t >= Math.Min(v.X1, v.X2) AndAlso Math.Max(v.X1, v.X2) + t >= Math.Min(X1, X2) AndAlso
                   Math.Max(Y1, Y2) + t >= Math.Min(v.Y1, v.Y2) AndAlso Math.Max(v.Y1, v.Y2) + t >= Math.Min(Y1, Y2)
        End Function

        ''' <summary>Where the infinite lines through the two vectors cross; Nothing when parallel.</summary>
        Public Function LineIntersection(ByVal v As Vector) As PointG
            Dim den As Double = DeltaX * v.DeltaY - DeltaY * v.DeltaX
            If Math.Abs(den) < 0.000000001 Then Return Nothing
            Dim t As Double = ((v.X1 - X1) * v.DeltaY - (v.Y1 - Y1) * v.DeltaX) / den
            Return New PointG(X1 + t * DeltaX, Y1 + t * DeltaY)
        End Function

        ''' <summary>Where the two segments cross; Nothing when they do not. With includeEnds a touch at an end counts.</summary>
        Public Function IntersectPoint(ByVal v As Vector, Optional ByVal includeEnds As Boolean = False) As PointG
            Dim den As Double = DeltaX * v.DeltaY - DeltaY * v.DeltaX
            If Math.Abs(den) < 0.000000001 Then Return Nothing
            Dim t As Double = ((v.X1 - X1) * v.DeltaY - (v.Y1 - Y1) * v.DeltaX) / den
            Dim u As Double = ((v.X1 - X1) * DeltaY - (v.Y1 - Y1) * DeltaX) / den
            Dim e1 As Double = PointG.Tolerance / Math.Max(Length, PointG.Tolerance)
            Dim e2 As Double = PointG.Tolerance / Math.Max(v.Length, PointG.Tolerance)
            If includeEnds Then
                If t < -e1 OrElse t > 1 + e1 OrElse u < -e2 OrElse u > 1 + e2 Then Return Nothing
            Else
                If t <= e1 OrElse t >= 1 - e1 OrElse u <= e2 OrElse u >= 1 - e2 Then Return Nothing
            End If
            Return New PointG(X1 + t * DeltaX, Y1 + t * DeltaY)
        End Function

        ''' <summary>Where the two segments meet, ends included; Nothing when they do not.</summary>
        Public Function IntersectExplicit(ByVal v As Vector) As PointG
            Return IntersectPoint(v, True)
        End Function

        ''' <summary>The part shared by two overlapping collinear vectors; Nothing when they share no length.</summary>
        Public Function FindCommonVector(ByVal v As Vector) As Vector
            If Not IsParallelToVector(v) OrElse DistancePerpendicularToPoint(v.Point1) > PointG.Tolerance Then Return Nothing
            Dim t1 As Double = ParameterOf(v.Point1), t2 As Double = ParameterOf(v.Point2)
            Dim a As Double = Math.Max(0.0, Math.Min(t1, t2)), b As Double = Math.Min(1.0, Math.Max(t1, t2))
            If (b - a) * Length <= PointG.Tolerance Then Return Nothing
            Return New Vector(New PointG(X1 + a * DeltaX, Y1 + a * DeltaY), New PointG(X1 + b * DeltaX, Y1 + b * DeltaY))
        End Function

        ''' <summary>
        ''' Cuts the vector back where it first meets the boundary vectors, going from Point1:
        ''' Point2 moves to that crossing (Start: Point1 moves to the last one instead). A crossing
        ''' at the kept end itself is not counted with ignoreStart, nor ever with avMidpoint,
        ''' which suits a travel vector whose start may lie on the boundary.
        ''' </summary>
        Public Sub TrimEnd(ByVal bounds As VectorCollection, ByVal which As avVectorPoint, Optional ByVal ignoreStart As Boolean = False)
            If bounds Is Nothing Then Return
            If which = avVectorPoint.avMidpoint Then ignoreStart = True
            Dim l As Double = Math.Max(Length, PointG.Tolerance)
            Dim fromEnd As Boolean = (which = avVectorPoint.Start)
            Dim best As Double = Double.MaxValue
            For Each b As Vector In bounds
                Dim p As PointG = IntersectPoint(b, True)
                If p Is Nothing Then Continue For
                Dim t As Double = ParameterOf(p)
                ' Distance of the crossing from the end that is kept.
                Dim d As Double = If(fromEnd, 1 - t, t)
                If ignoreStart AndAlso d * l <= PointG.Tolerance Then Continue For
                If d < best Then best = d
            Next
            If best > 1.0 Then Return
            If fromEnd Then
                m_Point1 = New PointG(X2 - best * DeltaX, Y2 - best * DeltaY)
            Else
                m_Point2 = New PointG(X1 + best * DeltaX, Y1 + best * DeltaY)
            End If
        End Sub
#End Region

#Region "Changes"
        ''' <summary>Keeps Point1 and moves Point2 so the vector has the given length.</summary>
        Public Sub SetLength(ByVal newLength As Double)
            SetLengthFromEndPoint(m_Point1, newLength)
        End Sub

        ''' <summary>Keeps the given end and moves the other so the vector has the given length.</summary>
        Public Sub SetLengthFromEndPoint(ByVal fixedPoint As PointG, ByVal newLength As Double)
            Dim l As Double = Length
            If l = 0 Then Return
            Dim dx As Double = DeltaX, dy As Double = DeltaY
            If fixedPoint Is m_Point2 OrElse (fixedPoint IsNot m_Point1 AndAlso fixedPoint.IsEqualTo(m_Point2)) Then
                m_Point1.X = m_Point2.X - dx * newLength / l
                m_Point1.Y = m_Point2.Y - dy * newLength / l
            Else
                m_Point2.X = m_Point1.X + dx * newLength / l
                m_Point2.Y = m_Point1.Y + dy * newLength / l
            End If
        End Sub

        ''' <summary>A copy lengthened by distance at both ends.</summary>
        Public Function GetExtendedVector(ByVal distance As Double) As Vector
            Dim l As Double = Length
            Dim v As Vector = Clone()
            If l = 0 Then Return v
            Dim ux As Double = DeltaX / l, uy As Double = DeltaY / l
            v.Point1.Translate(-ux * distance, -uy * distance)
            v.Point2.Translate(ux * distance, uy * distance)
            Return v
        End Function

        ''' <summary>Moves both points by dx, dy, dz.</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double, Optional ByVal dz As Double = 0)
            m_Point1.Translate(dx, dy, dz)
            If m_Point2 IsNot m_Point1 Then m_Point2.Translate(dx, dy, dz)
        End Sub

        ''' <summary>Moves both points by another vector's deltas.</summary>
        Public Sub Translate(ByVal v As Vector)
            Translate(v.DeltaX, v.DeltaY, v.DeltaZ)
        End Sub

        ''' <summary>Maps both points through a 2D matrix.</summary>
        Public Sub Translate(ByVal matrix As Drawing2D.Matrix)
            m_Point1.Translate(matrix)
            If m_Point2 IsNot m_Point1 Then m_Point2.Translate(matrix)
        End Sub

        ''' <summary>Turns both points about a centre by an angle in radians.</summary>
        Public Sub Rotate(ByVal center As PointG, ByVal angleRadians As Double)
            Dim c As PointG = center.Clone
            m_Point1.Rotate(c, angleRadians)
            If m_Point2 IsNot m_Point1 Then m_Point2.Rotate(c, angleRadians)
        End Sub

        ''' <summary>Turns the vector about Point1 to the nearest of the given directions (radians).</summary>
        Public Sub SnapToAngle(ByVal angles As IEnumerable(Of Double))
            If angles Is Nothing Then Return
            Dim best As Double = AngleRadians, bestDiff As Double = Double.MaxValue
            For Each a As Double In angles
                Dim d As Double = MinAngleDiff(a, AngleRadians)
                If d < bestDiff Then
                    bestDiff = d
                    best = a
                End If
            Next
            Dim l As Double = Length
            m_Point2.X = m_Point1.X + l * Math.Cos(best)
            m_Point2.Y = m_Point1.Y + l * Math.Sin(best)
        End Sub
#End Region

#Region "Derived shapes"
        ''' <summary>This vector projected on the direction of v, from Point1.</summary>
        Public Function Projection(ByVal v As Vector) As Vector
            Dim l As Double = v.Length
            If l = 0 Then Return Clone()
            Dim s As Double = (DeltaX * v.DeltaX + DeltaY * v.DeltaY) / (l * l)
            Return New Vector(m_Point1.Clone, New PointG(m_Point1.X + s * v.DeltaX, m_Point1.Y + s * v.DeltaY))
        End Function

        ''' <summary>A vector of the same length crossing this one at right angles through its middle.</summary>
        Public Function PerpendicularBisector() As Vector
            Dim m As PointG = GetMidPoint()
            Return New Vector(New PointG(m.X + DeltaY / 2, m.Y - DeltaX / 2), New PointG(m.X - DeltaY / 2, m.Y + DeltaX / 2))
        End Function

        ''' <summary>The rectangle around the vector, grown by halfWidth on every side.</summary>
        Public Function BoundingPolygon(ByVal halfWidth As Double) As Polygon
            Dim l As Double = Length
            Dim ux As Double = 1, uy As Double = 0
            If l > 0 Then
                ux = DeltaX / l
                uy = DeltaY / l
            End If
            Dim nx As Double = -uy * halfWidth, ny As Double = ux * halfWidth
            Dim ex As Double = ux * halfWidth, ey As Double = uy * halfWidth
            Dim pg As New Polygon
            pg.Points.AddNew(X1 - ex - nx, Y1 - ey - ny)
            pg.Points.AddNew(X2 + ex - nx, Y2 + ey - ny)
            pg.Points.AddNew(X2 + ex + nx, Y2 + ey + ny)
            pg.Points.AddNew(X1 - ex + nx, Y1 - ey + ny)
            Return pg
        End Function

        ''' <summary>
        ''' The arc of the given radius that rounds the corner where this vector ends and v begins;
        ''' Nothing when the corner is straight or the vectors are too short for the arc.
        ''' </summary>
        Public Function Fillet(ByVal v As Vector, ByVal radius As Double) As Arc
            Dim turn As Double = AngleBetween(v)
            If Math.Abs(turn) < 0.000001 OrElse Math.Abs(Math.Abs(turn) - Math.PI) < 0.000001 OrElse radius <= 0 Then Return Nothing
            Dim tangent As Double = radius * Math.Tan(Math.Abs(turn) / 2)
            If tangent > Length + PointG.Tolerance OrElse tangent > v.Length + PointG.Tolerance Then Return Nothing
            Dim a1 As Double = AngleRadians
            Dim t1 As PointG = m_Point2.OffsetPolar(-tangent, a1)
            Dim normal As Double = a1 + If(turn > 0, Math.PI / 2, -Math.PI / 2)
            Dim center As PointG = t1.OffsetPolar(radius, normal)
            Dim startAngle As Double = Math.Atan2(t1.Y - center.Y, t1.X - center.X) * 180.0 / Math.PI
            Return New Arc(center, radius, startAngle, turn * 180.0 / Math.PI)
        End Function
#End Region

        ''' <summary>The end points as text.</summary>
        Public Overrides Function ToString() As String
            Return m_Point1.ToString & " - " & m_Point2.ToString
        End Function

    End Class

End Namespace
