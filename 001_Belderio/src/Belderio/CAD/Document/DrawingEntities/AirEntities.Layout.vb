Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class CADEntity

        ''' <summary>The rectangle round the entity's points on the plan (world coordinates); empty when it has none.</summary>
        Public Overridable ReadOnly Property PlanBounds As RectangleF
            Get
                Dim pts = GeometryPoints().Where(Function(p) p IsNot Nothing).ToList()
                If pts.Count = 0 Then Return RectangleF.Empty
                Dim x0 = pts.Min(Function(p) p.X), y0 = pts.Min(Function(p) p.Y)
                Return New RectangleF(CSng(x0), CSng(y0), CSng(pts.Max(Function(p) p.X) - x0), CSng(pts.Max(Function(p) p.Y) - y0))
            End Get
        End Property

    End Class

    Partial Public Class AirHandler

        ''' <summary>The air handler's footprint on the plan.</summary>
        Public Overrides ReadOnly Property PlanBounds As RectangleF
            Get
                Return New RectangleF(CSng(m_Point.X - m_Width / 2), CSng(m_Point.Y - m_Depth / 2), CSng(m_Width), CSng(m_Depth))
            End Get
        End Property

    End Class

    Partial Public Class WallOpening

        Private m_OffsetAlongWall As Double = Double.NaN

        ''' <summary>
        ''' Where the opening's middle is along its wall: the distance (world units) from the wall's
        ''' first point; the middle of the wall until set.
        ''' </summary>
        Public Property OffsetAlongWall As Double
            Get
                If Double.IsNaN(m_OffsetAlongWall) AndAlso m_ParentWall IsNot Nothing AndAlso m_ParentWall.Vector IsNot Nothing Then Return m_ParentWall.Vector.Length / 2
                Return If(Double.IsNaN(m_OffsetAlongWall), 0, m_OffsetAlongWall)
            End Get
            Set(value As Double)
                m_OffsetAlongWall = value
            End Set
        End Property

        ''' <summary>The opening's span on its wall's line: its width, centred at OffsetAlongWall; Nothing without a wall.</summary>
        Public ReadOnly Property Vector As Vector
            Get
                If m_ParentWall Is Nothing OrElse m_ParentWall.Vector Is Nothing Then Return Nothing
                Dim wv = m_ParentWall.Vector
                Dim l = wv.Length
                If l <= 0 Then Return New Vector(wv.Point1.Clone(), wv.Point1.Clone())
                Dim ux = wv.DeltaX / l, uy = wv.DeltaY / l
                Dim c = OffsetAlongWall, hw = m_Width / 2
                Return New Vector(New PointG(wv.X1 + ux * (c - hw), wv.Y1 + uy * (c - hw)), New PointG(wv.X1 + ux * (c + hw), wv.Y1 + uy * (c + hw)))
            End Get
        End Property

    End Class

    Partial Public Class Room

        ''' <summary>The number of supply grills the user set for the room, or Nothing to work it out from the air flow.</summary>
        Public Property SupplyGrillsCountOverride As Integer?

        ''' <summary>The supply air flow (CFM) per grill the user set for the room, or Nothing to work it out from the grill's size.</summary>
        Public Property CFMPerSupplyGrillOverride As Integer?

        ''' <summary>The return air flow (CFM) per grill the user set for the room, or Nothing to work it out from the grill's size.</summary>
        Public Property CFMPerReturnGrillOverride As Integer?

        ''' <summary>The room's whole heating load (its heat loss).</summary>
        Public ReadOnly Property TotalHeatingLoad As Measure(Of UnitPower)
            Get
                Return HeatLoss
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document

    Partial Public Class EntityCollection

        ''' <summary>True when the plan rectangle of any entity meets the rectangle (a point inside counts).</summary>
        Public Function IntersectsWith(ByVal rect As RectangleF) As Boolean
            For Each e In Me
                Dim b = e.PlanBounds
                If rect.X >= b.Left AndAlso rect.X <= b.Right AndAlso rect.Y >= b.Top AndAlso rect.Y <= b.Bottom Then Return True
                If b.IntersectsWith(rect) Then Return True
            Next
            Return False
        End Function

    End Class

    Partial Public Class Zone

        ''' <summary>True when both are the same zone (or both Nothing).</summary>
        Public Shared Operator =(ByVal a As Zone, ByVal b As Zone) As Boolean
            Return Object.ReferenceEquals(a, b)
        End Operator

        Public Shared Operator <>(ByVal a As Zone, ByVal b As Zone) As Boolean
            Return Not Object.ReferenceEquals(a, b)
        End Operator

    End Class

    Partial Public Class ZoneCollection

        ''' <summary>A list of zones of no document (a selection of zones).</summary>
        Public Sub New()
            m_Document = Nothing
        End Sub

    End Class

End Namespace
