Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>A duct run of a forced-air system, drawn as a path.</summary>
    <Serializable()>
    Public Class AirDuct
        Inherits PathEntityBase

        Private m_IsBypassDuct As Boolean
        Private m_DuctSize As Duct.DuctSize

        ''' <summary>Makes a duct along the given path (world coordinates).</summary>
        Public Sub New(ByVal path As PathBase)
            MyBase.New(path)
        End Sub

        ''' <summary>True for a duct that bypasses the terminals (from supply straight to return).</summary>
        Public Property IsBypassDuct As Boolean
            Get
                Return m_IsBypassDuct
            End Get
            Set(value As Boolean)
                m_IsBypassDuct = value
            End Set
        End Property

        ''' <summary>The duct's size (round or rectangular), Nothing until it is sized.</summary>
        Public Property DuctSize As Duct.DuctSize
            Get
                Return m_DuctSize
            End Get
            Set(value As Duct.DuctSize)
                m_DuctSize = value
            End Set
        End Property

        ''' <summary>The drawn length of the duct.</summary>
        Public ReadOnly Property DesignLength As Measure(Of UnitLength)
            Get
                Return DrawingLength
            End Get
        End Property

    End Class

    ''' <summary>A duct riser: a vertical duct at a point, carrying supply or return air between levels.</summary>
    <Serializable()>
    Public Class DuctRiser
        Inherits CADEntity

        Private m_Point As PointG = New PointG(0, 0)
        Private m_SystemType As ConnectorSystemSubType
        Private m_DuctSize_Up As Duct.DuctSize
        Private m_DuctSize_Down As Duct.DuctSize

        ''' <summary>Makes a riser of the given side of the air system.</summary>
        Public Sub New(ByVal systemType As ConnectorSystemSubType)
            m_SystemType = systemType
        End Sub

        ''' <summary>Where the riser is, in world coordinates.</summary>
        Public Property Point As PointG
            Get
                Return m_Point
            End Get
            Set(value As PointG)
                m_Point = value
            End Set
        End Property

        ''' <summary>The side of the air system the riser carries.</summary>
        Public Property SystemType As ConnectorSystemSubType
            Get
                Return m_SystemType
            End Get
            Set(value As ConnectorSystemSubType)
                m_SystemType = value
            End Set
        End Property

        ''' <summary>The size of the duct leaving the riser upwards.</summary>
        Public Property DuctSize_Up As Duct.DuctSize
            Get
                Return m_DuctSize_Up
            End Get
            Set(value As Duct.DuctSize)
                m_DuctSize_Up = value
            End Set
        End Property

        ''' <summary>The size of the duct leaving the riser downwards.</summary>
        Public Property DuctSize_Down As Duct.DuctSize
            Get
                Return m_DuctSize_Down
            End Get
            Set(value As Duct.DuctSize)
                m_DuctSize_Down = value
            End Set
        End Property

        ''' <summary>The riser's point (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return {m_Point}
        End Function

        ''' <summary>A copy with a point of its own (the editor moves its copy's point).</summary>
        Public Overrides Function Clone() As CADEntity
            Dim c = DirectCast(MyBase.Clone(), DuctRiser)
            If m_Point IsNot Nothing Then c.m_Point = m_Point.Clone()
            Return c
        End Function

        ''' <summary>The side of the riser's square symbol, in world units.</summary>
        Public Const SymbolSize As Double = 12

        ''' <summary>Draws the riser's symbol at its point: a square with one diagonal.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Point Is Nothing Then Return
            Dim h = CSng(SymbolSize / 2), x = CSng(m_Point.X), y = CSng(m_Point.Y)
            renderList.Add(New CADPolygon({New PointF(x - h, y - h), New PointF(x + h, y - h), New PointF(x + h, y + h), New PointF(x - h, y + h)}))
            renderList.Add(New CADLine(x - h, y - h, x + h, y + h))
        End Sub

    End Class

    ''' <summary>The air handler (furnace, fan coil) of a forced-air system, with the ducts it feeds.</summary>
    <Serializable()>
    Public Class AirHandler
        Inherits CADEntity

        Private m_Point As PointG = New PointG(0, 0)
        Private m_Width As Double = 24
        Private m_Depth As Double = 24
        Private m_SupplyDucts As New List(Of AirDuct)
        Private m_ReturnDucts As New List(Of AirDuct)

        ''' <summary>Where the air handler's centre is, in world coordinates.</summary>
        Public Property Point As PointG
            Get
                Return m_Point
            End Get
            Set(value As PointG)
                m_Point = value
            End Set
        End Property

        ''' <summary>The ducts leaving the air handler's supply side.</summary>
        Public ReadOnly Property SupplyDucts As List(Of AirDuct)
            Get
                Return m_SupplyDucts
            End Get
        End Property

        ''' <summary>The ducts coming to the air handler's return side.</summary>
        Public ReadOnly Property ReturnDucts As List(Of AirDuct)
            Get
                Return m_ReturnDucts
            End Get
        End Property

        ''' <summary>The supply connector (middle of the right side, air out) and the return connector (middle of the left side, air in).</summary>
        Public Overrides ReadOnly Property Connectors As ConnectorCollection
            Get
                Dim sp As New PointG(m_Point.X + m_Width / 2, m_Point.Y), rp As New PointG(m_Point.X - m_Width / 2, m_Point.Y)
                Return New ConnectorCollection From {
                    New Connector(Me, sp, New Vector(sp, New PointG(sp.X + 1, sp.Y)), ConnectorSystemDomain.Ducting, ConnectorSystemSubType.DuctSupply, ConnectorFlowDirection.FlowOutOfNode),
                    New Connector(Me, rp, New Vector(rp, New PointG(rp.X - 1, rp.Y)), ConnectorSystemDomain.Ducting, ConnectorSystemSubType.DuctReturn, ConnectorFlowDirection.FlowIntoNode)}
            End Get
        End Property

        ''' <summary>Draws the air handler's footprint: a rectangle about its point.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Point Is Nothing Then Return
            Dim w = CSng(m_Width / 2), d = CSng(m_Depth / 2), x = CSng(m_Point.X), y = CSng(m_Point.Y)
            renderList.Add(New CADPolygon({New PointF(x - w, y - d), New PointF(x + w, y - d), New PointF(x + w, y + d), New PointF(x - w, y + d)}))
        End Sub

        ''' <summary>True when the point (world coordinates) is on the air handler's footprint.</summary>
        Public Function ContainsPoint(ByVal p As PointG) As Boolean
            Return Math.Abs(p.X - m_Point.X) <= m_Width / 2 AndAlso Math.Abs(p.Y - m_Point.Y) <= m_Depth / 2
        End Function

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return {m_Point}
        End Function

    End Class

End Namespace

Namespace Belderio.CAD.Document

    ''' <summary>A supply or return grill of a forced-air system: where it is and how it is turned.</summary>
    <Serializable()>
    Public MustInherit Class AirGrill
        Inherits DrawingEntities.CADEntity

        Private m_Point As PointG = New PointG(0, 0)
        Private m_RotationDeg As Double
        Private m_Width As Double = 10
        Private m_Length As Double = 4

        ''' <summary>Where the grill's centre is, in world coordinates.</summary>
        Public Property Point As PointG
            Get
                Return m_Point
            End Get
            Set(value As PointG)
                m_Point = value
            End Set
        End Property

        ''' <summary>How the grill is turned, in degrees counter-clockwise.</summary>
        Public Property RotationDeg As Double
            Get
                Return m_RotationDeg
            End Get
            Set(value As Double)
                m_RotationDeg = ((value Mod 360) + 360) Mod 360
            End Set
        End Property

        ''' <summary>The grill's face length, in world units.</summary>
        Public Property RawLength As Double
            Get
                Return m_Length
            End Get
            Set(value As Double)
                m_Length = value
            End Set
        End Property

        ''' <summary>The grill's face width, in world units.</summary>
        Public Property RawWidth As Double
            Get
                Return m_Width
            End Get
            Set(value As Double)
                m_Width = value
            End Set
        End Property

        ''' <summary>The grill's face area: width times length.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return (m_Width * m_Length) * UnitArea.Inches2
            End Get
        End Property

        ''' <summary>The grill's one connector, at its centre: air comes in to a supply grill, leaves a return grill.</summary>
        Public Overrides ReadOnly Property Connectors As ConnectorCollection
            Get
                Dim a = m_RotationDeg * Math.PI / 180
                Dim isSupply = TypeOf Me Is SupplyAirGrill
                Return New ConnectorCollection From {
                    New Connector(Me, m_Point, New Vector(m_Point, New PointG(m_Point.X + Math.Cos(a), m_Point.Y + Math.Sin(a))), ConnectorSystemDomain.Ducting,
                                  If(isSupply, ConnectorSystemSubType.DuctSupply, ConnectorSystemSubType.DuctReturn),
                                  If(isSupply, ConnectorFlowDirection.FlowIntoNode, ConnectorFlowDirection.FlowOutOfNode))}
            End Get
        End Property

        ''' <summary>Draws the grill: a rectangle of its width along its rotation and its length across.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As DrawingEntities.EntityRenderingContext = DrawingEntities.EntityRenderingContext.Normal)
            If m_Point Is Nothing Then Return
            Dim a = m_RotationDeg * Math.PI / 180, w = m_Width / 2, l = m_Length / 2
            Dim corner = Function(u As Double, v As Double) New PointF(CSng(m_Point.X + u * Math.Cos(a) - v * Math.Sin(a)), CSng(m_Point.Y + u * Math.Sin(a) + v * Math.Cos(a)))
            renderList.Add(New CADPolygon({corner(-w, -l), corner(w, -l), corner(w, l), corner(-w, l)}))
        End Sub

        ''' <summary>The room of the floorplan the grill is in, or Nothing.</summary>
        Public ReadOnly Property Room As DrawingEntities.Room
            Get
                If ParentDrawing Is Nothing Then Return Nothing
                Return ParentDrawing.Rooms.FindRoomAtPoint(m_Point)
            End Get
        End Property

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return {m_Point}
        End Function

    End Class

    ''' <summary>A return air grill.</summary>
    <Serializable()>
    Public Class ReturnAirGrill
        Inherits AirGrill
    End Class

    ''' <summary>A supply air grill: the air flows it delivers and the return grill its air goes back through.</summary>
    <Serializable()>
    Public Class SupplyAirGrill
        Inherits AirGrill

        Private m_AutoReturn As Boolean = True
        Private m_ReturnAirGrill As ReturnAirGrill

        ''' <summary>The flow the grill is sized for: the larger of the heating and cooling flows.</summary>
        Public ReadOnly Property DesignCFM As Measure(Of UnitVolumetricFlowRate)
            Get
                Return Math.Max(m_HeatingCFMValue, m_CoolingCFMValue) * UnitVolumetricFlowRate.CFM
            End Get
        End Property

        ''' <summary>Whether the return grill is the one nearest, chosen by the program.</summary>
        Public Property AutoReturn As Boolean
            Get
                Return m_AutoReturn
            End Get
            Set(value As Boolean)
                m_AutoReturn = value
            End Set
        End Property

        ''' <summary>The return grill the user chose (used when AutoReturn is off).</summary>
        Public Property ReturnAirGrill As ReturnAirGrill
            Get
                Return m_ReturnAirGrill
            End Get
            Set(value As ReturnAirGrill)
                m_ReturnAirGrill = value
            End Set
        End Property

        ''' <summary>The return grill chosen by the program: the nearest one on the same floorplan.</summary>
        Public Property AutoReturnGrill As ReturnAirGrill

    End Class

End Namespace
