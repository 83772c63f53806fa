Namespace Belderio.CAD.Geometry

    ''' <summary>
    ''' A point of the drawing in world units (inches). Points are shared by reference between
    ''' vectors, polylines and polygons, so changing one moves it everywhere it is used.
    ''' </summary>
    <Serializable()>
    Public Class PointG

#Region "Fields"
        ''' <summary>Distance under which two coordinates count as equal.</summary>
        Public Const Tolerance As Double = 0.001
        Private m_X As Double
        Private m_Y As Double
        Private m_Z As Double
        Private m_D As Double
        Private m_Tag As String
#End Region

#Region "Constructors"
        ''' <summary>A point at the origin.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A point at x, y.</summary>
        Public Sub New(ByVal x As Double, ByVal y As Double)
            m_X = x
            m_Y = y
        End Sub

        ''' <summary>A point at x, y, z.</summary>
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            m_X = x
            m_Y = y
            m_Z = z
        End Sub

        ''' <summary>A point at x, y carrying a tag.</summary>
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal tag As String)
            m_X = x
            m_Y = y
            m_Tag = tag
        End Sub

        ''' <summary>A point at a System.Drawing point.</summary>
        Public Sub New(ByVal p As PointF)
            m_X = p.X
            m_Y = p.Y
        End Sub

        ''' <summary>A copy of another point.</summary>
        Public Sub New(ByVal p As PointG)
            Me.SetEqualTo(p)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>A new point at 0, 0.</summary>
        Public Shared ReadOnly Property Origin As PointG
            Get
                Return New PointG(0, 0)
            End Get
        End Property

        ''' <summary>The X coordinate.</summary>
        Public Property X As Double
            Get
                Return m_X
            End Get
            Set(ByVal value As Double)
                m_X = value
            End Set
        End Property

        ''' <summary>The Y coordinate.</summary>
        Public Property Y As Double
            Get
                Return m_Y
            End Get
            Set(ByVal value As Double)
                m_Y = value
            End Set
        End Property

        ''' <summary>The Z coordinate (height).</summary>
        Public Property Z As Double
            Get
                Return m_Z
            End Get
            Set(ByVal value As Double)
                m_Z = value
            End Set
        End Property

        ''' <summary>The depth mark: below zero the point lies below the floor.</summary>
        Public Property D As Double
            Get
                Return m_D
            End Get
            Set(ByVal value As Double)
                m_D = value
            End Set
        End Property

        ''' <summary>Free text carried by the point; Nothing until set, and an empty text reads as unset.</summary>
        Public Property Tag As String
            Get
                If m_Tag = String.Empty Then Return Nothing
                Return m_Tag
            End Get
            Set(ByVal value As String)
                m_Tag = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>A copy of this point (coordinates, depth and tag).</summary>
        Public Function Clone() As PointG
            Return New PointG(Me)
        End Function

        ''' <summary>Makes this point equal to another one, in place.</summary>
        Public Sub SetEqualTo(ByVal p As PointG)
            m_X = p.X
            m_Y = p.Y
            m_Z = p.Z
            m_D = p.D
            m_Tag = p.Tag
        End Sub

        ''' <summary>This point as a System.Drawing point.</summary>
        Public Function ToPointF() As PointF
            Return New PointF(CSng(m_X), CSng(m_Y))
        End Function

        ''' <summary>Plan (XY) distance to another point.</summary>
        Public Function DistancePointToPoint(ByVal p As PointG) As Double
            Return DistancePointToXY(p.X, p.Y)
        End Function

        ''' <summary>Plan (XY) distance to x, y.</summary>
        Public Function DistancePointToXY(ByVal x As Double, ByVal y As Double) As Double
            Return Math.Sqrt((m_X - x) ^ 2 + (m_Y - y) ^ 2)
        End Function

        ''' <summary>Distance in space to another point.</summary>
        Public Function DistancePointToPoint3D(ByVal p As PointG) As Double
            Return Math.Sqrt((m_X - p.X) ^ 2 + (m_Y - p.Y) ^ 2 + (m_Z - p.Z) ^ 2)
        End Function

        ''' <summary>True when the point lies within tolerance of another in plan; a negative tolerance means the default one.</summary>
        Public Function IsEqualTo(ByVal p As PointG, Optional ByVal tol As Double = -1.0) As Boolean
            If p Is Nothing Then Return False
            If tol < 0 Then tol = Tolerance
            Return Math.Abs(m_X - p.X) <= tol AndAlso Math.Abs(m_Y - p.Y) <= tol
        End Function

        ''' <summary>True when the point lies within tolerance of another in X, Y and Z.</summary>
        Public Function Equals3D(ByVal p As PointG, Optional ByVal tol As Double = -1.0) As Boolean
            If tol < 0 Then tol = Tolerance
            Return IsEqualTo(p, tol) AndAlso Math.Abs(m_Z - p.Z) <= tol
        End Function

        ''' <summary>Moves the point by dx, dy, dz.</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double, Optional ByVal dz As Double = 0)
            m_X += dx
            m_Y += dy
            m_Z += dz
        End Sub

        ''' <summary>Moves the point by a vector's deltas.</summary>
        Public Sub Translate(ByVal v As Vector)
            Translate(v.DeltaX, v.DeltaY, v.DeltaZ)
        End Sub

        ''' <summary>Maps the point through a 2D matrix.</summary>
        Public Sub Translate(ByVal matrix As Drawing2D.Matrix)
            Dim e As Single() = matrix.Elements
            Dim nx As Double = e(0) * m_X + e(2) * m_Y + e(4)
            Dim ny As Double = e(1) * m_X + e(3) * m_Y + e(5)
            m_X = nx
            m_Y = ny
        End Sub

        ''' <summary>Turns the point about a centre by an angle in radians (counter-clockwise).</summary>
        Public Sub Rotate(ByVal center As PointG, ByVal angleRadians As Double)
            Dim c As Double = Math.Cos(angleRadians), s As Double = Math.Sin(angleRadians)
            Dim dx As Double = m_X - center.X, dy As Double = m_Y - center.Y
            m_X = center.X + dx * c - dy * s
            m_Y = center.Y + dx * s + dy * c
        End Sub

        ''' <summary>A new point moved by dx, dy from this one.</summary>
        Public Function OffsetPoint(ByVal dx As Double, ByVal dy As Double) As PointG
            Dim p As PointG = Clone()
            p.Translate(dx, dy)
            Return p
        End Function

        ''' <summary>A new point at a distance and direction (radians) from this one.</summary>
        Public Function OffsetPolar(ByVal distance As Double, ByVal angleRadians As Double) As PointG
            Return OffsetPoint(distance * Math.Cos(angleRadians), distance * Math.Sin(angleRadians))
        End Function

        ''' <summary>Rounds the coordinates to the nearest multiple of an accuracy.</summary>
        Public Sub Normalize(ByVal accuracy As Double)
            If accuracy <= 0 Then Return
            m_X = Math.Round(m_X / accuracy) * accuracy
            m_Y = Math.Round(m_Y / accuracy) * accuracy
        End Sub

        ''' <summary>The square of half side halfSize centred on this point.</summary>
        Public Function SurroundingSquare(ByVal halfSize As Double) As Polygon
            Dim pg As New Polygon
            pg.Points.AddNew(m_X - halfSize, m_Y - halfSize)
            pg.Points.AddNew(m_X + halfSize, m_Y - halfSize)
            pg.Points.AddNew(m_X + halfSize, m_Y + halfSize)
            pg.Points.AddNew(m_X - halfSize, m_Y + halfSize)
            Return pg
        End Function

        ''' <summary>The three points of an arrow tip at this point, pointing along angleRadians, size long.</summary>
        Public Function TipTrianglePoints(ByVal size As Double, ByVal angleRadians As Double) As PointCollection
            Dim pts As New PointCollection
            pts.Add(Clone())
            pts.Add(OffsetPolar(size, angleRadians + Math.PI - Math.PI / 8))
            pts.Add(OffsetPolar(size, angleRadians + Math.PI + Math.PI / 8))
            Return pts
        End Function

        ''' <summary>Unit vectors from this point along X and along Y (snap directions through the point).</summary>
        Public Function GetXYUnitVectorsAtPoint() As VectorCollection
            Dim vc As New VectorCollection
            vc.Add(New Vector(Clone(), OffsetPoint(1, 0)))
            vc.Add(New Vector(Clone(), OffsetPoint(0, 1)))
            Return vc
        End Function

        ''' <summary>The nearest point to this one on the polygon's edges.</summary>
        Public Function ClosestPointOnPolygonEdge(ByVal polygon As Polygon) As PointG
            Dim best As PointG = Nothing
            Dim bestD As Double = Double.MaxValue
            For Each v As Vector In polygon.EdgeVectors
                Dim p As PointG = v.ClosestPointOnVector(Me)
                Dim d As Double = p.DistancePointToPoint(Me)
                If d < bestD Then
                    bestD = d
                    best = p
                End If
            Next
            Return best
        End Function

        ''' <summary>X, Y and Z as text.</summary>
        Public Function Text3D() As String
            Return String.Format("{0:0.##}, {1:0.##}, {2:0.##}", m_X, m_Y, m_Z)
        End Function

        ''' <summary>The coordinates as text.</summary>
        Public Overrides Function ToString() As String
            Return String.Format("({0}, {1}, {2})", m_X, m_Y, m_Z)
        End Function
#End Region

#Region "Conversions"
        ''' <summary>A System.Drawing point from a point.</summary>
        Public Shared Widening Operator CType(ByVal p As PointG) As PointF
            Return p.ToPointF
        End Operator

        ''' <summary>A point from a System.Drawing point.</summary>
        Public Shared Widening Operator CType(ByVal p As PointF) As PointG
            Return New PointG(p)
        End Operator
#End Region

    End Class

End Namespace
