Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>An entity drawn along a path: a pipe or a duct. Its ends meet at network nodes.</summary>
    <Serializable()>
    Public MustInherit Class PathEntityBase
        Inherits CADEntity

        Protected m_Path As PathBase

        ''' <summary>Makes the entity along the given path (world coordinates).</summary>
        Protected Sub New(ByVal path As PathBase)
            m_Path = path
        End Sub

        ''' <summary>The path, in world coordinates.</summary>
        Public Property Path As PathBase
            Get
                Return m_Path
            End Get
            Set(value As PathBase)
                m_Path = value
            End Set
        End Property

        ''' <summary>The drawn length of the path.</summary>
        Public ReadOnly Property DrawingLength As Measure(Of UnitLength)
            Get
                If Floorplan IsNot Nothing Then Return Floorplan.ConvertFromWorld(m_Path.ApproximateLength)
                Return m_Path.ApproximateLength * UnitLength.Inches
            End Get
        End Property

        ''' <summary>The node at the start of the path, or Nothing when none is drawn there.</summary>
        Public ReadOnly Property StartNode As PathNetworkNode
            Get
                Return NodeAt(m_Path.StartPoint)
            End Get
        End Property

        ''' <summary>The node at the end of the path, or Nothing when none is drawn there.</summary>
        Public ReadOnly Property EndNode As PathNetworkNode
            Get
                Return NodeAt(m_Path.EndPoint)
            End Get
        End Property

        Private Function NodeAt(ByVal p As PointG) As PathNetworkNode
            If ParentDrawing Is Nothing OrElse p Is Nothing Then Return Nothing
            Return ParentDrawing.Entities.OfType(Of PathNetworkNode)().FirstOrDefault(Function(n) n.Point.DistancePointToPoint(p) <= PointG.Tolerance)
        End Function

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return m_Path.ControlPoints
        End Function

        ''' <summary>Draws the path as a line through its points.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            Dim line = m_Path?.Tesselate()
            If line IsNot Nothing AndAlso line.Points.Count > 1 Then renderList.Add(New CADPolyline(ToPointsF(line.Points)))
        End Sub

        ''' <summary>A copy with its own path, on no drawing.</summary>
        Public Overrides Function Clone() As CADEntity
            Dim c = DirectCast(MyBase.Clone(), PathEntityBase)
            c.m_Path = m_Path.Clone()
            Return c
        End Function

    End Class

    ''' <summary>A pipe run of a supply and return or plumbing system.</summary>
    <Serializable()>
    Public Class Pipe
        Inherits PathEntityBase

        Private m_Domain As ConnectorSystemDomain = ConnectorSystemDomain.SupplyReturn
        Private m_AdditionalLength As Double
        Private m_TubeTypeID As String = ""
        Private m_TubeFamilyID As String = ""
        Private m_AutoSize As Boolean = True
        Private m_SuppliedByOthers As Boolean

        ''' <summary>True for flexible pipe (no fittings at bends).</summary>
        Public Property IsFlexPipe As Boolean

        ''' <summary>Whether the pipe's height follows its ends automatically.</summary>
        Public Property AutoHeight As Boolean = True
        Private m_FlowRate As Double

        ''' <summary>The tube the pipe is made of (its ID).</summary>
        Public Property TubeTypeID As String
            Get
                Return m_TubeTypeID
            End Get
            Set(value As String)
                m_TubeTypeID = value
            End Set
        End Property

        ''' <summary>The tube family the pipe's size is chosen from (its ID).</summary>
        Public Property TubeFamilyID As String
            Get
                Return m_TubeFamilyID
            End Get
            Set(value As String)
                m_TubeFamilyID = value
            End Set
        End Property

        ''' <summary>Whether the program sizes the pipe from its flow.</summary>
        Public Property AutoSize As Boolean
            Get
                Return m_AutoSize
            End Get
            Set(value As Boolean)
                m_AutoSize = value
            End Set
        End Property

        ''' <summary>True when the pipe is supplied by others (left out of the materials).</summary>
        Public Property SuppliedByOthers As Boolean
            Get
                Return m_SuppliedByOthers
            End Get
            Set(value As Boolean)
                m_SuppliedByOthers = value
            End Set
        End Property

        ''' <summary>The flow through the pipe.</summary>
        Public Property FlowRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_FlowRate * UnitVolumetricFlowRate.USGPM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_FlowRate = value.ConvertTo(UnitVolumetricFlowRate.USGPM)
            End Set
        End Property

        ''' <summary>Makes a pipe along the given path (world coordinates).</summary>
        Public Sub New(ByVal path As PathBase)
            MyBase.New(path)
        End Sub

        ''' <summary>The system the pipe belongs to.</summary>
        Public Property Domain As ConnectorSystemDomain
            Get
                Return m_Domain
            End Get
            Set(value As ConnectorSystemDomain)
                m_Domain = value
            End Set
        End Property

        ''' <summary>Length added to the drawn path (rises, drops).</summary>
        Public Property AdditionalLength As Measure(Of UnitLength)
            Get
                Return m_AdditionalLength * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_AdditionalLength = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The pipe's length: the drawn path plus the added length.</summary>
        Public ReadOnly Property Length As Measure(Of UnitLength)
            Get
                Return DrawingLength + AdditionalLength
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A node of a pipe or duct network: a point where paths meet (a tee, an elbow, an end). The
    ''' paths meeting there are those of its drawing with an end on it.
    ''' </summary>
    <Serializable()>
    Public MustInherit Class PathNetworkNode
        Inherits CADEntity

        Private m_Point As PointG
        Private m_Text As String = ""
        Private m_ErrorFlag As Boolean
        Private m_CustomFittingDescription As String = ""
        Private m_IsUserAdded As Boolean

        ''' <summary>Makes a node at the given point (world coordinates).</summary>
        Protected Sub New(ByVal point As PointG)
            m_Point = point
        End Sub

        ''' <summary>Where the node is, in world coordinates.</summary>
        Public Property Point As PointG
            Get
                Return m_Point
            End Get
            Set(value As PointG)
                m_Point = value
            End Set
        End Property

        ''' <summary>The radius of the node's circle, in world units.</summary>
        Public Const SymbolRadius As Double = 4

        ''' <summary>Draws the node as a small circle at its point.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Point IsNot Nothing Then renderList.Add(New CADCircle(New PointF(CSng(m_Point.X), CSng(m_Point.Y)), SymbolRadius))
        End Sub

        ''' <summary>The paths of the kind this node joins that have an end on it.</summary>
        Public ReadOnly Property AllPaths As List(Of PathEntityBase)
            Get
                If ParentDrawing Is Nothing Then Return New List(Of PathEntityBase)
                Return ParentDrawing.Entities.OfType(Of PathEntityBase)().Where(Function(e) JoinsKind(e) AndAlso
                    (e.Path.StartPoint.DistancePointToPoint(m_Point) <= PointG.Tolerance OrElse e.Path.EndPoint.DistancePointToPoint(m_Point) <= PointG.Tolerance)).ToList()
            End Get
        End Property

        ''' <summary>How many paths meet at the node.</summary>
        Public ReadOnly Property Degree As Integer
            Get
                Return AllPaths.Count
            End Get
        End Property

        ''' <summary>The direction a path leaves the node in: from the node along the path's first segment.</summary>
        Public Function VectorForPath(ByVal path As PathEntityBase) As Vector
            Dim pts = path.Path.ControlPoints
            If pts.Count < 2 Then Return Nothing
            If pts(0).DistancePointToPoint(m_Point) <= PointG.Tolerance Then Return New Vector(pts(0).Clone(), pts(1).Clone())
            Return New Vector(pts(pts.Count - 1).Clone(), pts(pts.Count - 2).Clone())
        End Function

        ''' <summary>The note shown at the node.</summary>
        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
            End Set
        End Property

        ''' <summary>True when the node was found to be in error (no fitting fits it).</summary>
        Public Property ErrorFlag As Boolean
            Get
                Return m_ErrorFlag
            End Get
            Set(value As Boolean)
                m_ErrorFlag = value
            End Set
        End Property

        ''' <summary>The fitting the user named for the node, when no listed one is used.</summary>
        Public Property CustomFittingDescription As String
            Get
                Return m_CustomFittingDescription
            End Get
            Set(value As String)
                m_CustomFittingDescription = value
            End Set
        End Property

        ''' <summary>True when the user placed the node rather than the program.</summary>
        Public Property IsUserAdded As Boolean
            Get
                Return m_IsUserAdded
            End Get
            Set(value As Boolean)
                m_IsUserAdded = value
            End Set
        End Property

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return {m_Point}
        End Function

        ''' <summary>True when the path is of the kind this node joins.</summary>
        Protected MustOverride Function JoinsKind(ByVal path As PathEntityBase) As Boolean

    End Class

    ''' <summary>A heat source (boiler, heat pump ...) drawn as a point.</summary>
    <Serializable()>
    Public Class WaterSource
        Inherits CADEntity

        Private m_Point As PointG
        Private m_Domain As ConnectorSystemDomain = ConnectorSystemDomain.SupplyReturn

        ''' <summary>The system the source feeds.</summary>
        Public Property Domain As ConnectorSystemDomain
            Get
                Return m_Domain
            End Get
            Set(value As ConnectorSystemDomain)
                m_Domain = value
            End Set
        End Property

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

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return {m_Point}
        End Function

        ''' <summary>A copy with a point of its own (the editor moves its copy's point).</summary>
        Public Overrides Function Clone() As CADEntity
            Dim c = DirectCast(MyBase.Clone(), WaterSource)
            If m_Point IsNot Nothing Then c.m_Point = m_Point.Clone()
            Return c
        End Function

        ''' <summary>The side of the source's square symbol, in world units.</summary>
        Public Const SymbolSize As Double = 18

        ''' <summary>Draws the source's symbol at its point: a square with a cross.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Point Is Nothing Then Return
            Dim h = CSng(SymbolSize / 2), x = CSng(m_Point.X), y = CSng(m_Point.Y)
            renderList.Add(New CADPolygon({New PointF(x - h, y - h), New PointF(x + h, y - h), New PointF(x + h, y + h), New PointF(x - h, y + h)}))
            renderList.Add(New CADLine(x - h, y - h, x + h, y + h))
            renderList.Add(New CADLine(x - h, y + h, x + h, y - h))
        End Sub

    End Class

    ''' <summary>An outdoor area kept free of snow by radiant tubing, drawn as a polygon.</summary>
    <Serializable()>
    Public Class SnowMeltArea
        Inherits FloorplanEntity
        Implements IRadiantArea, ICircuitLayoutArea

        Private m_Polygon As Polygon
        Private m_LayoutSettings As New CircuitLayoutSettings
        Private m_IsHeated As Boolean = True
        Private m_QuickDesignManifold As Manifold
        Private m_FloorRadiantPanel As RoomFloorRadiantPanel
        Private m_UserUnitLoad As Measure(Of UnitPowerFlux)

        ''' <summary>Whether the user's unit load is used instead of the worked-out one.</summary>
        Public Property IsUserUnitLoad As Boolean

        ''' <summary>
        ''' The snow melting load per area the user set; while none is set, the project's snow melt
        ''' unit load (its manual snow melt load), or Nothing off a project.
        ''' </summary>
        Public Property UserUnitLoad As Measure(Of UnitPowerFlux)
            Get
                If m_UserUnitLoad Is Nothing AndAlso Document IsNot Nothing Then Return Document.RadiantDesignDefaults.SnowMeltManualHeatloss
                Return m_UserUnitLoad
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                m_UserUnitLoad = value
            End Set
        End Property

        ''' <summary>The snow melting load per area worked out by the snow melt method.</summary>
        Public Property CalculatedUnitLoad As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>
        ''' The snow melting load per area: the user's when chosen and set, else the worked-out one.
        ''' The calculations set the worked-out one through it; the user's is left as it is.
        ''' </summary>
        Public Property UnitLoad As Measure(Of UnitPowerFlux)
            Get
                If IsUserUnitLoad AndAlso UserUnitLoad IsNot Nothing Then Return UserUnitLoad
                Return CalculatedUnitLoad
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                CalculatedUnitLoad = value
            End Set
        End Property

        ''' <summary>The snow melting load: unit load x area.</summary>
        Public ReadOnly Property SnowMeltLoad As Measure(Of UnitPower)
            Get
                Return UnitLoad * Area
            End Get
        End Property

        ''' <summary>The heat lost downward from the slab.</summary>
        Public Property Backloss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The back loss as a percentage of the snow melting load, when set by hand.</summary>
        Public Property ManualBacklossPercent As Double

        ''' <summary>The load the tubing must supply: snow melting load + back loss.</summary>
        Public ReadOnly Property TotalLoad As Measure(Of UnitPower)
            Get
                Return SnowMeltLoad + Backloss
            End Get
        End Property

        ''' <summary>The heated area of the slab (its panel's heated area).</summary>
        Public ReadOnly Property HeatedArea As Measure(Of UnitArea)
            Get
                Return RadiantPanel.HeatedArea
            End Get
        End Property

        ''' <summary>True when the area is heated: snow melt areas are heated by tubing only.</summary>
        Public ReadOnly Property IsRadiantHeating As Boolean Implements IRadiantArea.IsRadiantHeating
            Get
                Return m_IsHeated
            End Get
        End Property

        ''' <summary>The area's radiant (snow melt) panel and its design values.</summary>
        Public ReadOnly Property RadiantPanel As RoomFloorRadiantPanel Implements IRadiantArea.RadiantPanel
            Get
                If m_FloorRadiantPanel Is Nothing Then m_FloorRadiantPanel = New RoomFloorRadiantPanel(Me)
                Return m_FloorRadiantPanel
            End Get
        End Property

        ''' <summary>The area's radiant panel (same as RadiantPanel).</summary>
        Public ReadOnly Property FloorRadiantPanel As RoomFloorRadiantPanel
            Get
                Return RadiantPanel
            End Get
        End Property

        ''' <summary>The area's radiant panel (same as RadiantPanel).</summary>
        Public ReadOnly Property FloorHeatingPanel As RoomFloorRadiantPanel
            Get
                Return RadiantPanel
            End Get
        End Property

        ''' <summary>The area's main heating panel (same as RadiantPanel).</summary>
        Public ReadOnly Property MainHeatingPanel As RoomFloorRadiantPanel
            Get
                Return RadiantPanel
            End Get
        End Property

        ''' <summary>The area's radiant panel (same as RadiantPanel).</summary>
        Public ReadOnly Property SnowMeltPanel As RoomFloorRadiantPanel
            Get
                Return RadiantPanel
            End Get
        End Property

        ''' <summary>The manifold the quick design gives the area's circuits, or Nothing.</summary>
        Public Property QuickDesignManifold As Manifold Implements IRadiantArea.QuickDesignManifold
            Get
                Return m_QuickDesignManifold
            End Get
            Set(value As Manifold)
                m_QuickDesignManifold = value
            End Set
        End Property

        ''' <summary>Makes a snow melt area with an empty outline.</summary>
        Public Sub New()
            m_Polygon = New Polygon()
        End Sub

        ''' <summary>Makes a snow melt area with the given outline, named as the snow melt spreadsheet names a new area.</summary>
        Public Sub New(ByVal polygon As Polygon)
            m_Polygon = polygon
            m_Name = "New Snow Melt"
        End Sub

        ''' <summary>The area's outline, in world coordinates.</summary>
        Public Property Polygon As Polygon Implements ICircuitLayoutArea.Polygon
            Get
                Return m_Polygon
            End Get
            Set(value As Polygon)
                m_Polygon = value
            End Set
        End Property

        ''' <summary>The area inside the outline.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea) Implements IRadiantArea.Area
            Get
                If Floorplan IsNot Nothing Then Return Floorplan.ConvertAreaFromWorld(m_Polygon.Area)
                Return m_Polygon.Area * UnitArea.Inches2
            End Get
        End Property

        ''' <summary>Whether the area is heated (snow melting on).</summary>
        Public Property IsHeated As Boolean Implements IRadiantArea.IsHeated
            Get
                Return m_IsHeated
            End Get
            Set(value As Boolean)
                m_IsHeated = value
            End Set
        End Property

        ''' <summary>How circuits are laid out in the area.</summary>
        Public ReadOnly Property LayoutSettings As CircuitLayoutSettings Implements ICircuitLayoutArea.LayoutSettings
            Get
                Return m_LayoutSettings
            End Get
        End Property

        ''' <summary>Where the area's circuits enter it, or Nothing.</summary>
        Public Property CircuitEntry As CircuitEntry Implements ICircuitLayoutArea.CircuitEntry
            Get
                Return Global.Belderio.CAD.Document.CircuitEntry.FindEntryOf(Me)
            End Get
            Set(value As CircuitEntry)
                Global.Belderio.CAD.Document.CircuitEntry.SetEntryOf(Me, value)
            End Set
        End Property

        ''' <summary>The area's name, as shown in lists of radiant areas.</summary>
        Public ReadOnly Property AreaName As String Implements IRadiantArea.AreaName
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>True when the area is heated: snow melt areas are heated by tubing only.</summary>
        Public ReadOnly Property IsRadiantConditioned As Boolean Implements IRadiantArea.IsRadiantConditioned
            Get
                Return m_IsHeated
            End Get
        End Property

        ''' <summary>Always False: snow melt areas are not cooled.</summary>
        Public ReadOnly Property IsCooled As Boolean Implements IRadiantArea.IsCooled
            Get
                Return False
            End Get
        End Property

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return m_Polygon.Points
        End Function

        ''' <summary>Draws the area's outline (so a click inside it picks the area, as a room's does).</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Polygon Is Nothing OrElse m_Polygon.Points.Count < 2 Then Return
            renderList.Add(New CADPolygon(ToPointsF(m_Polygon.Points)))
        End Sub

#Region "Interfaces"
        Private ReadOnly Property RadiantID As Guid Implements IRadiantArea.ID
            Get
                Return ID
            End Get
        End Property

        Private Property RadiantName As String Implements IRadiantArea.Name
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property

        Private ReadOnly Property LayoutParentDrawing As CADDrawing Implements ICircuitLayoutArea.ParentDrawing
            Get
                Return ParentDrawing
            End Get
        End Property

        Private ReadOnly Property LayoutDocument As CADDocument Implements ICircuitLayoutArea.Document
            Get
                Return Document
            End Get
        End Property

        Private ReadOnly Property LayoutDrawing As CADDrawing Implements ICircuitLayoutArea.Drawing
            Get
                Return ParentDrawing
            End Get
        End Property

        Private ReadOnly Property LayoutIsInDocument As Boolean Implements ICircuitLayoutArea.IsInDocument
            Get
                Return Document IsNot Nothing
            End Get
        End Property

        Private Sub LayoutOpenForWrite() Implements ICircuitLayoutArea.OpenForWrite
            OpenForWrite()
        End Sub
#End Region

    End Class

    ''' <summary>The direction and spacing of floor joists.</summary>
    <Serializable()>
    Public Class JoistSettings

        Private m_DirectionVector As Vector
        Private m_SpacingWorld As Double

        ''' <summary>Makes the settings: joists run along the direction, one spacing (world units) apart.</summary>
        Public Sub New(ByVal directionVector As Vector, ByVal spacingWorld As Double)
            m_DirectionVector = directionVector
            m_SpacingWorld = spacingWorld
        End Sub

        ''' <summary>A line along the joists.</summary>
        Public Property DirectionVector As Vector
            Get
                Return m_DirectionVector
            End Get
            Set(value As Vector)
                m_DirectionVector = value
            End Set
        End Property

        ''' <summary>The distance between joists, in world units.</summary>
        Public Property SpacingWorld As Double
            Get
                Return m_SpacingWorld
            End Get
            Set(value As Double)
                m_SpacingWorld = value
            End Set
        End Property

    End Class

    ''' <summary>An area of floor joists: the joists run in one direction at a fixed spacing across its outline.</summary>
    <Serializable()>
    Public Class JoistArea
        Inherits CADEntity

        Private m_Polygon As Polygon
        Private m_JoistSettings As JoistSettings

        ''' <summary>Makes a joist area with the given outline, joist direction and spacing (world units).</summary>
        Public Sub New(ByVal polygon As Polygon, ByVal direction As Vector, ByVal spacingWorld As Double)
            m_Polygon = polygon
            m_JoistSettings = New JoistSettings(direction, spacingWorld)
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

        ''' <summary>The joists' direction and spacing.</summary>
        Public ReadOnly Property JoistSettings As JoistSettings
            Get
                Return m_JoistSettings
            End Get
        End Property

        ''' <summary>The joist spacing, in world units.</summary>
        Public ReadOnly Property SpacingWorld As Double
            Get
                Return m_JoistSettings.SpacingWorld
            End Get
        End Property

        ''' <summary>The joists: lines along the direction, one spacing apart, cut to the parts inside the outline.</summary>
        Public ReadOnly Property JoistCavityVectors As VectorCollection
            Get
                Return JoistsInside(m_Polygon)
            End Get
        End Property

        ''' <summary>The joist lines cut to the outline shrunk by the offset (world units): where circuits may snap.</summary>
        Public Function SnapVectors(ByVal offset As Double) As VectorCollection
            If offset <= 0 Then Return JoistsInside(m_Polygon)
            Return JoistsInside(m_Polygon.ShrinkPolygon(offset))
        End Function

        ' Lines parallel to the direction, one spacing apart across the outline's extent, each cut to
        ' the parts that lie inside the given polygon.
        Private Function JoistsInside(ByVal clip As Polygon) As VectorCollection
            Dim result As New VectorCollection
            Dim dir = m_JoistSettings.DirectionVector
            Dim spacing = m_JoistSettings.SpacingWorld
            If clip Is Nothing OrElse dir Is Nothing OrElse dir.Length = 0 OrElse spacing <= 0 Then Return result
            Dim pts = m_Polygon.Points
            If pts.Count < 3 Then Return result
            Dim ux = dir.DeltaX / dir.Length, uy = dir.DeltaY / dir.Length
            Dim nx = -uy, ny = ux
            Dim minN = pts.Min(Function(p) p.X * nx + p.Y * ny), maxN = pts.Max(Function(p) p.X * nx + p.Y * ny)
            Dim minU = pts.Min(Function(p) p.X * ux + p.Y * uy) - 1, maxU = pts.Max(Function(p) p.X * ux + p.Y * uy) + 1
            Dim d = minN + spacing
            While d < maxN
                Dim line As New Polyline({New PointG(minU * ux + d * nx, minU * uy + d * ny), New PointG(maxU * ux + d * nx, maxU * uy + d * ny)})
                For Each piece In line.Clip(clip)
                    For Each v In piece.Vectors
                        If clip.IsPointInside(New PointG((v.X1 + v.X2) / 2, (v.Y1 + v.Y2) / 2)) Then result.Add(v)
                    Next
                Next
                d += spacing
            End While
            Return result
        End Function

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return m_Polygon.Points
        End Function

    End Class

    ''' <summary>The joist areas of a floorplan.</summary>
    Public Class JoistAreaCollection
        Inherits ObjectModel.Collection(Of JoistArea)

        ''' <summary>Makes a list of the given areas.</summary>
        Public Sub New(ByVal areas As IEnumerable(Of JoistArea))
            For Each a In areas
                Add(a)
            Next
        End Sub

        ''' <summary>The first area whose outline holds the point, or Nothing.</summary>
        Public Function FindJoistAreaAtPoint(ByVal p As PointG) As JoistArea
            Return Me.FirstOrDefault(Function(a) a.Polygon.IsPointInside(p))
        End Function

        ''' <summary>The areas that overlap the polygon (a corner of one inside the other).</summary>
        Public Function FindJoistAreasInPolygon(ByVal polygon As Polygon) As JoistAreaCollection
            Return New JoistAreaCollection(Me.Where(Function(a) polygon.AnyPointsInside(a.Polygon.Points) OrElse a.Polygon.AnyPointsInside(polygon.Points)))
        End Function

        ''' <summary>The joists of every area.</summary>
        Public ReadOnly Property AllJoistVectors As VectorCollection
            Get
                Dim result As New VectorCollection
                For Each a In Me
                    For Each v In a.JoistCavityVectors
                        result.Add(v)
                    Next
                Next
                Return result
            End Get
        End Property

    End Class

    ''' <summary>An obstacle in a room that circuits keep out of (an island, a tub ...), drawn as a polygon.</summary>
    <Serializable()>
    Public Class RoomObject
        Inherits CADEntity

        Private m_Polygon As Polygon

        ''' <summary>Makes an obstacle with the given outline.</summary>
        Public Sub New(ByVal polygon As Polygon)
            m_Polygon = polygon
        End Sub

        ''' <summary>The obstacle's outline, in world coordinates.</summary>
        Public Property Polygon As Polygon
            Get
                Return m_Polygon
            End Get
            Set(value As Polygon)
                m_Polygon = value
            End Set
        End Property

        ''' <summary>The outline's points (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return m_Polygon.Points
        End Function

    End Class

    ''' <summary>A list of room obstacles.</summary>
    Public Class RoomObjectCollection
        Inherits ObjectModel.Collection(Of RoomObject)

        ''' <summary>Makes a list of the given obstacles.</summary>
        Public Sub New(ByVal items As IEnumerable(Of RoomObject))
            For Each o In items
                Add(o)
            Next
        End Sub

    End Class

    ''' <summary>A note with a leader line pointing at something on the drawing.</summary>
    <Serializable()>
    Public Class LeaderEntity
        Inherits CADEntity

        Private m_Text As String = ""
        Private m_Points As New PointCollection
        Private m_Location As PointG
        Private m_Visible As Boolean = True
        Private m_CustomLocation As Boolean
        Private m_Width As Double = 48
        Private m_Height As Double = 12
        Private m_ShowLeaderLines As Boolean
        Private m_Table As Table

        ''' <summary>A table drawn with the note instead of its text, or Nothing.</summary>
        Public Property Table As Table
            Get
                Return m_Table
            End Get
            Set(value As Table)
                m_Table = value
            End Set
        End Property

        ''' <summary>Where the note is drawn, in world coordinates.</summary>
        Public Property Location As PointG
            Get
                Return m_Location
            End Get
            Set(value As PointG)
                m_Location = value
            End Set
        End Property

        ''' <summary>True when the user placed the note rather than the entity.</summary>
        Public Property CustomLocation As Boolean
            Get
                Return m_CustomLocation
            End Get
            Set(value As Boolean)
                m_CustomLocation = value
            End Set
        End Property

        ''' <summary>The width of the note's box, in world units.</summary>
        Public Property Width As Double
            Get
                Return m_Width
            End Get
            Set(value As Double)
                m_Width = value
            End Set
        End Property

        ''' <summary>The height of the note's box, in world units.</summary>
        Public Property Height As Double
            Get
                Return m_Height
            End Get
            Set(value As Double)
                m_Height = value
            End Set
        End Property

        ''' <summary>The note's box: Width by Height centred on its location (the origin when it has none).</summary>
        Public ReadOnly Property BoundingRectangle As RectangleF
            Get
                Dim x = If(m_Location Is Nothing, 0, m_Location.X), y = If(m_Location Is Nothing, 0, m_Location.Y)
                Return New RectangleF(CSng(x - m_Width / 2), CSng(y - m_Height / 2), CSng(m_Width), CSng(m_Height))
            End Get
        End Property

        ''' <summary>Whether a line is drawn from a moved label back to its entity.</summary>
        Public Property ShowLeaderLines As Boolean
            Get
                Return m_ShowLeaderLines
            End Get
            Set(value As Boolean)
                m_ShowLeaderLines = value
            End Set
        End Property

        ''' <summary>Whether the note is drawn.</summary>
        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
            End Set
        End Property

        ''' <summary>The note's text.</summary>
        Public Overridable Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
            End Set
        End Property

        ''' <summary>The points that place the note: its leader line and its location.</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Dim result As New List(Of PointG)(m_Points)
            If m_Location IsNot Nothing Then result.Add(m_Location)
            Return result
        End Function

        ''' <summary>The leader line's points, from the arrow to the text.</summary>
        Public ReadOnly Property Points As PointCollection
            Get
                Return m_Points
            End Get
        End Property

    End Class

End Namespace
