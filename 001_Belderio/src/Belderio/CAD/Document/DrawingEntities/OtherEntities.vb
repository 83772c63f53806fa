Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>A pipe run between two points of a supply and return or plumbing system.</summary>
    <Serializable()>
    Public Class Pipe
        Inherits CADEntity

        Private m_Path As Polyline
        Private m_Domain As ConnectorSystemDomain = ConnectorSystemDomain.SupplyReturn
        Private m_AdditionalLength As Double

        ''' <summary>Makes a pipe along the given path (world coordinates).</summary>
        Public Sub New(ByVal path As Polyline)
            m_Path = path
        End Sub

        ''' <summary>The pipe's path, in world coordinates.</summary>
        Public Property Path As Polyline
            Get
                Return m_Path
            End Get
            Set(value As Polyline)
                m_Path = value
            End Set
        End Property

        ''' <summary>The system the pipe belongs to.</summary>
        Public Property Domain As ConnectorSystemDomain
            Get
                Return m_Domain
            End Get
            Set(value As ConnectorSystemDomain)
                m_Domain = value
            End Set
        End Property

        ''' <summary>Length added to the drawn path (rises, drops) in world units.</summary>
        Public Property AdditionalLength As Measure(Of UnitLength)
            Get
                Return m_AdditionalLength * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_AdditionalLength = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The drawn length of the path.</summary>
        Public ReadOnly Property DrawingLength As Measure(Of UnitLength)
            Get
                Return m_Path.Length * UnitLength.Inches
            End Get
        End Property

        ''' <summary>The pipe's length: the drawn path plus the added length.</summary>
        Public ReadOnly Property Length As Measure(Of UnitLength)
            Get
                Return (m_Path.Length + m_AdditionalLength) * UnitLength.Inches
            End Get
        End Property

        ''' <summary>Moves the pipe.</summary>
        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            For Each p In m_Path.Points
                p.X += dx
                p.Y += dy
            Next
        End Sub

        ''' <summary>A copy with its own path, on no drawing.</summary>
        Public Overrides Function Clone() As CADEntity
            Dim c = DirectCast(MyBase.Clone(), Pipe)
            c.m_Path = m_Path.Clone()
            Return c
        End Function

    End Class

    ''' <summary>A heat source (boiler, heat pump ...) drawn as a point.</summary>
    <Serializable()>
    Public Class WaterSource
        Inherits CADEntity

        Private m_Point As PointG

        ''' <summary>Makes a water source at the given point.</summary>
        Public Sub New(ByVal point As PointG)
            m_Point = point
        End Sub

        ''' <summary>Where the source is, in world coordinates.</summary>
        Public Property Point As PointG
            Get
                Return m_Point
            End Get
            Set(value As PointG)
                m_Point = value
            End Set
        End Property

        ''' <summary>Moves the source.</summary>
        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            m_Point = New PointG(m_Point.X + dx, m_Point.Y + dy)
        End Sub

    End Class

    ''' <summary>An outdoor area to be kept free of snow, drawn as a polygon.</summary>
    <Serializable()>
    Public Class SnowMeltArea
        Inherits CADEntity

        Private m_Polygon As Polygon

        ''' <summary>Makes a snow melt area with the given outline.</summary>
        Public Sub New(ByVal polygon As Polygon)
            m_Polygon = polygon
        End Sub

        ''' <summary>The area's outline, in world coordinates.</summary>
        Public Property Polygon As Polygon
            Get
                Return m_Polygon
            End Get
            Set(value As Polygon)
                m_Polygon = value
            End Set
        End Property

        ''' <summary>The area inside the outline.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return m_Polygon.Area * UnitArea.Inches2
            End Get
        End Property

    End Class

    ''' <summary>An area of floor joists: the joists run in one direction at a fixed spacing.</summary>
    <Serializable()>
    Public Class JoistArea
        Inherits CADEntity

        Private m_Polygon As Polygon
        Private m_Direction As Vector
        Private m_SpacingWorld As Double = 16

        ''' <summary>Makes a joist area with the given outline, joist direction and spacing (world units).</summary>
        Public Sub New(ByVal polygon As Polygon, ByVal direction As Vector, ByVal spacingWorld As Double)
            m_Polygon = polygon
            m_Direction = direction
            m_SpacingWorld = spacingWorld
        End Sub

        ''' <summary>The joist spacing, in world units.</summary>
        Public ReadOnly Property SpacingWorld As Double
            Get
                Return m_SpacingWorld
            End Get
        End Property

        ''' <summary>
        ''' The joists: lines parallel to the direction, one spacing apart across the outline, each cut
        ''' to the part of it inside the outline's bounding rectangle.
        ''' </summary>
        Public ReadOnly Property JoistCavityVectors As VectorCollection
            Get
                Dim result As New VectorCollection
                If m_Direction Is Nothing OrElse m_Direction.Length = 0 OrElse m_SpacingWorld <= 0 Then Return result
                Dim ux = m_Direction.DeltaX / m_Direction.Length, uy = m_Direction.DeltaY / m_Direction.Length
                Dim nx = -uy, ny = ux
                Dim pts = m_Polygon.Points
                If pts.Count = 0 Then Return result
                Dim minN = pts.Min(Function(p) p.X * nx + p.Y * ny), maxN = pts.Max(Function(p) p.X * nx + p.Y * ny)
                Dim minU = pts.Min(Function(p) p.X * ux + p.Y * uy), maxU = pts.Max(Function(p) p.X * ux + p.Y * uy)
                Dim d = minN + m_SpacingWorld
                While d < maxN
                    result.Add(New Vector(minU * ux + d * nx, minU * uy + d * ny, maxU * ux + d * nx, maxU * uy + d * ny))
                    d += m_SpacingWorld
                End While
                Return result
            End Get
        End Property

    End Class

    ''' <summary>A note with a leader line pointing at something on the drawing.</summary>
    <Serializable()>
    Public Class LeaderEntity
        Inherits CADEntity

        Private m_Text As String = ""
        Private m_Points As New PointCollection

        ''' <summary>The note's text.</summary>
        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
            End Set
        End Property

        ''' <summary>The leader line's points, from the arrow to the text.</summary>
        Public ReadOnly Property Points As PointCollection
            Get
                Return m_Points
            End Get
        End Property

    End Class

End Namespace
