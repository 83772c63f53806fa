Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>
    ''' A room of the house: its envelope, foundation and results.
    ''' </summary>
    Public Class Room

#Region "Fields"
        Private m_Name As String = ""
        Private m_SourceObject As Object
        Private m_LevelGroup As String = ""
        Private m_AverageHeight As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
        Private m_HeatingZone As String = ""
        Private m_CoolingZone As String = ""
        Private m_IsHeated As Boolean = True
        Private m_IsCooled As Boolean
        Private m_IsAirHeated As Boolean
        Private m_IsAirCooled As Boolean
        Private m_IsOccupiedAtPeakCooling As Boolean
        Private m_HeatingDesignTemperature As Measure(Of UnitTemperature)
        Private m_CoolingDesignTemperature As Measure(Of UnitTemperature)
        Private m_AdditionalHeatLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_ManualHeatLoss As Measure(Of UnitPower)
        Private m_DuctLocation As DuctLocation = DuctLocation.ConditionedSpace
        Private m_DuctInsulation As Measure(Of UnitRValue)
        Private m_Walls As AboveGradeWallCollection = New AboveGradeWallCollection
        Private m_Ceilings As CeilingCollection = New CeilingCollection
        Private m_Floors As FloorCollection = New FloorCollection
        Private m_SlabFloor As SlabFloor = New SlabFloor
        Private m_BasementFloor As BasementFloor = New BasementFloor
        Private m_InfiltrationLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_VentilationLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_HeatLoss As CSALoad = New CSALoad
        Private m_HeatGain As CSALoad = New CSALoad
#End Region

#Region "Properties"
        ''' <summary>Room name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The drawing object the room was made from.</summary>
        Public Property SourceObject As Object
            Get
                Return m_SourceObject
            End Get
            Set(value As Object)
                m_SourceObject = value
            End Set
        End Property

        ''' <summary>Level the room is grouped under in reports.</summary>
        Public Property LevelGroup As String
            Get
                Return m_LevelGroup
            End Get
            Set(value As String)
                m_LevelGroup = value
            End Set
        End Property

        ''' <summary>Average ceiling height.</summary>
        Public Property AverageHeight As Measure(Of UnitLength)
            Get
                Return m_AverageHeight
            End Get
            Set(value As Measure(Of UnitLength))
                m_AverageHeight = value
            End Set
        End Property

        ''' <summary>Floor area.</summary>
        Public Property Area As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area = value
            End Set
        End Property

        ''' <summary>Heating zone name.</summary>
        Public Property HeatingZone As String
            Get
                Return m_HeatingZone
            End Get
            Set(value As String)
                m_HeatingZone = value
            End Set
        End Property

        ''' <summary>Cooling zone name.</summary>
        Public Property CoolingZone As String
            Get
                Return m_CoolingZone
            End Get
            Set(value As String)
                m_CoolingZone = value
            End Set
        End Property

        ''' <summary>True where the room is heated.</summary>
        Public Property IsHeated As Boolean
            Get
                Return m_IsHeated
            End Get
            Set(value As Boolean)
                m_IsHeated = value
            End Set
        End Property

        ''' <summary>True where the room is cooled.</summary>
        Public Property IsCooled As Boolean
            Get
                Return m_IsCooled
            End Get
            Set(value As Boolean)
                m_IsCooled = value
            End Set
        End Property

        ''' <summary>True where forced air heats the room (its ducts count).</summary>
        Public Property IsAirHeated As Boolean
            Get
                Return m_IsAirHeated
            End Get
            Set(value As Boolean)
                m_IsAirHeated = value
            End Set
        End Property

        ''' <summary>True where forced air cools the room.</summary>
        Public Property IsAirCooled As Boolean
            Get
                Return m_IsAirCooled
            End Get
            Set(value As Boolean)
                m_IsAirCooled = value
            End Set
        End Property

        ''' <summary>True where people are in the room at the cooling peak.</summary>
        Public Property IsOccupiedAtPeakCooling As Boolean
            Get
                Return m_IsOccupiedAtPeakCooling
            End Get
            Set(value As Boolean)
                m_IsOccupiedAtPeakCooling = value
            End Set
        End Property

        ''' <summary>Indoor heating design temperature; Nothing for the house's.</summary>
        Public Property HeatingDesignTemperature As Measure(Of UnitTemperature)
            Get
                Return m_HeatingDesignTemperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_HeatingDesignTemperature = value
            End Set
        End Property

        ''' <summary>Indoor cooling design temperature; Nothing for the house's.</summary>
        Public Property CoolingDesignTemperature As Measure(Of UnitTemperature)
            Get
                Return m_CoolingDesignTemperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CoolingDesignTemperature = value
            End Set
        End Property

        ''' <summary>Load added by the user.</summary>
        Public Property AdditionalHeatLoad As Measure(Of UnitPower)
            Get
                Return m_AdditionalHeatLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_AdditionalHeatLoad = value
            End Set
        End Property

        ''' <summary>Conduction load entered by hand; Nothing to compute it.</summary>
        Public Property ManualHeatLoss As Measure(Of UnitPower)
            Get
                Return m_ManualHeatLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_ManualHeatLoss = value
            End Set
        End Property

        ''' <summary>Where the room's supply ducts run.</summary>
        Public Property DuctLocation As DuctLocation
            Get
                Return m_DuctLocation
            End Get
            Set(value As DuctLocation)
                m_DuctLocation = value
            End Set
        End Property

        ''' <summary>Insulation of ducts in unconditioned space; Nothing or zero for bare ducts.</summary>
        Public Property DuctInsulation As Measure(Of UnitRValue)
            Get
                Return m_DuctInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_DuctInsulation = value
            End Set
        End Property

        ''' <summary>Walls above grade.</summary>
        Public ReadOnly Property Walls As AboveGradeWallCollection
            Get
                Return m_Walls
            End Get
        End Property

        ''' <summary>Ceilings.</summary>
        Public ReadOnly Property Ceilings As CeilingCollection
            Get
                Return m_Ceilings
            End Get
        End Property

        ''' <summary>Floors over spaces below.</summary>
        Public ReadOnly Property Floors As FloorCollection
            Get
                Return m_Floors
            End Get
        End Property

        ''' <summary>Slab on grade (zero area where none).</summary>
        Public Property SlabFloor As SlabFloor
            Get
                Return m_SlabFloor
            End Get
            Set(value As SlabFloor)
                m_SlabFloor = value
            End Set
        End Property

        ''' <summary>Basement floor and walls (zero area where none).</summary>
        Public Property BasementFloor As BasementFloor
            Get
                Return m_BasementFloor
            End Get
            Set(value As BasementFloor)
                m_BasementFloor = value
            End Set
        End Property

        ''' <summary>Air leakage load (set by the calculation).</summary>
        Public Property InfiltrationLoss As Measure(Of UnitPower)
            Get
                Return m_InfiltrationLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_InfiltrationLoss = value
            End Set
        End Property

        ''' <summary>Ventilation load (set by the calculation).</summary>
        Public Property VentilationLoss As Measure(Of UnitPower)
            Get
                Return m_VentilationLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_VentilationLoss = value
            End Set
        End Property

        ''' <summary>Heating result by part (set by the calculation).</summary>
        Public Property HeatLoss As CSALoad
            Get
                Return m_HeatLoss
            End Get
            Set(value As CSALoad)
                m_HeatLoss = value
            End Set
        End Property

        ''' <summary>Cooling result by part (set by the calculation).</summary>
        Public Property HeatGain As CSALoad
            Get
                Return m_HeatGain
            End Get
            Set(value As CSALoad)
                m_HeatGain = value
            End Set
        End Property

        ''' <summary>The room's heating and cooling results.</summary>
        Public Function LoadResult() As CSALoadResult
            Return New CSALoadResult(m_HeatLoss, m_HeatGain)
        End Function

#End Region

        ''' <summary>Floor area times average height.</summary>
        Public ReadOnly Property Volume As Measure(Of UnitVolume)
            Get
                Return (SI.M2(m_Area) * SI.M(m_AverageHeight)) * UnitVolume.Meters3
            End Get
        End Property

        ''' <summary>True where the room's load was entered by hand.</summary>
        Public ReadOnly Property IsManual As Boolean
            Get
                Return m_ManualHeatLoss IsNot Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Rooms, with their surfaces gathered across rooms.
    ''' </summary>
    Public Class RoomCollection
        Inherits System.Collections.ObjectModel.Collection(Of Room)

        ''' <summary>The rooms' heating and cooling results added up part by part.</summary>
        Public Function LoadResult() As CSALoadResult
            Dim loss As New CSALoad, gain As New CSALoad With {.IsGain = True}
            For Each r In Me
                If r.HeatLoss IsNot Nothing Then loss.Add(r.HeatLoss)
                If r.HeatGain IsNot Nothing Then gain.Add(r.HeatGain)
            Next
            Return New CSALoadResult(loss, gain)
        End Function

        ''' <summary>The rooms heated by forced air.</summary>
        Public ReadOnly Property AirHeatedRooms As RoomCollection
            Get
                Dim c As New RoomCollection
                For Each r In Me
                    If r.IsHeated AndAlso r.IsAirHeated Then c.Add(r)
                Next
                Return c
            End Get
        End Property

        ''' <summary>The rooms cooled by forced air.</summary>
        Public ReadOnly Property AirCooledRooms As RoomCollection
            Get
                Dim c As New RoomCollection
                For Each r In Me
                    If r.IsCooled AndAlso r.IsAirCooled Then c.Add(r)
                Next
                Return c
            End Get
        End Property

        ''' <summary>The room made from this drawing object, or Nothing.</summary>
        Public Function FindRoom(sourceObject As Object) As Room
            For Each r In Me
                If r.SourceObject Is sourceObject Then Return r
            Next
            Return Nothing
        End Function

        ''' <summary>All walls of the rooms.</summary>
        Public ReadOnly Property Walls As AboveGradeWallCollection
            Get
                Dim c As New AboveGradeWallCollection
                For Each r In Me
                    For Each x In r.Walls
                        c.Add(x)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>All windows of the rooms.</summary>
        Public ReadOnly Property Windows As WindowCollection
            Get
                Return Walls.Windows
            End Get
        End Property

        ''' <summary>All doors of the rooms.</summary>
        Public ReadOnly Property Doors As DoorCollection
            Get
                Return Walls.Doors
            End Get
        End Property

        ''' <summary>All ceilings of the rooms.</summary>
        Public ReadOnly Property Ceilings As CeilingCollection
            Get
                Dim c As New CeilingCollection
                For Each r In Me
                    For Each x In r.Ceilings
                        c.Add(x)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>All floors over spaces below of the rooms.</summary>
        Public ReadOnly Property ExposedFloors As FloorCollection
            Get
                Dim c As New FloorCollection
                For Each r In Me
                    For Each x In r.Floors
                        c.Add(x)
                    Next
                Next
                Return c
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One level of the house and its rooms.
    ''' </summary>
    Public Class Floorplan
        Private m_Name As String = ""
        Private m_Level As Integer
        Private m_Rooms As New RoomCollection

        ''' <summary>Name of the level.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Level number (0 for a basement, 1 for the first storey ...).</summary>
        Public Property Level As Integer
            Get
                Return m_Level
            End Get
            Set(value As Integer)
                m_Level = value
            End Set
        End Property

        ''' <summary>Rooms of the level.</summary>
        Public ReadOnly Property Rooms As RoomCollection
            Get
                Return m_Rooms
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The levels of the house.
    ''' </summary>
    Public Class FloorplanCollection
        Inherits System.Collections.ObjectModel.Collection(Of Floorplan)

        ''' <summary>Adds a new empty level and returns it.</summary>
        Public Function AddNew(name As String) As Floorplan
            Dim f As New Floorplan With {.Name = name}
            Add(f)
            Return f
        End Function
    End Class

    ''' <summary>
    ''' The house as the CSA F280-12 calculation sees it: site, air leakage, ventilation, levels and rooms.
    ''' </summary>
    Public Class CSABuilding

#Region "Fields"
        Private m_FrontDoorWall As AboveGradeWall
        Private m_DesignLocation As DesignLocation
        Private m_SoilType As SoilType = SoilType.NormalConductivity
        Private m_WaterTable As WaterTableType = WaterTableType.Normal
        Private m_InfiltrationSettings As AIM2.AIM2Settings = New AIM2.AIM2Settings
        Private m_VentilationHeating As CSAVentilation = New CSAVentilation
        Private m_VentilationCooling As CSAVentilation = New CSAVentilation
        Private m_IndoorHeatingTemp As Measure(Of UnitTemperature) = 21.0 * UnitTemperature.Celcius
        Private m_IndoorCoolingTemp As Measure(Of UnitTemperature) = 24.0 * UnitTemperature.Celcius
        Private m_Levels As Integer = 1
        Private m_NumOfPersons As Integer
        Private m_InternalLoadAttributionMode As Integer
        Private m_DefaultAirHandler As Object
        Private m_CalculateAirFlowEnabled As Boolean
        Private m_AutoRotateForMaxCoolingLoad As Boolean
        Private m_Floorplans As FloorplanCollection = New FloorplanCollection
        Private m_InfiltrationHeatLoss As InfiltrationHeatLoss = New InfiltrationHeatLoss
        Private m_InfiltrationHeatGain As InfiltrationHeatLoss = New InfiltrationHeatLoss
        Private m_HeatLoss As CSALoad = New CSALoad
        Private m_HeatGain As CSALoad = New CSALoad
        Private m_LatentGainMultiplier As Double
        Private m_HeatingAirDeltaT As Measure(Of UnitTemperatureDiff) = 30.0 * UnitTemperatureDiff.Celcius
        Private m_CoolingAirDeltaT As Measure(Of UnitTemperatureDiff) = 11.0 * UnitTemperatureDiff.Celcius
#End Region

#Region "Properties"
        ''' <summary>Design weather of the site.</summary>
        Public Property DesignLocation As DesignLocation
            Get
                Return m_DesignLocation
            End Get
            Set(value As DesignLocation)
                m_DesignLocation = value
            End Set
        End Property

        ''' <summary>Soil around the foundation.</summary>
        Public Property SoilType As SoilType
            Get
                Return m_SoilType
            End Get
            Set(value As SoilType)
                m_SoilType = value
            End Set
        End Property

        ''' <summary>Depth of the water table.</summary>
        Public Property WaterTable As WaterTableType
            Get
                Return m_WaterTable
            End Get
            Set(value As WaterTableType)
                m_WaterTable = value
            End Set
        End Property

        ''' <summary>Air leakage of the house.</summary>
        Public Property InfiltrationSettings As AIM2.AIM2Settings
            Get
                Return m_InfiltrationSettings
            End Get
            Set(value As AIM2.AIM2Settings)
                m_InfiltrationSettings = value
            End Set
        End Property

        ''' <summary>Ventilation at the heating design condition.</summary>
        Public Property VentilationHeating As CSAVentilation
            Get
                Return m_VentilationHeating
            End Get
            Set(value As CSAVentilation)
                m_VentilationHeating = value
            End Set
        End Property

        ''' <summary>Ventilation at the cooling design condition.</summary>
        Public Property VentilationCooling As CSAVentilation
            Get
                Return m_VentilationCooling
            End Get
            Set(value As CSAVentilation)
                m_VentilationCooling = value
            End Set
        End Property

        ''' <summary>Indoor heating design temperature.</summary>
        Public Property IndoorHeatingTemp As Measure(Of UnitTemperature)
            Get
                Return m_IndoorHeatingTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_IndoorHeatingTemp = value
            End Set
        End Property

        ''' <summary>Indoor cooling design temperature.</summary>
        Public Property IndoorCoolingTemp As Measure(Of UnitTemperature)
            Get
                Return m_IndoorCoolingTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_IndoorCoolingTemp = value
            End Set
        End Property

        ''' <summary>Storeys of the house.</summary>
        Public Property Levels As Integer
            Get
                Return m_Levels
            End Get
            Set(value As Integer)
                m_Levels = value
            End Set
        End Property

        ''' <summary>Occupants.</summary>
        Public Property NumOfPersons As Integer
            Get
                Return m_NumOfPersons
            End Get
            Set(value As Integer)
                m_NumOfPersons = value
            End Set
        End Property

        ''' <summary>How internal gains are shared between rooms.</summary>
        Public Property InternalLoadAttributionMode As Integer
            Get
                Return m_InternalLoadAttributionMode
            End Get
            Set(value As Integer)
                m_InternalLoadAttributionMode = value
            End Set
        End Property

        ''' <summary>Air handler settings the air flows are sized with.</summary>
        Public Property DefaultAirHandler As Object
            Get
                Return m_DefaultAirHandler
            End Get
            Set(value As Object)
                m_DefaultAirHandler = value
            End Set
        End Property

        ''' <summary>True to size room air flows.</summary>
        Public Property CalculateAirFlowEnabled As Boolean
            Get
                Return m_CalculateAirFlowEnabled
            End Get
            Set(value As Boolean)
                m_CalculateAirFlowEnabled = value
            End Set
        End Property

        ''' <summary>True to turn the house to its worst cooling orientation.</summary>
        Public Property AutoRotateForMaxCoolingLoad As Boolean
            Get
                Return m_AutoRotateForMaxCoolingLoad
            End Get
            Set(value As Boolean)
                m_AutoRotateForMaxCoolingLoad = value
            End Set
        End Property

        ''' <summary>Levels of the house.</summary>
        Public ReadOnly Property Floorplans As FloorplanCollection
            Get
                Return m_Floorplans
            End Get
        End Property

        ''' <summary>The house's air leakage result (set by the calculation).</summary>
        Public Property InfiltrationHeatLoss As InfiltrationHeatLoss
            Get
                Return m_InfiltrationHeatLoss
            End Get
            Set(value As InfiltrationHeatLoss)
                m_InfiltrationHeatLoss = value
            End Set
        End Property

        ''' <summary>The house's infiltration at the cooling design condition (set by the calculation).</summary>
        Public Property InfiltrationHeatGain As InfiltrationHeatLoss
            Get
                Return m_InfiltrationHeatGain
            End Get
            Set(value As InfiltrationHeatLoss)
                m_InfiltrationHeatGain = value
            End Set
        End Property

        ''' <summary>The house's heating result (set by the calculation).</summary>
        Public Property HeatLoss As CSALoad
            Get
                Return m_HeatLoss
            End Get
            Set(value As CSALoad)
                m_HeatLoss = value
            End Set
        End Property

        ''' <summary>The house's cooling result (set by the calculation).</summary>
        Public Property HeatGain As CSALoad
            Get
                Return m_HeatGain
            End Get
            Set(value As CSALoad)
                m_HeatGain = value
            End Set
        End Property

        ''' <summary>Ratio of total to sensible cooling load (1.3 adds 30 % latent); 0 or 1 for no latent gain.</summary>
        Public Property LatentGainMultiplier As Double
            Get
                Return m_LatentGainMultiplier
            End Get
            Set(value As Double)
                m_LatentGainMultiplier = value
            End Set
        End Property

        ''' <summary>Supply air temperature rise the heating air flows are sized with.</summary>
        Public Property HeatingAirDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return m_HeatingAirDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_HeatingAirDeltaT = value
            End Set
        End Property

        ''' <summary>Supply air temperature drop the cooling air flows are sized with.</summary>
        Public Property CoolingAirDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return m_CoolingAirDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_CoolingAirDeltaT = value
            End Set
        End Property

        ''' <summary>The wall holding the front door, where known.</summary>
        Public Property FrontDoorWall As AboveGradeWall
            Get
                Return m_FrontDoorWall
            End Get
            Set(value As AboveGradeWall)
                m_FrontDoorWall = value
            End Set
        End Property

#End Region

        ''' <summary>Every room of every level.</summary>
        Public ReadOnly Property Rooms As RoomCollection
            Get
                Dim c As New RoomCollection
                For Each f In m_Floorplans
                    For Each r In f.Rooms
                        c.Add(r)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>True where the house has mechanical ventilation (a ventilator or supply or exhaust air).</summary>
        Public ReadOnly Property IsVentilated As Boolean
            Get
                Dim v = m_VentilationHeating
                Return (v.VentilationMode <> CSAVentilationMode.None AndAlso SI.Ls(v.HRVFlowRate) > 0) OrElse SI.Ls(v.SupplyOnly) > 0 OrElse SI.Ls(v.ExhaustOnly) > 0
            End Get
        End Property

        ''' <summary>Design heating temperature difference: indoor minus outdoor.</summary>
        Public ReadOnly Property DHTD As Measure(Of UnitTemperatureDiff)
            Get
                Return HeatTransfer.Difference(m_IndoorHeatingTemp, m_DesignLocation.OutdoorHeatingDesignTemp)
            End Get
        End Property

        ''' <summary>Design cooling temperature difference: outdoor minus indoor (zero with no outdoor cooling temperature).</summary>
        Public ReadOnly Property DCTD As Measure(Of UnitTemperatureDiff)
            Get
                If m_DesignLocation.OutdoorCoolingDesignTemp Is Nothing Then Return UnitTemperatureDiff.Zero
                Return HeatTransfer.Difference(m_DesignLocation.OutdoorCoolingDesignTemp, m_IndoorCoolingTemp)
            End Get
        End Property

        ''' <summary>The heated rooms grouped by heating zone, with their air flows.</summary>
        Public ReadOnly Property HeatingZones As CSAZoneCollection
            Get
                Return Zones(Function(r) r.IsHeated, Function(r) r.HeatingZone, True)
            End Get
        End Property

        ''' <summary>The cooled rooms grouped by cooling zone, with their air flows.</summary>
        Public ReadOnly Property CoolingZones As CSAZoneCollection
            Get
                Return Zones(Function(r) r.IsCooled, Function(r) r.CoolingZone, False)
            End Get
        End Property

        ''' <summary>
        ''' Groups rooms into zones. A forced air room's supply air is its sensible load over
        ''' ρ·cp·ΔT of the supply air (rooms with no forced air need none).
        ''' </summary>
        Private Function Zones(include As Func(Of Room, Boolean), zoneName As Func(Of Room, String), heating As Boolean) As CSAZoneCollection
            Dim c As New CSAZoneCollection
            For Each r In Rooms
                If Not include(r) Then Continue For
                Dim z = c.GetOrAdd(If(zoneName(r), ""))
                z.Rooms.Add(r)
                Dim forced = If(heating, r.IsAirHeated, r.IsAirCooled)
                If forced AndAlso m_CalculateAirFlowEnabled Then
                    Dim dt = SI.K(If(heating, m_HeatingAirDeltaT, m_CoolingAirDeltaT))
                    Dim load = SI.W(If(heating, r.HeatLoss.TotalSensible, r.HeatGain.TotalSensible))
                    If dt > 0 Then
                        Dim ls = load / (HeatTransfer.AirHeatCapacitySI * dt) * 1000.0
                        If heating Then
                            z.HeatingAirflow = (SI.Ls(z.HeatingAirflow) + ls) * UnitVolumetricFlowRate.Liters_Per_s
                        Else
                            z.CoolingAirFlow = (SI.Ls(z.CoolingAirFlow) + ls) * UnitVolumetricFlowRate.Liters_Per_s
                        End If
                    End If
                End If
            Next
            Return c
        End Function

        ''' <summary>The house's heating and cooling results.</summary>
        Public Function LoadResult() As CSALoadResult
            Return New CSALoadResult(m_HeatLoss, m_HeatGain)
        End Function
    End Class

    ''' <summary>
    ''' The house's heating result and cooling result together.
    ''' </summary>
    Public Class CSALoadResult
        Private ReadOnly m_Heatloss As CSALoad
        Private ReadOnly m_HeatGain As CSALoad

        Public Sub New(heatloss As CSALoad, heatGain As CSALoad)
            m_Heatloss = heatloss
            m_HeatGain = heatGain
        End Sub

        ''' <summary>Heating result.</summary>
        Public ReadOnly Property Heatloss As CSALoad
            Get
                Return m_Heatloss
            End Get
        End Property

        ''' <summary>Cooling result.</summary>
        Public ReadOnly Property HeatGain As CSALoad
            Get
                Return m_HeatGain
            End Get
        End Property
    End Class
End Namespace
