Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' The outline of a room: its interior polygon and the gross polygon that reaches the middle of
    ''' the walls around it.
    ''' </summary>
    <Serializable()>
    Public Class RoomBoundary

#Region "Fields"
        Private m_Polygon As Polygon
        Private m_WallThickness As Double
#End Region

        ''' <summary>Makes a boundary from the edges of an interior outline, in order (walls of no thickness).</summary>
        Public Sub New(ByVal edges As VectorCollection)
            m_Polygon = New Polygon(edges.Select(Function(v) v.Point1.Clone()))
        End Sub

        ''' <summary>Makes a boundary from an interior outline and the thickness of its walls (world units).</summary>
        Public Sub New(ByVal polygon As Polygon, ByVal wallThickness As Double)
            m_Polygon = polygon
            m_WallThickness = wallThickness
        End Sub

#Region "Properties"
        ''' <summary>The interior outline of the room, in world coordinates.</summary>
        Public Property Polygon As Polygon
            Get
                Return m_Polygon
            End Get
            Set(value As Polygon)
                m_Polygon = value
            End Set
        End Property

        ''' <summary>The thickness of the walls around the room, in world units.</summary>
        Public Property WallThickness As Double
            Get
                Return m_WallThickness
            End Get
            Set(value As Double)
                m_WallThickness = value
            End Set
        End Property

        ''' <summary>The outline grown by half the wall thickness: to the middle of the walls.</summary>
        Public ReadOnly Property GrossAreaPolygon As Polygon
            Get
                If m_Polygon Is Nothing Then Return Nothing
                If m_WallThickness <= 0 Then Return m_Polygon.Clone()
                Return m_Polygon.InflatePolygon(m_WallThickness / 2)
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' A room of a floorplan: its outline, and the values worked out from it (area, perimeter,
    ''' volume) in real units through the floorplan's scale.
    ''' </summary>
    <Serializable()>
    Public Class Room
        Inherits FloorplanEntity
        Implements IRadiantArea, ICircuitLayoutArea

#Region "Fields"
        Private m_RoomBoundary As RoomBoundary
        Private m_Zone As Zone
        Private m_CeilingHeight As Double = 96
        Private m_IsHeated As Boolean = True
        Private m_IsCooled As Boolean
        Private m_LayoutSettings As New CircuitLayoutSettings
        Private m_HeatingTypeID As String = Global.Belderio.HeatLoss.HeatingType.Radiant.ID
        Private m_Skylights As New List(Of Skylight)
        Private m_AdditionalHeatlossSurfaces As New HeatlossSurfaces.AdditionalHeatlossSurfaces
        Private m_QuickDesignManifold As Manifold
        Private m_FloorRadiantPanel As RoomFloorRadiantPanel
        Private m_HeatingDesignTemperature As Measure(Of UnitTemperature)
        Private m_CoolingDesignTemperature As Measure(Of UnitTemperature)
        Private m_IsOccupiedAtPeakCooling As Boolean = True
        Private m_SecondaryHeatingTypeID As String
#End Region

        ''' <summary>Makes a room with no outline.</summary>
        Public Sub New()
            m_RoomBoundary = New RoomBoundary(New Polygon(), 0)
        End Sub

        ''' <summary>Makes a named room with the given interior outline (world coordinates).</summary>
        Public Sub New(ByVal name As String, ByVal outline As Polygon)
            m_Name = name
            m_RoomBoundary = New RoomBoundary(outline, 0)
        End Sub

#Region "Geometry"
        ''' <summary>The room's outline.</summary>
        Public Property RoomBoundary As RoomBoundary
            Get
                Return m_RoomBoundary
            End Get
            Set(value As RoomBoundary)
                m_RoomBoundary = value
            End Set
        End Property

        ''' <summary>The room's interior outline, in world coordinates.</summary>
        Public Property Polygon As Polygon Implements ICircuitLayoutArea.Polygon
            Get
                Return m_RoomBoundary.Polygon
            End Get
            Set(value As Polygon)
                m_RoomBoundary.Polygon = value
            End Set
        End Property

        ''' <summary>The floor area inside the room's outline.</summary>
        Public ReadOnly Property InteriorArea As Measure(Of UnitArea)
            Get
                Return AreaFromWorld(m_RoomBoundary.Polygon.Area)
            End Get
        End Property

        ''' <summary>The floor area inside the room's outline (same as <see cref="InteriorArea"/>).</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea) Implements IRadiantArea.Area
            Get
                Return InteriorArea
            End Get
        End Property

        ''' <summary>The area to the middle of the walls around the room.</summary>
        Public ReadOnly Property GrossArea As Measure(Of UnitArea)
            Get
                Return AreaFromWorld(m_RoomBoundary.GrossAreaPolygon.Area)
            End Get
        End Property

        ''' <summary>The length of the room's interior outline.</summary>
        Public ReadOnly Property Perimeter As Measure(Of UnitLength)
            Get
                Return LengthFromWorld(m_RoomBoundary.Polygon.Permimeter)
            End Get
        End Property

        ''' <summary>The length of the outline through the middle of the walls.</summary>
        Public ReadOnly Property GrossPerimeter As Measure(Of UnitLength)
            Get
                Return LengthFromWorld(m_RoomBoundary.GrossAreaPolygon.Permimeter)
            End Get
        End Property

        ''' <summary>The height from floor to ceiling.</summary>
        Public Property CeilingHeight As Measure(Of UnitLength)
            Get
                Return m_CeilingHeight * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_CeilingHeight = If(value Is Nothing, 96, value.ConvertTo(UnitLength.Inches))
            End Set
        End Property

        ''' <summary>The room's air volume: interior area times ceiling height.</summary>
        Public ReadOnly Property Volume As Measure(Of UnitVolume)
            Get
                Return New Measure(Of UnitVolume)(InteriorArea.RawValue * CeilingHeight.RawValue, UnitVolume.Meters3)
            End Get
        End Property

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return m_RoomBoundary.Polygon.Points
        End Function

        ''' <summary>True when the point (world coordinates) is inside the room's outline.</summary>
        Public Function IsPointInside(ByVal p As PointG) As Boolean
            Return m_RoomBoundary.Polygon.IsPointInside(p)
        End Function
#End Region

#Region "Design"
        ''' <summary>The zone the room belongs to, or Nothing.</summary>
        Public Property Zone As Zone
            Get
                Return m_Zone
            End Get
            Set(value As Zone)
                m_Zone = value
            End Set
        End Property

        ''' <summary>Whether the room is heated.</summary>
        Public Property IsHeated As Boolean Implements IRadiantArea.IsHeated
            Get
                Return m_IsHeated
            End Get
            Set(value As Boolean)
                m_IsHeated = value
            End Set
        End Property

        ''' <summary>Whether the room is cooled.</summary>
        Public Property IsCooled As Boolean Implements IRadiantArea.IsCooled
            Get
                Return m_IsCooled
            End Get
            Set(value As Boolean)
                m_IsCooled = value
            End Set
        End Property

        ''' <summary>The circuit entry (where the circuits of this room enter it), or Nothing.</summary>
        Public Property CircuitEntry As CircuitEntry Implements ICircuitLayoutArea.CircuitEntry
            Get
                Return Global.Belderio.CAD.Document.CircuitEntry.FindEntryOf(Me)
            End Get
            Set(value As CircuitEntry)
                Global.Belderio.CAD.Document.CircuitEntry.SetEntryOf(Me, value)
            End Set
        End Property

        ''' <summary>The circuits on this room's floorplan whose path runs inside the room.</summary>
        Public ReadOnly Property Circuits As CircuitsCollection
            Get
                Dim result As New CircuitsCollection
                If Floorplan Is Nothing Then Return result
                For Each c As Circuit In Floorplan.Circuits
                    If c.Polyline IsNot Nothing AndAlso m_RoomBoundary.Polygon.AnyPointsInside(c.Polyline.Points) Then result.Add(c)
                Next
                Return result
            End Get
        End Property

        ''' <summary>How circuits are laid out in the room.</summary>
        Public ReadOnly Property LayoutSettings As CircuitLayoutSettings Implements ICircuitLayoutArea.LayoutSettings
            Get
                Return m_LayoutSettings
            End Get
        End Property

        ''' <summary>How the room is heated.</summary>
        Public Property HeatingType As Global.Belderio.HeatLoss.HeatingType
            Get
                Return Global.Belderio.HeatLoss.HeatingType.FromID(m_HeatingTypeID)
            End Get
            Set(value As Global.Belderio.HeatLoss.HeatingType)
                m_HeatingTypeID = If(value Is Nothing, Nothing, value.ID)
            End Set
        End Property

        ''' <summary>True when the room is heated by radiant tubing.</summary>
        Public ReadOnly Property IsRadiantHeating As Boolean Implements IRadiantArea.IsRadiantHeating
            Get
                Return m_IsHeated AndAlso m_HeatingTypeID = Global.Belderio.HeatLoss.HeatingType.Radiant.ID
            End Get
        End Property

        ''' <summary>True when the room is cooled by its radiant tubing (the project's radiant system cools).</summary>
        Public ReadOnly Property IsRadiantCooling As Boolean
            Get
                Return m_IsCooled AndAlso m_HeatingTypeID = Global.Belderio.HeatLoss.HeatingType.Radiant.ID AndAlso Document IsNot Nothing AndAlso Document.RadiantDesignDefaults.IsCoolingEnabled
            End Get
        End Property

        ''' <summary>True when the room is heated or cooled by radiant tubing.</summary>
        Public ReadOnly Property IsRadiantConditioned As Boolean Implements IRadiantArea.IsRadiantConditioned
            Get
                Return IsRadiantHeating OrElse IsRadiantCooling
            End Get
        End Property

        ''' <summary>The room's name, as shown in lists of radiant areas.</summary>
        Public ReadOnly Property AreaName As String Implements IRadiantArea.AreaName
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>The surfaces typed in for the room besides those drawn.</summary>
        Public ReadOnly Property AdditionalHeatlossSurfaces As HeatlossSurfaces.AdditionalHeatlossSurfaces
            Get
                Return m_AdditionalHeatlossSurfaces
            End Get
        End Property

        ''' <summary>The manifold the quick design gives the room's circuits, or Nothing.</summary>
        Public Property QuickDesignManifold As Manifold Implements IRadiantArea.QuickDesignManifold
            Get
                Return m_QuickDesignManifold
            End Get
            Set(value As Manifold)
                m_QuickDesignManifold = value
            End Set
        End Property

        ''' <summary>The room's floor radiant panel and its design values.</summary>
        Public ReadOnly Property FloorRadiantPanel As RoomFloorRadiantPanel
            Get
                If m_FloorRadiantPanel Is Nothing Then m_FloorRadiantPanel = New RoomFloorRadiantPanel(Me)
                Return m_FloorRadiantPanel
            End Get
        End Property

        ''' <summary>The room's floor radiant panel (same as FloorRadiantPanel).</summary>
        Public ReadOnly Property FloorHeatingPanel As RoomFloorRadiantPanel
            Get
                Return FloorRadiantPanel
            End Get
        End Property

        ''' <summary>The room's floor radiant panel (same as FloorRadiantPanel).</summary>
        Public ReadOnly Property RadiantPanel As RoomFloorRadiantPanel Implements IRadiantArea.RadiantPanel
            Get
                Return FloorRadiantPanel
            End Get
        End Property

        ''' <summary>True for a room on a basement or crawl space level.</summary>
        Private ReadOnly Property IsBelowGrade As Boolean
            Get
                Return Floorplan IsNot Nothing AndAlso (Floorplan.StructureType = Global.Belderio.HeatLoss.FloorplanStructureType.Basement OrElse Floorplan.StructureType = Global.Belderio.HeatLoss.FloorplanStructureType.CrawlSpace)
            End Get
        End Property

        ''' <summary>
        ''' The indoor temperature the room is heated to: its own when set, else the project's for
        ''' its level (basement or above grade), else 70 °F.
        ''' </summary>
        Public Property HeatingDesignTemperature As Measure(Of UnitTemperature)
            Get
                If m_HeatingDesignTemperature IsNot Nothing Then Return m_HeatingDesignTemperature
                If Document Is Nothing Then Return New Measure(Of UnitTemperature)(70, UnitTemperature.Fahernheit)
                Return If(IsBelowGrade, Document.DesignSettings.RoomTempBasement, Document.DesignSettings.RoomTempAboveGrade)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_HeatingDesignTemperature = value
            End Set
        End Property

        ''' <summary>
        ''' The indoor temperature the room is cooled to: its own when set, else the project's for its
        ''' level, else 75 °F.
        ''' </summary>
        Public Property CoolingDesignTemperature As Measure(Of UnitTemperature)
            Get
                If m_CoolingDesignTemperature IsNot Nothing Then Return m_CoolingDesignTemperature
                If Document Is Nothing Then Return New Measure(Of UnitTemperature)(75, UnitTemperature.Fahernheit)
                Return If(IsBelowGrade, Document.DesignSettings.RoomCoolingTempBasement, Document.DesignSettings.RoomCoolingTempAboveGrade)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CoolingDesignTemperature = value
            End Set
        End Property

        ''' <summary>Whether people are in the room at the hour of peak cooling.</summary>
        Public Property IsOccupiedAtPeakCooling As Boolean
            Get
                Return m_IsOccupiedAtPeakCooling
            End Get
            Set(value As Boolean)
                m_IsOccupiedAtPeakCooling = value
            End Set
        End Property

        ''' <summary>The heating that meets the room's supplemental load (Other unless set).</summary>
        Public Property SecondaryHeatingType As Global.Belderio.HeatLoss.HeatingType
            Get
                If m_SecondaryHeatingTypeID Is Nothing Then Return Global.Belderio.HeatLoss.HeatingType.Other
                Return Global.Belderio.HeatLoss.HeatingType.FromID(m_SecondaryHeatingTypeID)
            End Get
            Set(value As Global.Belderio.HeatLoss.HeatingType)
                m_SecondaryHeatingTypeID = If(value Is Nothing, Nothing, value.ID)
            End Set
        End Property

        ''' <summary>The kind of level the room is on.</summary>
        Public ReadOnly Property StructureType As Global.Belderio.HeatLoss.FloorplanStructureType
            Get
                If Floorplan Is Nothing Then Return Global.Belderio.HeatLoss.FloorplanStructureType.AboveGrade
                Return Floorplan.StructureType
            End Get
        End Property

        ''' <summary>The kind of level the room is on, in words.</summary>
        Public ReadOnly Property StructureTypeText As String
            Get
                If Floorplan Is Nothing Then Return Global.Belderio.HeatLoss.FloorplanStructureType.AboveGrade.ToString()
                Return Floorplan.StructureTypeText
            End Get
        End Property

        ''' <summary>The number of the room's zone (0 with no zone). Setting it puts the room in the document's zone of that number, made when there is none; 0 takes it out of its zone.</summary>
        Public Property ZoneNumber As Integer
            Get
                If m_Zone Is Nothing Then Return 0
                Return m_Zone.Number
            End Get
            Set(value As Integer)
                m_Zone = ZoneOfNumber(value)
            End Set
        End Property

        ''' <summary>The name of the room's zone (empty with no zone).</summary>
        Public ReadOnly Property ZoneName As String
            Get
                If m_Zone Is Nothing Then Return ""
                Return m_Zone.Name
            End Get
        End Property

        ''' <summary>The walls around the room (same as Walls).</summary>
        Public ReadOnly Property BoundingWalls As List(Of Wall)
            Get
                Return Walls
            End Get
        End Property

        ''' <summary>The room's walls to unheated rooms.</summary>
        Public ReadOnly Property ColdPartitionWalls As List(Of Wall)
            Get
                Return Walls.Where(Function(w) w.IsColdPartition).ToList()
            End Get
        End Property

        ''' <summary>The room's walls to uncooled rooms.</summary>
        Public ReadOnly Property HotPartitionWalls As List(Of Wall)
            Get
                Return Walls.Where(Function(w) w.IsHotPartition).ToList()
            End Get
        End Property

        ''' <summary>The length of the room's walls exposed to the outside.</summary>
        Public ReadOnly Property TotalWallExposeLength As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each w In ExteriorWalls
                    total = total + w.Length
                Next
                Return total
            End Get
        End Property

        ''' <summary>The skylights in the room's ceiling.</summary>
        Public ReadOnly Property Skylights As List(Of Skylight)
            Get
                Return m_Skylights
            End Get
        End Property

        ''' <summary>The walls of the floorplan with this room on one of their sides.</summary>
        Public ReadOnly Property Walls As List(Of Wall)
            Get
                If ParentDrawing Is Nothing Then Return New List(Of Wall)
                Return ParentDrawing.Walls.Where(Function(w) w.LeftRoom Is Me OrElse w.RightRoom Is Me).ToList()
            End Get
        End Property

        ''' <summary>The walls of this room exposed to the outside.</summary>
        Public ReadOnly Property ExteriorWalls As List(Of Wall)
            Get
                Return Walls.Where(Function(w) w.IsExposed).ToList()
            End Get
        End Property
#End Region


#Region "Heat loss values"
        ''' <summary>The heat lost to infiltration, as worked out.</summary>
        Public Property InfiltrationHeatloss As Global.Belderio.HeatLoss.InfiltrationHeatLoss = New Global.Belderio.HeatLoss.InfiltrationHeatLoss

        ''' <summary>The heat lost through the floor, as worked out.</summary>
        Public Property FloorLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost through walls below grade, as worked out.</summary>
        Public Property BelowGradeWallLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost through the room's walls above grade, as worked out for each wall: its exterior walls and the cold partitions it is the heated side of.</summary>
        Public ReadOnly Property AboveGradeWallLoss As Measure(Of UnitPower)
            Get
                Return SumLoss(LossWalls.Select(Function(w) w.AboveGradeHeatloss))
            End Get
        End Property

        ''' <summary>The heat lost through the ceiling, as worked out.</summary>
        Public Property CeilingLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost through the windows of the walls whose loss is the room's, as worked out for each window.</summary>
        Public ReadOnly Property WindowLoss As Measure(Of UnitPower)
            Get
                Return SumLoss(LossWalls.SelectMany(Function(w) w.Windows).Select(Function(o) o.Heatloss))
            End Get
        End Property

        ''' <summary>The heat lost through the doors of the walls whose loss is the room's, as worked out for each door.</summary>
        Public ReadOnly Property DoorLoss As Measure(Of UnitPower)
            Get
                Return SumLoss(LossWalls.SelectMany(Function(w) w.Doors).Select(Function(o) o.Heatloss))
            End Get
        End Property

        ''' <summary>The heat lost through the room's skylights, as worked out for each skylight.</summary>
        Public ReadOnly Property SkylightLoss As Measure(Of UnitPower)
            Get
                Return SumLoss(Skylights.Select(Function(k) k.Heatloss))
            End Get
        End Property

        ' The walls whose loss is this room's: its exterior walls and the cold partitions it is
        ' the heated side of.
        Private ReadOnly Property LossWalls As IEnumerable(Of Wall)
            Get
                If ParentDrawing Is Nothing Then Return New List(Of Wall)
                Return Walls.Where(Function(w) w.IsExposed OrElse (w.IsColdPartition AndAlso w.ColdSideRoom IsNot Me))
            End Get
        End Property

        ' The sum of the losses worked out (a loss not yet worked out counts as zero).
        Private Shared Function SumLoss(ByVal losses As IEnumerable(Of Measure(Of UnitPower))) As Measure(Of UnitPower)
            Return losses.Where(Function(x) x IsNot Nothing).Sum(Function(x) x.ConvertTo(UnitPower.Btu_per_Hour)) * UnitPower.Btu_per_Hour
        End Function

        ''' <summary>The heat lost by conduction through all surfaces, as worked out.</summary>
        Public Property ConductiveHeatloss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The total sensible heat loss: conduction plus the sensible part of infiltration.</summary>
        Public ReadOnly Property HeatLoss As Measure(Of UnitPower)
            Get
                If InfiltrationHeatloss Is Nothing OrElse InfiltrationHeatloss.SensibleHeatloss Is Nothing Then Return ConductiveHeatloss
                Return ConductiveHeatloss + InfiltrationHeatloss.SensibleHeatloss
            End Get
        End Property

        ''' <summary>True when the loads are typed in rather than worked out.</summary>
        Public Property IsManualHeatloss As Boolean

        ''' <summary>The heating load per floor area typed in; until set (or after set to Nothing), the project's unit load for the room's level (basement or above grade).</summary>
        Public Property ManualUnitHeatLoss As Measure(Of UnitPowerFlux)
            Get
                If m_ManualUnitHeatLoss IsNot Nothing OrElse Document Is Nothing Then Return If(m_ManualUnitHeatLoss, UnitPowerFlux.Zero)
                Return If(IsBelowGrade, Document.DesignSettings.UnitLoadBasement, Document.DesignSettings.UnitLoadAboveGrade)
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                m_ManualUnitHeatLoss = value
            End Set
        End Property
        Private m_ManualUnitHeatLoss As Measure(Of UnitPowerFlux)

        ''' <summary>The cooling load per floor area typed in.</summary>
        Public Property ManualUnitCoolingLoss As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The cooling load typed in, over the whole floor: unit load x area.</summary>
        Public ReadOnly Property ManualCoolingLossTotal As Measure(Of UnitPower)
            Get
                Return ManualUnitCoolingLoss * InteriorArea
            End Get
        End Property

        ''' <summary>The heat supplied by other means than the floor: the worked-out value when IsAutoSupplemental, else the typed-in one.</summary>
        Public Property SupplementalHeat As Measure(Of UnitPower)
            Get
                Return If(m_IsAutoSupplemental, AutoSupplementalHeat, m_UserSupplementalHeat)
            End Get
            Set(value As Measure(Of UnitPower))
                If m_IsAutoSupplemental Then AutoSupplementalHeat = value Else UserSupplementalHeat = value
            End Set
        End Property

        ''' <summary>The cooling supplied by other means than the floor.</summary>
        Public Property Cooling_Supplemental As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The supplemental heat the radiant design works out: the heat loss its floor does not cover.</summary>
        Public Property AutoSupplementalHeat As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The back loss as a percentage of the panel's output, when set by hand.</summary>
        Public Property BacklossPercent As Double

        ''' <summary>The floor covering over the radiant panel (bare floor, R-0, unless set).</summary>
        Public Property FloorCovering As Global.Belderio.HeatLoss.BuildingConstruction
            Get
                If m_FloorCovering Is Nothing Then m_FloorCovering = New Global.Belderio.HeatLoss.BuildingRv("Bare floor", 0 * UnitRValue.R)
                Return m_FloorCovering
            End Get
            Set(value As Global.Belderio.HeatLoss.BuildingConstruction)
                m_FloorCovering = value
            End Set
        End Property
        Private m_FloorCovering As Global.Belderio.HeatLoss.BuildingConstruction

        ''' <summary>The floor panel's circuit pieces when the heated areas were last worked out (not saved).</summary>
        Public Property CachedCircuitSegments As CircuitSegmentCollection
            Get
                Return m_CachedCircuitSegments
            End Get
            Set(value As CircuitSegmentCollection)
                m_CachedCircuitSegments = value
            End Set
        End Property
        <NonSerialized()> Private m_CachedCircuitSegments As CircuitSegmentCollection

        ''' <summary>The circuit layout area when the heated areas were last worked out (not saved).</summary>
        Public Property CachedLoopArea As GeneralPolygon
            Get
                Return m_CachedLoopArea
            End Get
            Set(value As GeneralPolygon)
                m_CachedLoopArea = value
            End Set
        End Property
        <NonSerialized()> Private m_CachedLoopArea As GeneralPolygon

        ''' <summary>
        ''' The room's heat loss by part, as last worked out, and the load each heating system meets:
        ''' the part of the conductive loss not held by a surface (typed-in loads, the loss added by
        ''' the user) is the additional loss; a heated room's loss goes to its heating type, less the
        ''' supplemental heat on a radiant room, which other heat meets; a radiant room's radiant load
        ''' is that load into the room plus its panel's back loss, and it holds the back loss it
        ''' recovers from the panels above.
        ''' </summary>
        Public Function GetHeatlossSummary() As Global.Belderio.HeatLoss.HeatlossSummary
            Dim hs As New Global.Belderio.HeatLoss.HeatlossSummary
            hs.Name = Name
            hs.Area = Area
            hs.InteriorArea = InteriorArea
            hs.Volume = Volume
            hs.RoomTemperature = HeatingDesignTemperature
            hs.WallLoss = AboveGradeWallLoss + BelowGradeWallLoss
            hs.DoorLoss = DoorLoss
            hs.WindowLoss = WindowLoss
            hs.SkylightLoss = SkylightLoss
            hs.FloorLoss = FloorLoss
            hs.CeilingLoss = CeilingLoss
            If InfiltrationHeatloss IsNot Nothing AndAlso InfiltrationHeatloss.SensibleHeatloss IsNot Nothing Then hs.InfiltrationLoss = InfiltrationHeatloss.SensibleHeatloss
            Dim rest = ConductiveHeatloss - hs.TotalConductiveHeatloss
            If rest > UnitPower.Zero Then hs.AdditionalLoss = rest
            If HeatingType IsNot Nothing Then hs.HeatingTypeList.Add(HeatingType)
            If IsHeated AndAlso HeatingType IsNot Nothing Then
                Dim load = HeatLoss
                Select Case HeatingType.ID
                    Case Global.Belderio.HeatLoss.HeatingType.Radiant.ID
                        Dim supplemental = If(SupplementalHeat Is Nothing OrElse SupplementalHeat < UnitPower.Zero, UnitPower.Zero, SupplementalHeat)
                        If supplemental > load Then supplemental = load
                        hs.SupplementalHeating = supplemental
                        hs.OtherLoad = supplemental
                        hs.RadiantHeatingLoadIntoRoom = load - supplemental
                        hs.FloorPanelLoss = FloorRadiantPanel.Heating_TotalBackloss
                        hs.RadiantSystemLoss = hs.FloorPanelLoss
                        hs.RadiantHeatingLoad = hs.RadiantHeatingLoadIntoRoom + hs.RadiantSystemLoss
                        hs.RecoveredPanelLoss = FloorRadiantPanel.Heating_RecoveredBackloss
                    Case Global.Belderio.HeatLoss.HeatingType.ForcedAir.ID
                        hs.ForcedAirLoad = load
                    Case Global.Belderio.HeatLoss.HeatingType.Baseboard.ID
                        hs.BaseBoardLoad = load
                    Case Global.Belderio.HeatLoss.HeatingType.NotHeated.ID
                    Case Else
                        hs.OtherLoad = load
                End Select
            End If
            Return hs
        End Function
#End Region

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

#Region "Helpers"
        Private Function AreaFromWorld(ByVal worldArea As Double) As Measure(Of UnitArea)
            If Floorplan IsNot Nothing Then Return Floorplan.ConvertAreaFromWorld(worldArea)
            Return worldArea * UnitArea.Inches2
        End Function

        Private Function LengthFromWorld(ByVal worldLength As Double) As Measure(Of UnitLength)
            If Floorplan IsNot Nothing Then Return Floorplan.ConvertFromWorld(worldLength)
            Return worldLength * UnitLength.Inches
        End Function
#End Region


#Region "Rendering"
        ''' <summary>Draws the room's outline polygon (filled with the document's room fill colour when it fills rooms) and its label's text (the name unless the step sets it) at the label's place.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            Dim polygon = Me.Polygon
            If polygon Is Nothing OrElse polygon.Points.Count < 2 Then Return
            ' The fill goes first, below what the views drew for the room.
            If Document IsNot Nothing AndAlso Document.RenderingSettings.FillRooms Then renderList.Insert(0, New CADFilledPolygon(ToPointsF(polygon.Points)) With {.FillColor = Document.RenderingSettings.DefaultRoomFillColor})
            renderList.Add(New CADPolygon(ToPointsF(polygon.Points)))
            Dim text = Label.Text
            If String.IsNullOrEmpty(text) Then Return
            Dim p = If(Label.Location, polygon.LabelPoint)
            Dim r = polygon.BoundingRectangle
            Dim h = CSng(Math.Max(Math.Min(Math.Abs(r.Width), Math.Abs(r.Height)) / 10, 0.01))
            ' Text takes the brush's colour: the label is black, not the fill a view set for the room.
            renderList.Add(New CADBrushStyle(Color.Black))
            renderList.Add(New CADText(New PointF(CSng(p.X), CSng(p.Y)), text, h))
        End Sub
#End Region
    End Class

End Namespace
