Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Geometry
Imports Belderio.Units
Imports HL = Belderio.HeatLoss
Imports MJ = Belderio.HeatLoss.ManualJ
Imports CSA12 = Belderio.HeatLoss.CSA2012

Namespace Belderio.CAD.Document.DrawingEntities

    ' A room's building side for the heat loss methods: the parts of its floor and ceiling that face
    ' unconditioned space, its floor and ceiling constructions, what lies below and above it, and
    ' the settings each method (Manual J, CSA) reads from it.
    Partial Public Class Room

#Region "Fields"
        Private m_AdditionalLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_FloorConstruction As HL.BuildingConstruction
        Private m_CeilingConstruction As HL.BuildingConstruction
        Private m_ExposedSpaceBelowID As String = HL.SpaceBelowType.OpenCrawlSpace.ID
        Private m_SpaceAboveHeated As Boolean
        Private m_CrawlSpaceBelowWallHeight As Measure(Of UnitLength)
        Private m_ExposedFloorAreas As GeneralPolygonCollection
        Private m_ExposedCeilingAreas As GeneralPolygonCollection
        <NonSerialized()> Private m_InteriorFloorPartitions As RoomSharedAreaCollection
        <NonSerialized()> Private m_InteriorCeilingPartitions As RoomSharedAreaCollection
        <NonSerialized()> Private m_CachedFloorPolygons As PolygonCollection
        <NonSerialized()> Private m_CachedCeilingPolygons As PolygonCollection
        <NonSerialized()> Private m_CachedCSARoom As CSA12.Room
        <NonSerialized()> Private m_JZoneLoad As MJ.JZoneLoad
        Private m_CoolingZone As String = ""
        Private m_IsManualHeatlossTotalMode As Boolean
        Private m_JSpaceBelow As MJ.JSpaceBelow = MJ.JSpaceBelow.None
        Private m_JCrawlSpaceBelowInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.R
        Private m_MJInternalLoads As MJ.JInternalLoadsRoomSettings
        Private m_FloorHeatingOverrideTemp As Measure(Of UnitTemperature)
        Private m_FloorCoolingOverrideTemp As Measure(Of UnitTemperature)
        Private m_OverrideCeilingExternalTemps As Boolean
        Private m_CeilingHeatingOverrideTemp As Measure(Of UnitTemperature)
        Private m_CeilingCoolingOverrideTemp As Measure(Of UnitTemperature)
        Private m_CSADuctLocation As CSA12.DuctLocation = CSA12.DuctLocation.ConditionedSpace
        Private m_CSADuctInsulation As Measure(Of UnitRValue)
#End Region

#Region "Exposed floor and ceiling"
        ''' <summary>
        ''' The parts of the floor over unconditioned space or ground, in world coordinates; Nothing
        ''' until they are first worked out.
        ''' </summary>
        Public Property ExposedFloorAreas As GeneralPolygonCollection
            Get
                Return m_ExposedFloorAreas
            End Get
            Set(value As GeneralPolygonCollection)
                m_ExposedFloorAreas = value
            End Set
        End Property

        ''' <summary>
        ''' The parts of the ceiling under unconditioned space or roof, in world coordinates; Nothing
        ''' until they are first worked out.
        ''' </summary>
        Public Property ExposedCeilingAreas As GeneralPolygonCollection
            Get
                Return m_ExposedCeilingAreas
            End Get
            Set(value As GeneralPolygonCollection)
                m_ExposedCeilingAreas = value
            End Set
        End Property

        ''' <summary>The floor shared with rooms below that are not conditioned like this one.</summary>
        Public ReadOnly Property InteriorFloorPartitions As RoomSharedAreaCollection
            Get
                If m_InteriorFloorPartitions Is Nothing Then m_InteriorFloorPartitions = New RoomSharedAreaCollection
                Return m_InteriorFloorPartitions
            End Get
        End Property

        ''' <summary>The ceiling shared with rooms above that are not conditioned like this one.</summary>
        Public ReadOnly Property InteriorCeilingPartitions As RoomSharedAreaCollection
            Get
                If m_InteriorCeilingPartitions Is Nothing Then m_InteriorCeilingPartitions = New RoomSharedAreaCollection
                Return m_InteriorCeilingPartitions
            End Get
        End Property

        ''' <summary>The outlines the exposed floor was last worked out from (not saved).</summary>
        Public Property CachedFloorPolygons As PolygonCollection
            Get
                Return m_CachedFloorPolygons
            End Get
            Set(value As PolygonCollection)
                m_CachedFloorPolygons = value
            End Set
        End Property

        ''' <summary>The outlines the exposed ceiling was last worked out from (not saved).</summary>
        Public Property CachedCeilingPolygons As PolygonCollection
            Get
                Return m_CachedCeilingPolygons
            End Get
            Set(value As PolygonCollection)
                m_CachedCeilingPolygons = value
            End Set
        End Property

        ''' <summary>The exposed floor area in real units; zero before it is worked out.</summary>
        Public ReadOnly Property ExposedGrossArea As Measure(Of UnitArea)
            Get
                If m_ExposedFloorAreas Is Nothing Then Return UnitArea.Zero
                Return AreaFromWorld(m_ExposedFloorAreas.Area)
            End Get
        End Property

        ''' <summary>The exposed ceiling area in real units: the user's when given, else the one worked out (zero before it is).</summary>
        Public Property GrossExposedCeilingArea As Measure(Of UnitArea)
            Get
                If m_GrossExposedCeilingAreaOverride IsNot Nothing Then Return m_GrossExposedCeilingAreaOverride
                If m_ExposedCeilingAreas Is Nothing Then Return UnitArea.Zero
                Return AreaFromWorld(m_ExposedCeilingAreas.Area)
            End Get
            Set(value As Measure(Of UnitArea))
                m_GrossExposedCeilingAreaOverride = value
            End Set
        End Property

        ''' <summary>The area inside the room's outline, in world units (square inches).</summary>
        Public ReadOnly Property AreaWorld As Double
            Get
                Return m_RoomBoundary.Polygon.Area
            End Get
        End Property

        ''' <summary>What lies below the room's floor when no floorplan is drawn below it (open crawl space unless set).</summary>
        Public Property ExposedSpaceBelow As HL.SpaceBelowType
            Get
                Return If(HL.SpaceBelowType.FromID(m_ExposedSpaceBelowID), HL.SpaceBelowType.OpenCrawlSpace)
            End Get
            Set(value As HL.SpaceBelowType)
                m_ExposedSpaceBelowID = If(value Is Nothing, HL.SpaceBelowType.OpenCrawlSpace.ID, value.ID)
            End Set
        End Property

        ''' <summary>True when heated space lies above the room where no floorplan is drawn above it.</summary>
        Public Property SpaceAboveHeated As Boolean
            Get
                Return m_SpaceAboveHeated
            End Get
            Set(value As Boolean)
                m_SpaceAboveHeated = value
            End Set
        End Property

        ''' <summary>
        ''' The height of the crawl space or basement walls below the room: its own when set, else
        ''' the wall height of the floorplan below, else this floorplan's wall height.
        ''' </summary>
        Public Property CrawlSpaceBelowWallHeight As Measure(Of UnitLength)
            Get
                If m_CrawlSpaceBelowWallHeight IsNot Nothing Then Return m_CrawlSpaceBelowWallHeight
                If Floorplan Is Nothing Then Return UnitLength.Zero
                If Floorplan.FloorplanBelow IsNot Nothing Then Return Floorplan.FloorplanBelow.Settings.WallHeight
                Return Floorplan.Settings.WallHeight
            End Get
            Set(value As Measure(Of UnitLength))
                m_CrawlSpaceBelowWallHeight = value
            End Set
        End Property
#End Region

#Region "Constructions"
        ''' <summary>The construction of the floor over unheated space; the document's default unheated floor when none is set.</summary>
        Public Property FloorConstruction As HL.BuildingConstruction
            Get
                If m_FloorConstruction Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.UnheatedFloor
                Return m_FloorConstruction
            End Get
            Set(value As HL.BuildingConstruction)
                m_FloorConstruction = value
            End Set
        End Property

        ''' <summary>The construction of the exposed ceiling; the document's default roof when none is set.</summary>
        Public Property CeilingConstruction As HL.BuildingConstruction
            Get
                If m_CeilingConstruction Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.Roof
                Return m_CeilingConstruction
            End Get
            Set(value As HL.BuildingConstruction)
                m_CeilingConstruction = value
            End Set
        End Property
#End Region

#Region "Walls"
        ''' <summary>The room's exposed walls when it is on a basement level (none on other levels).</summary>
        Public ReadOnly Property ExposedBasementWalls As List(Of Wall)
            Get
                If StructureType <> HL.FloorplanStructureType.Basement Then Return New List(Of Wall)
                Return ExteriorWalls
            End Get
        End Property

        ''' <summary>The length of the slab or basement floor edge exposed to the outside: the exposed length of the room's walls.</summary>
        Public ReadOnly Property TotalSlabExposedLength As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each w In ExteriorWalls
                    total = total + w.ExposedLength
                Next
                Return total
            End Get
        End Property
#End Region

#Region "Heat loss settings and results"
        ''' <summary>A load added to the room's conductive loss by the user.</summary>
        Public Property AdditionalLoss As Measure(Of UnitPower)
            Get
                Return m_AdditionalLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_AdditionalLoss = If(value, UnitPower.Zero)
            End Set
        End Property

        ''' <summary>The room's heat loss per floor area: heat loss over interior area (zero with no area).</summary>
        Public ReadOnly Property HeatingUnitLoad As Measure(Of UnitPowerFlux)
            Get
                Dim a = InteriorArea
                If a.RawValue <= 0 Then Return UnitPowerFlux.Zero
                Return HeatLoss / a
            End Get
        End Property

        ''' <summary>True when the typed-in load was given as a total for the room rather than per area.</summary>
        Public Property IsManualHeatlossTotalMode As Boolean
            Get
                Return m_IsManualHeatlossTotalMode
            End Get
            Set(value As Boolean)
                m_IsManualHeatlossTotalMode = value
            End Set
        End Property

        ''' <summary>True when the room has a heating design temperature of its own rather than the project's.</summary>
        Public ReadOnly Property OverrideHeatingDesignTemperature As Boolean
            Get
                Return m_HeatingDesignTemperature IsNot Nothing
            End Get
        End Property

        ''' <summary>The cooling zone the room belongs to (a name; empty for none).</summary>
        Public Property CoolingZone As String
            Get
                Return m_CoolingZone
            End Get
            Set(value As String)
                m_CoolingZone = If(value, "")
            End Set
        End Property

        ''' <summary>The temperature on the other side of the exposed floor for heating, or Nothing for the outdoor design temperature.</summary>
        Public Property FloorHeatingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_FloorHeatingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_FloorHeatingOverrideTemp = value
            End Set
        End Property

        ''' <summary>The temperature on the other side of the exposed floor for cooling, or Nothing for the outdoor design temperature.</summary>
        Public Property FloorCoolingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_FloorCoolingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_FloorCoolingOverrideTemp = value
            End Set
        End Property

        ''' <summary>True when the exposed ceiling sees the override temperatures rather than the outdoor ones.</summary>
        Public Property OverrideCeilingExternalTemps As Boolean
            Get
                Return m_OverrideCeilingExternalTemps
            End Get
            Set(value As Boolean)
                m_OverrideCeilingExternalTemps = value
            End Set
        End Property

        ''' <summary>The temperature above the exposed ceiling for heating when overridden.</summary>
        Public Property CeilingHeatingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_CeilingHeatingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CeilingHeatingOverrideTemp = value
            End Set
        End Property

        ''' <summary>The temperature above the exposed ceiling for cooling when overridden.</summary>
        Public Property CeilingCoolingOverrideTemp As Measure(Of UnitTemperature)
            Get
                Return m_CeilingCoolingOverrideTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CeilingCoolingOverrideTemp = value
            End Set
        End Property
#End Region

#Region "Manual J"
        ''' <summary>The room's Manual J loads, as last worked out (not saved).</summary>
        Public Property JZoneLoad As MJ.JZoneLoad
            Get
                Return m_JZoneLoad
            End Get
            Set(value As MJ.JZoneLoad)
                m_JZoneLoad = value
            End Set
        End Property

        ''' <summary>What lies below a crawl space room's slab for Manual J (None unless set).</summary>
        Public Property JSpaceBelow As MJ.JSpaceBelow
            Get
                Return m_JSpaceBelow
            End Get
            Set(value As MJ.JSpaceBelow)
                m_JSpaceBelow = value
            End Set
        End Property

        ''' <summary>Insulation added under the floor over a crawl space or open structure (R-0 unless set).</summary>
        Public Property JCrawlSpaceBelowInsulation As Measure(Of UnitRValue)
            Get
                Return m_JCrawlSpaceBelowInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_JCrawlSpaceBelowInsulation = If(value, 0.0 * UnitRValue.R)
            End Set
        End Property

        ''' <summary>The room's people and appliances for Manual J.</summary>
        Public ReadOnly Property MJInternalLoads As MJ.JInternalLoadsRoomSettings
            Get
                If m_MJInternalLoads Is Nothing Then m_MJInternalLoads = New MJ.JInternalLoadsRoomSettings
                Return m_MJInternalLoads
            End Get
        End Property
#End Region

#Region "CSA"
        ''' <summary>The room as last built for the CSA F280-12 calculation (not saved).</summary>
        Public Property Cached_CSARoom As CSA12.Room
            Get
                Return m_CachedCSARoom
            End Get
            Set(value As CSA12.Room)
                m_CachedCSARoom = value
            End Set
        End Property

        ''' <summary>Where the ducts serving the room run (conditioned space unless set).</summary>
        Public Property CSADuctLocation As CSA12.DuctLocation
            Get
                Return m_CSADuctLocation
            End Get
            Set(value As CSA12.DuctLocation)
                m_CSADuctLocation = value
            End Set
        End Property

        ''' <summary>The insulation of the ducts serving the room, or Nothing for bare ducts.</summary>
        Public Property CSADuctInsulation As Measure(Of UnitRValue)
            Get
                Return m_CSADuctInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_CSADuctInsulation = value
            End Set
        End Property
#End Region

        ' The document's zone of the given number, added as "Zone n" when the document has none;
        ' Nothing for 0 or less, or for a room in no document.
        Private Function ZoneOfNumber(ByVal number As Integer) As Zone
            If number <= 0 OrElse Document Is Nothing Then Return Nothing
            Dim z = Document.Zones.FirstOrDefault(Function(x) x.Number = number)
            If z Is Nothing Then
                z = New Zone("Zone " & number) With {.Number = number}
                Document.Zones.Add(z)
            End If
            Return z
        End Function

    End Class

End Namespace
