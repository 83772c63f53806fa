Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' Load of outdoor air: sensible, latent and the flow.
    ''' </summary>
    Public Class JAirLoad

#Region "Fields"
        Private m_NetAirChanges As Measure(Of UnitRate) = 0.0 * UnitRate.PerHour
        Private m_Sensible As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Latent As Measure(Of UnitPower) = UnitPower.Zero
        Private m_NetFlow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
#End Region

#Region "Properties"
        ''' <summary>Sensible load.</summary>
        Public Property Sensible As Measure(Of UnitPower)
            Get
                Return m_Sensible
            End Get
            Set(value As Measure(Of UnitPower))
                m_Sensible = value
            End Set
        End Property

        ''' <summary>Latent load.</summary>
        Public Property Latent As Measure(Of UnitPower)
            Get
                Return m_Latent
            End Get
            Set(value As Measure(Of UnitPower))
                m_Latent = value
            End Set
        End Property

        ''' <summary>Outdoor air flow.</summary>
        Public Property NetFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_NetFlow
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_NetFlow = value
            End Set
        End Property

        ''' <summary>Air changes per hour the flow stands for.</summary>
        Public Property NetAirChanges As Measure(Of UnitRate)
            Get
                Return m_NetAirChanges
            End Get
            Set(value As Measure(Of UnitRate))
                m_NetAirChanges = value
            End Set
        End Property

#End Region
    End Class

    ''' <summary>
    ''' The load of a room or zone at one condition (heating, summer or fall cooling), by part, with
    ''' its latent load and, for cooling, the hourly glazing curve. Totals are worked out from the parts.
    ''' </summary>
    Public Class JZoneLoadItem
        Friend Parts As New Dictionary(Of String, Double)
        Friend LatentParts As New Dictionary(Of String, Double)
        Private m_Latent As Double
        Private m_AED As New JAEDCurve
        Private Shared ReadOnly s_NotSensible As String() = {"Humidity", "RadiantPanelLossInternal"}
        Private Shared ReadOnly s_Envelope As String() = {"AboveGradeWalls", "BelowGradeWalls", "Windows", "Doors", "Skylights", "Ceilings", "Floors"}

        ''' <summary>The load of one part by name, Btu/h.</summary>
        Public Function Part(name As String) As Measure(Of UnitPower)
            Dim v As Double
            Parts.TryGetValue(name, v)
            Return v * UnitPower.Btu_per_Hour
        End Function

        Private Sub SetPart(name As String, value As Measure(Of UnitPower))
            Parts(name) = If(value Is Nothing, 0, value.ConvertTo(UnitPower.Btu_per_Hour))
        End Sub

        Friend Sub AddLatent(name As String, btuh As Double)
            Dim v As Double
            LatentParts.TryGetValue(name, v)
            LatentParts(name) = v + btuh
        End Sub

        Private Function LatentPart(name As String) As Measure(Of UnitPower)
            Dim v As Double
            LatentParts.TryGetValue(name, v)
            Return v * UnitPower.Btu_per_Hour
        End Function

        ''' <summary>Latent load of the infiltration air.</summary>
        Public ReadOnly Property Infiltration_Latent As Measure(Of UnitPower)
            Get
                Return LatentPart("Infiltration")
            End Get
        End Property

        ''' <summary>Latent load of people and internal gains.</summary>
        Public ReadOnly Property Internal_Latent As Measure(Of UnitPower)
            Get
                Return LatentPart("Internal")
            End Get
        End Property

        ''' <summary>Latent load of the ventilation air.</summary>
        Public ReadOnly Property Ventilation_Latent As Measure(Of UnitPower)
            Get
                Return LatentPart("Ventilation")
            End Get
        End Property

        ''' <summary>Latent gain of humid air leaking into the return ducts.</summary>
        Public ReadOnly Property DuctLoad_Latent As Measure(Of UnitPower)
            Get
                Return LatentPart("DuctLoad")
            End Get
        End Property

        Friend Sub AddPart(name As String, btuh As Double)
            Dim v As Double
            Parts.TryGetValue(name, v)
            Parts(name) = v + btuh
        End Sub

        ''' <summary>Walls above grade.</summary>
        Public Property AboveGradeWalls As Measure(Of UnitPower)
            Get
                Return Part("AboveGradeWalls")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("AboveGradeWalls", value)
            End Set
        End Property

        ''' <summary>Walls below grade.</summary>
        Public Property BelowGradeWalls As Measure(Of UnitPower)
            Get
                Return Part("BelowGradeWalls")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("BelowGradeWalls", value)
            End Set
        End Property

        ''' <summary>Windows (sun included for cooling).</summary>
        Public Property Windows As Measure(Of UnitPower)
            Get
                Return Part("Windows")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Windows", value)
            End Set
        End Property

        ''' <summary>Doors.</summary>
        Public Property Doors As Measure(Of UnitPower)
            Get
                Return Part("Doors")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Doors", value)
            End Set
        End Property

        ''' <summary>Skylights (sun included for cooling).</summary>
        Public Property Skylights As Measure(Of UnitPower)
            Get
                Return Part("Skylights")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Skylights", value)
            End Set
        End Property

        ''' <summary>Ceilings.</summary>
        Public Property Ceilings As Measure(Of UnitPower)
            Get
                Return Part("Ceilings")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Ceilings", value)
            End Set
        End Property

        ''' <summary>Floors with no tubing.</summary>
        Public Property Floors As Measure(Of UnitPower)
            Get
                Return Part("Floors")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Floors", value)
            End Set
        End Property

        ''' <summary>Back loss of radiant floors out of the house.</summary>
        Public Property RadiantPanelLossExternal As Measure(Of UnitPower)
            Get
                Return Part("RadiantPanelLossExternal")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("RadiantPanelLossExternal", value)
            End Set
        End Property

        ''' <summary>Back loss of radiant floors into rooms below (not part of the totals).</summary>
        Public Property RadiantPanelLossInternal As Measure(Of UnitPower)
            Get
                Return Part("RadiantPanelLossInternal")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("RadiantPanelLossInternal", value)
            End Set
        End Property

        ''' <summary>Sensible load of air leakage.</summary>
        Public Property Infiltration_Sensible As Measure(Of UnitPower)
            Get
                Return Part("Infiltration_Sensible")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Infiltration_Sensible", value)
            End Set
        End Property

        ''' <summary>Sensible load of ventilation air.</summary>
        Public Property Ventilation_Sensible As Measure(Of UnitPower)
            Get
                Return Part("Ventilation_Sensible")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Ventilation_Sensible", value)
            End Set
        End Property

        ''' <summary>Sensible load of the ducts.</summary>
        Public Property DuctLoad_Sensible As Measure(Of UnitPower)
            Get
                Return Part("DuctLoad_Sensible")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("DuctLoad_Sensible", value)
            End Set
        End Property

        ''' <summary>Loss of hot water piping.</summary>
        Public Property PipingLoad As Measure(Of UnitPower)
            Get
                Return Part("PipingLoad")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("PipingLoad", value)
            End Set
        End Property

        ''' <summary>Load added by the user.</summary>
        Public Property Other_Sensible As Measure(Of UnitPower)
            Get
                Return Part("Other_Sensible")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Other_Sensible", value)
            End Set
        End Property

        ''' <summary>Sensible internal gains.</summary>
        Public Property Internal_Sensible As Measure(Of UnitPower)
            Get
                Return Part("Internal_Sensible")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Internal_Sensible", value)
            End Set
        End Property

        ''' <summary>Blower motor heat.</summary>
        Public Property Blower As Measure(Of UnitPower)
            Get
                Return Part("Blower")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Blower", value)
            End Set
        End Property

        ''' <summary>Latent load of humidifying outdoor air in winter (not part of the sensible totals).</summary>
        Public Property Humidity As Measure(Of UnitPower)
            Get
                Return Part("Humidity")
            End Get
            Set(value As Measure(Of UnitPower))
                SetPart("Humidity", value)
            End Set
        End Property

        ''' <summary>Same as Infiltration_Sensible.</summary>
        Public ReadOnly Property Infiltration As Measure(Of UnitPower)
            Get
                Return Part("Infiltration_Sensible")
            End Get
        End Property

        ''' <summary>Same as Ventilation_Sensible.</summary>
        Public ReadOnly Property Ventilation As Measure(Of UnitPower)
            Get
                Return Part("Ventilation_Sensible")
            End Get
        End Property

        ''' <summary>Same as Internal_Sensible.</summary>
        Public ReadOnly Property Internal As Measure(Of UnitPower)
            Get
                Return Part("Internal_Sensible")
            End Get
        End Property

        ''' <summary>Same as DuctLoad_Sensible.</summary>
        Public ReadOnly Property DuctLoad As Measure(Of UnitPower)
            Get
                Return Part("DuctLoad_Sensible")
            End Get
        End Property

        ''' <summary>Conduction through the envelope and the load added by the user (Other_Sensible), radiant back losses not included: the room's conductive loss.</summary>
        Public ReadOnly Property TotalConductiveLoss_LessBackloss As Measure(Of UnitPower)
            Get
                Return (s_Envelope.Sum(Function(n) Part(n).ConvertTo(UnitPower.Btu_per_Hour)) + Part("Other_Sensible").ConvertTo(UnitPower.Btu_per_Hour)) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Every sensible part but the radiant back losses: what the room's own heating or cooling must make up.</summary>
        Public ReadOnly Property TotalSensibleLessRadiantLoad As Measure(Of UnitPower)
            Get
                Return Parts.Where(Function(kv) Not s_NotSensible.Contains(kv.Key) AndAlso kv.Key <> "RadiantPanelLossExternal").Sum(Function(kv) kv.Value) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>The sensible load including the radiant back loss out of the house.</summary>
        Public ReadOnly Property TotalSensibleLoad As Measure(Of UnitPower)
            Get
                Return Parts.Where(Function(kv) Not s_NotSensible.Contains(kv.Key)).Sum(Function(kv) kv.Value) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Same as <see cref="TotalSensibleLoad"/> (the sensible gain of a cooling load).</summary>
        Public ReadOnly Property HeatGain As Measure(Of UnitPower)
            Get
                Return TotalSensibleLoad
            End Get
        End Property

        ''' <summary>Latent load (cooling: outdoor air and internal gains).</summary>
        Public Property TotalLatentLoad As Measure(Of UnitPower)
            Get
                Return LatentBtuh() * UnitPower.Btu_per_Hour
            End Get
            Set(value As Measure(Of UnitPower))
                m_Latent = If(value Is Nothing, 0, value.ConvertTo(UnitPower.Btu_per_Hour)) - LatentParts.Values.Sum()
            End Set
        End Property

        Private Function LatentBtuh() As Double
            Return m_Latent + LatentParts.Values.Sum()
        End Function

        ''' <summary>Sensible plus latent in tons of cooling (12,000 Btu/h).</summary>
        Public ReadOnly Property TotalTons As Double
            Get
                Return (TotalSensibleLoad.ConvertTo(UnitPower.Btu_per_Hour) + LatentBtuh()) / 12000.0
            End Get
        End Property

        ''' <summary>Sensible heat ratio: sensible over sensible plus latent; 1 with no load.</summary>
        Public ReadOnly Property SHR As Double
            Get
                Dim sens = TotalSensibleLoad.ConvertTo(UnitPower.Btu_per_Hour)
                If sens + LatentBtuh() <= 0 Then Return 1
                Return sens / (sens + LatentBtuh())
            End Get
        End Property

        ''' <summary>Hourly glazing gain of the rooms.</summary>
        Public ReadOnly Property AED As JAEDCurve
            Get
                Return m_AED
            End Get
        End Property

        ''' <summary>True where the glazing gain has adequate exposure diversity.</summary>
        Public ReadOnly Property IsAED As Boolean
            Get
                Return m_AED.IsAED
            End Get
        End Property

        ''' <summary>Excursion of the glazing gain above its limit (zero with AED).</summary>
        Public ReadOnly Property AEDLoad As Measure(Of UnitPower)
            Get
                Return m_AED.ExcursionAdjustmentLoad
            End Get
        End Property

        Friend Sub Add(other As JZoneLoadItem)
            For Each kv In other.Parts
                AddPart(kv.Key, kv.Value)
            Next
            m_Latent += other.m_Latent
            For Each kv In other.LatentParts
                AddLatent(kv.Key, kv.Value)
            Next
            m_AED.Add(other.m_AED)
        End Sub
    End Class

    ''' <summary>
    ''' The load of a room or of a group of rooms (a zone, the house) at the heating and cooling conditions.
    ''' </summary>
    Public Class JZoneLoad
        Private m_Rooms As New JRoomCollection
        Private m_Winter As New JZoneLoadItem
        Private m_Summer As New JZoneLoadItem
        Private m_Fall As New JZoneLoadItem
        Private m_LoadMethod As JLoadMethod = JLoadMethod.Peak

        ''' <summary>The rooms the load covers.</summary>
        Public ReadOnly Property Rooms As JRoomCollection
            Get
                Return m_Rooms
            End Get
        End Property

        ''' <summary>Heating load.</summary>
        Public ReadOnly Property Winter As JZoneLoadItem
            Get
                Return m_Winter
            End Get
        End Property

        ''' <summary>Cooling load.</summary>
        Public ReadOnly Property Summer As JZoneLoadItem
            Get
                Return m_Summer
            End Get
        End Property

        ''' <summary>Floor area cooled per ton of the peak cooling load; 0 with no load.</summary>
        Public ReadOnly Property CoolingSqFtPerTon As Double
            Get
                Dim tons = PeakCoolingSeasonLoad.TotalTons
                If tons <= 0 Then Return 0
                Return m_Rooms.Sum(Function(r) r.Area.ConvertTo(UnitArea.Feet2)) / tons
            End Get
        End Property

        ''' <summary>Cooling load at the fall (low sun) condition.</summary>
        Public ReadOnly Property Fall As JZoneLoadItem
            Get
                Return m_Fall
            End Get
        End Property

        ''' <summary>Which cooling load the reports show: Summer, Fall, or Peak (the larger).</summary>
        Public Property LoadMethod As JLoadMethod
            Get
                Return m_LoadMethod
            End Get
            Set(value As JLoadMethod)
                m_LoadMethod = value
            End Set
        End Property

        ''' <summary>The season of the larger sensible cooling gain (summer where equal).</summary>
        Public ReadOnly Property PeakCoolingSeason As Fenestration.CoolingSeason
            Get
                If m_Fall.HeatGain.ConvertTo(UnitPower.Btu_per_Hour) > m_Summer.HeatGain.ConvertTo(UnitPower.Btu_per_Hour) Then Return Fenestration.CoolingSeason.Fall
                Return Fenestration.CoolingSeason.Summer
            End Get
        End Property

        ''' <summary>The cooling load of the chosen method: summer, fall, or the peak season's.</summary>
        Public ReadOnly Property PeakCoolingSeasonLoad As JZoneLoadItem
            Get
                Select Case m_LoadMethod
                    Case JLoadMethod.Summer : Return m_Summer
                    Case JLoadMethod.Fall : Return m_Fall
                End Select
                Return If(PeakCoolingSeason = Fenestration.CoolingSeason.Fall, m_Fall, m_Summer)
            End Get
        End Property

        ''' <summary>Adds a room's or zone's load (and its rooms) to this one, and returns this one.</summary>
        Public Function Add(other As JZoneLoad) As JZoneLoad
            If other Is Nothing Then Return Me
            For Each r In other.m_Rooms
                m_Rooms.Add(r)
            Next
            m_Winter.Add(other.m_Winter)
            m_Summer.Add(other.m_Summer)
            m_Fall.Add(other.m_Fall)
            Return Me
        End Function
    End Class

    ''' <summary>
    ''' A room as Manual J sees it: envelope, air and results.
    ''' </summary>
    Public Class JRoom

#Region "Fields"
        Private m_InternalLoads As JInternalLoadsRoomSettings
        Private m_Name As String = ""
        Private m_SourceObject As Object
        Private m_LevelGroup As String = ""
        Private m_AverageHeight As Measure(Of UnitLength) = UnitLength.Zero
        Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
        Private m_AverageDepthBelowGrade As Measure(Of UnitLength) = UnitLength.Zero
        Private m_CoolingZone As String = ""
        Private m_HeatingZone As String = ""
        Private m_IsHeated As Boolean = True
        Private m_IsCooled As Boolean
        Private m_TempHeating As Measure(Of UnitTemperature)
        Private m_TempCooling As Measure(Of UnitTemperature)
        Private m_AdditionalHeatingLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_AirHeated As Boolean
        Private m_AirCooled As Boolean
        Private m_Occupants As Double
        Private m_Walls As JWallCollection = New JWallCollection
        Private m_BelowGradeWalls As JWallBelowGradeCollection = New JWallBelowGradeCollection
        Private m_Ceilings As JCeilingCollection = New JCeilingCollection
        Private m_Floors As JFloorCollection = New JFloorCollection
        Private m_InfiltrationWinter As JAirLoad = New JAirLoad
        Private m_InfiltrationSummer As JAirLoad = New JAirLoad
        Private m_VentilationWinter As JAirLoad = New JAirLoad
        Private m_ZoneLoad As JZoneLoad = New JZoneLoad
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

        ''' <summary>Level the room is grouped under.</summary>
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

        ''' <summary>Average depth of the floor below grade.</summary>
        Public Property AverageDepthBelowGrade As Measure(Of UnitLength)
            Get
                Return m_AverageDepthBelowGrade
            End Get
            Set(value As Measure(Of UnitLength))
                m_AverageDepthBelowGrade = value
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

        ''' <summary>Heating zone name.</summary>
        Public Property HeatingZone As String
            Get
                Return m_HeatingZone
            End Get
            Set(value As String)
                m_HeatingZone = value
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

        ''' <summary>Indoor heating design temperature; Nothing for the house's.</summary>
        Public Property TempHeating As Measure(Of UnitTemperature)
            Get
                Return m_TempHeating
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_TempHeating = value
            End Set
        End Property

        ''' <summary>Indoor cooling design temperature; Nothing for the house's.</summary>
        Public Property TempCooling As Measure(Of UnitTemperature)
            Get
                Return m_TempCooling
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_TempCooling = value
            End Set
        End Property

        ''' <summary>Load added by the user.</summary>
        Public Property AdditionalHeatingLoad As Measure(Of UnitPower)
            Get
                Return m_AdditionalHeatingLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_AdditionalHeatingLoad = value
            End Set
        End Property

        ''' <summary>True where forced air heats the room.</summary>
        Public Property AirHeated As Boolean
            Get
                Return m_AirHeated
            End Get
            Set(value As Boolean)
                m_AirHeated = value
            End Set
        End Property

        ''' <summary>True where forced air cools the room.</summary>
        Public Property AirCooled As Boolean
            Get
                Return m_AirCooled
            End Get
            Set(value As Boolean)
                m_AirCooled = value
            End Set
        End Property

        ''' <summary>People in the room at the cooling peak.</summary>
        Public Property Occupants As Double
            Get
                Return m_Occupants
            End Get
            Set(value As Double)
                m_Occupants = value
            End Set
        End Property

        ''' <summary>Walls above grade.</summary>
        Public ReadOnly Property Walls As JWallCollection
            Get
                Return m_Walls
            End Get
        End Property

        ''' <summary>Walls below grade.</summary>
        Public ReadOnly Property BelowGradeWalls As JWallBelowGradeCollection
            Get
                Return m_BelowGradeWalls
            End Get
        End Property

        ''' <summary>Ceilings.</summary>
        Public ReadOnly Property Ceilings As JCeilingCollection
            Get
                Return m_Ceilings
            End Get
        End Property

        ''' <summary>Floors.</summary>
        Public ReadOnly Property Floors As JFloorCollection
            Get
                Return m_Floors
            End Get
        End Property

        ''' <summary>Air leakage at the heating condition (set by the calculation).</summary>
        Public Property InfiltrationWinter As JAirLoad
            Get
                Return m_InfiltrationWinter
            End Get
            Set(value As JAirLoad)
                m_InfiltrationWinter = value
            End Set
        End Property

        ''' <summary>Air leakage at the cooling condition (set by the calculation).</summary>
        Public Property InfiltrationSummer As JAirLoad
            Get
                Return m_InfiltrationSummer
            End Get
            Set(value As JAirLoad)
                m_InfiltrationSummer = value
            End Set
        End Property

        ''' <summary>Ventilation air at the heating condition.</summary>
        Public Property VentilationWinter As JAirLoad
            Get
                Return m_VentilationWinter
            End Get
            Set(value As JAirLoad)
                m_VentilationWinter = value
            End Set
        End Property

        ''' <summary>The room's load (set by the calculation).</summary>
        Public Property ZoneLoad As JZoneLoad
            Get
                Return m_ZoneLoad
            End Get
            Set(value As JZoneLoad)
                m_ZoneLoad = value
            End Set
        End Property

        ''' <summary>The room's own internal gains; Nothing to share the house's occupants.</summary>
        Public Property InternalLoads As JInternalLoadsRoomSettings
            Get
                Return m_InternalLoads
            End Get
            Set(value As JInternalLoadsRoomSettings)
                m_InternalLoads = value
            End Set
        End Property

#End Region

        ''' <summary>Windows of the room's walls.</summary>
        Public ReadOnly Property Windows As JWindowCollection
            Get
                Return m_Walls.AllWindows
            End Get
        End Property

        ''' <summary>Skylights of the room's ceilings.</summary>
        Public ReadOnly Property Skylights As JSkylightCollection
            Get
                Dim c As New JSkylightCollection
                For Each ce In m_Ceilings
                    For Each s In ce.SkyLights
                        c.Add(s)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>Supply air to carry the room's heating load: sensible / (1.1 × ACF × supply temperature rise); zero for rooms not heated by forced air (set by the calculation).</summary>
        Public Property EstimatedHeatingCFM As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero

        ''' <summary>Supply air to carry the room's sensible cooling load (set by the calculation).</summary>
        Public Property EstimatedCoolingCFM As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero

        ''' <summary>Floor area times average height.</summary>
        Public ReadOnly Property Volume As Measure(Of UnitVolume)
            Get
                Return (SI.M2(m_Area) * SI.M(m_AverageHeight)) * UnitVolume.Meters3
            End Get
        End Property
    End Class

    ''' <summary>Rooms.</summary>
    Public Class JRoomCollection
        Inherits System.Collections.ObjectModel.Collection(Of JRoom)

        ''' <summary>The rooms' loads summed.</summary>
        Public ReadOnly Property ZoneLoad As JZoneLoad
            Get
                Dim z As New JZoneLoad
                For Each r In Me
                    If r.ZoneLoad IsNot Nothing Then z.Add(r.ZoneLoad)
                Next
                Return z
            End Get
        End Property

        ''' <summary>Every door of the rooms.</summary>
        Public ReadOnly Property AllDoors As JDoorCollection
            Get
                Return AllWalls().AllDoors
            End Get
        End Property

        ''' <summary>Every window of the rooms.</summary>
        Public ReadOnly Property AllWindows As JWindowCollection
            Get
                Return AllWalls().AllWindows
            End Get
        End Property

        ''' <summary>Every floor of the rooms.</summary>
        Public ReadOnly Property AllFloors As JFloorCollection
            Get
                Dim c As New JFloorCollection
                For Each r In Me
                    For Each x In r.Floors
                        c.Add(x)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>Every ceiling of the rooms.</summary>
        Public ReadOnly Property AllCeilings As JCeilingCollection
            Get
                Dim c As New JCeilingCollection
                For Each r In Me
                    For Each x In r.Ceilings
                        c.Add(x)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>Every skylight of the rooms.</summary>
        Public ReadOnly Property AllSkylights As JSkylightCollection
            Get
                Dim c As New JSkylightCollection
                For Each r In Me
                    For Each x In r.Skylights
                        c.Add(x)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>Heated rooms not heated by forced air.</summary>
        Public ReadOnly Property NonDuctHeatedRooms As JRoomCollection
            Get
                Dim c As New JRoomCollection
                For Each r In Me
                    If r.IsHeated AndAlso Not r.AirHeated Then c.Add(r)
                Next
                Return c
            End Get
        End Property

        ''' <summary>Every wall below grade of the rooms.</summary>
        Public ReadOnly Property BelowGradeWalls As JWallBelowGradeCollection
            Get
                Dim c As New JWallBelowGradeCollection
                For Each r In Me
                    For Each w In r.BelowGradeWalls
                        c.Add(w)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>The heated rooms.</summary>
        Public ReadOnly Property HeatedRooms As JRoomCollection
            Get
                Dim c As New JRoomCollection
                For Each r In Me
                    If r.IsHeated Then c.Add(r)
                Next
                Return c
            End Get
        End Property

        ''' <summary>The cooled rooms.</summary>
        Public ReadOnly Property CooledRooms As JRoomCollection
            Get
                Dim c As New JRoomCollection
                For Each r In Me
                    If r.IsCooled Then c.Add(r)
                Next
                Return c
            End Get
        End Property

        ''' <summary>Volume of the rooms above grade: area × (height − depth below grade), not below zero.</summary>
        Public ReadOnly Property TotalVolumeAboveGrade As Measure(Of UnitVolume)
            Get
                Return Me.Sum(Function(r) SI.M2(r.Area) * Math.Max(0, SI.M(r.AverageHeight) - SI.M(r.AverageDepthBelowGrade))) * UnitVolume.Meters3
            End Get
        End Property

        ''' <summary>Heating supply air of the rooms.</summary>
        Public ReadOnly Property EstimatedHeatingCFM As Measure(Of UnitVolumetricFlowRate)
            Get
                Return Me.Sum(Function(r) r.EstimatedHeatingCFM.ConvertTo(UnitVolumetricFlowRate.CFM)) * UnitVolumetricFlowRate.CFM
            End Get
        End Property

        ''' <summary>Cooling supply air of the rooms.</summary>
        Public ReadOnly Property EstimatedCoolingCFM As Measure(Of UnitVolumetricFlowRate)
            Get
                Return Me.Sum(Function(r) r.EstimatedCoolingCFM.ConvertTo(UnitVolumetricFlowRate.CFM)) * UnitVolumetricFlowRate.CFM
            End Get
        End Property

        ''' <summary>Sum of the rooms' floor areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Return Me.Sum(Function(r) SI.M2(r.Area)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>Range of the rooms' heating design temperatures (rooms with one).</summary>
        Public ReadOnly Property IndoorHeatingTempRange As JTemperatureRange
            Get
                Return Range(Me.Select(Function(r) r.TempHeating))
            End Get
        End Property

        ''' <summary>Range of the rooms' cooling design temperatures (rooms with one).</summary>
        Public ReadOnly Property IndoorCoolingTempRange As JTemperatureRange
            Get
                Return Range(Me.Select(Function(r) r.TempCooling))
            End Get
        End Property

        Private Shared Function Range(temps As IEnumerable(Of Measure(Of UnitTemperature))) As JTemperatureRange
            Dim list = temps.Where(Function(t) t IsNot Nothing).ToList
            If list.Count = 0 Then Return New JTemperatureRange(Nothing, Nothing)
            Return New JTemperatureRange(list.OrderBy(Function(t) SI.C(t)).First, list.OrderBy(Function(t) SI.C(t)).Last)
        End Function

        ''' <summary>Every wall above grade of the rooms.</summary>
        Public Function AllWalls() As JWallCollection
            Dim c As New JWallCollection
            For Each r In Me
                For Each w In r.Walls
                    c.Add(w)
                Next
            Next
            Return c
        End Function
    End Class

    ''' <summary>One level of the house and its rooms.</summary>
    Public Class JFloorplan
        Private m_Name As String = ""
        Private m_ID As String = ""
        Private m_Rooms As New JRoomCollection

        ''' <summary>Name of the level.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Key of the drawing the level comes from.</summary>
        Public Property ID As String
            Get
                Return m_ID
            End Get
            Set(value As String)
                m_ID = value
            End Set
        End Property

        ''' <summary>Rooms of the level.</summary>
        Public ReadOnly Property Rooms As JRoomCollection
            Get
                Return m_Rooms
            End Get
        End Property

        ''' <summary>Floor area of the level's rooms.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Return m_Rooms.Sum(Function(r) SI.M2(r.Area)) * UnitArea.Meters2
            End Get
        End Property
    End Class

    ''' <summary>Levels of the house.</summary>
    Public Class JFloorplanCollection
        Inherits System.Collections.ObjectModel.Collection(Of JFloorplan)

        ''' <summary>True where a level has this ID.</summary>
        Public Overloads Function Contains(id As String) As Boolean
            Return Me.Any(Function(f) f.ID = id)
        End Function

        ''' <summary>The level with this ID; throws where there is none.</summary>
        Default Public Overloads ReadOnly Property Item(id As String) As JFloorplan
            Get
                For Each f In Me
                    If f.ID = id Then Return f
                Next
                Throw New KeyNotFoundException("No level with ID '" & id & "'.")
            End Get
        End Property

        ''' <summary>Adds a new empty level and returns it.</summary>
        Public Function AddNew(name As String, id As String) As JFloorplan
            Dim f As New JFloorplan With {.Name = name, .ID = id}
            Add(f)
            Return f
        End Function
    End Class

    ''' <summary>
    ''' Design weather of the site.
    ''' </summary>
    Public Class JLocation

#Region "Fields"
        Private m_Name As String = ""
        Private m_HeatingDryBulb As Measure(Of UnitTemperature)
        Private m_CoolingDryBulb As Measure(Of UnitTemperature)
        Private m_WebBulb As Measure(Of UnitTemperature)
        Private m_Latitude As Double
        Private m_Elevation As Measure(Of UnitLength)
        Private m_DailyRange As DailyRange = DailyRange.Medium
#End Region

#Region "Properties"
        ''' <summary>Name of the place.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Outdoor heating design temperature.</summary>
        Public Property HeatingDryBulb As Measure(Of UnitTemperature)
            Get
                Return m_HeatingDryBulb
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_HeatingDryBulb = value
            End Set
        End Property

        ''' <summary>Outdoor cooling design temperature.</summary>
        Public Property CoolingDryBulb As Measure(Of UnitTemperature)
            Get
                Return m_CoolingDryBulb
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CoolingDryBulb = value
            End Set
        End Property

        ''' <summary>Coincident wet bulb temperature.</summary>
        Public Property WebBulb As Measure(Of UnitTemperature)
            Get
                Return m_WebBulb
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_WebBulb = value
            End Set
        End Property

        ''' <summary>Latitude, degrees north.</summary>
        Public Property Latitude As Double
            Get
                Return m_Latitude
            End Get
            Set(value As Double)
                m_Latitude = value
            End Set
        End Property

        ''' <summary>Altitude above sea level.</summary>
        Public Property Elevation As Measure(Of UnitLength)
            Get
                Return m_Elevation
            End Get
            Set(value As Measure(Of UnitLength))
                m_Elevation = value
            End Set
        End Property

        ''' <summary>Summer daily temperature range class.</summary>
        Public Property DailyRange As DailyRange
            Get
                Return m_DailyRange
            End Get
            Set(value As DailyRange)
                m_DailyRange = value
            End Set
        End Property

#End Region

        ''' <summary>Air pressure at the site's elevation (standard atmosphere), kPa.</summary>
        Private Function PressureKPa() As Double
            Dim z = If(m_Elevation Is Nothing, 0, m_Elevation.ConvertTo(UnitLength.Meters))
            Return 101.325 * Math.Pow(1 - 0.0000225577 * z, 5.2559)
        End Function

        ''' <summary>Humidity ratio (kg/kg) at a temperature and relative humidity (fraction).</summary>
        Private Function HumidityRatio(celsius As Double, rh As Double) As Double
            Dim pws = If(celsius < 0, 0.6112 * Math.Exp(22.46 * celsius / (272.62 + celsius)), 0.6112 * Math.Exp(17.62 * celsius / (243.12 + celsius)))
            Dim pw = Math.Max(0, Math.Min(1, rh)) * pws
            Return 0.622 * pw / (PressureKPa() - pw)
        End Function

        ''' <summary>
        ''' Moisture the cooling must remove from outdoor air, grains per pound: the outdoor
        ''' humidity ratio at the design dry and wet bulb, W = ((2501 − 2.326 twb) Ws(twb) − 1.006 (tdb − twb)) / (2501 + 1.86 tdb − 4.186 twb),
        ''' less the indoor one at <paramref name="indoorRhPercent"/>, × 7000. Zero with no wet bulb.
        ''' </summary>
        Public Function GrainsDifference_Summer(indoor As Measure(Of UnitTemperature), indoorRhPercent As Double) As Double
            If m_CoolingDryBulb Is Nothing OrElse m_WebBulb Is Nothing Then Return 0
            Dim tdb = m_CoolingDryBulb.ConvertTo(UnitTemperature.Celcius), twb = m_WebBulb.ConvertTo(UnitTemperature.Celcius)
            Dim wsWb = HumidityRatio(twb, 1)
            Dim wOut = ((2501 - 2.326 * twb) * wsWb - 1.006 * (tdb - twb)) / (2501 + 1.86 * tdb - 4.186 * twb)
            Dim wIn = HumidityRatio(indoor.ConvertTo(UnitTemperature.Celcius), indoorRhPercent / 100)
            Return 7000 * (wOut - wIn)
        End Function

        ''' <summary>
        ''' Moisture humidification must add to outdoor air, grains per pound: the indoor humidity
        ''' ratio at <paramref name="indoorRhPercent"/> less that of saturated air at the heating design temperature, × 7000.
        ''' </summary>
        Public Function GrainsDifference_Winter(indoor As Measure(Of UnitTemperature), indoorRhPercent As Double) As Double
            If m_HeatingDryBulb Is Nothing Then Return 0
            Dim wOut = HumidityRatio(m_HeatingDryBulb.ConvertTo(UnitTemperature.Celcius), 1)
            Dim wIn = HumidityRatio(indoor.ConvertTo(UnitTemperature.Celcius), indoorRhPercent / 100)
            Return 7000 * (wIn - wOut)
        End Function
    End Class

    ''' <summary>
    ''' Air leakage of the house by the Manual J air change method.
    ''' </summary>
    <Serializable()>
    Public Class JInfiltration

#Region "Fields"
        Private m_FireplaceCategory As JFireplaceCategory = JFireplaceCategory.Average
        Private m_BlowerDoorData As JBlowerDoorData = New JBlowerDoorData
        Private m_MaxACH50 As Measure(Of UnitRate) = 0.0 * UnitRate.PerHour
        Private m_InfiltrationMethod As InfiltrationMethod
        Private m_MaxACH As Double
        Private m_ExposureCategory As InfiltrationExposures
        Private m_ConstructionCategory As ConstructionTightness = ConstructionTightness.Average
        Private m_Storeys As Integer = 1
        Private m_WindShielding As WindShielding = WindShielding.Light
        Private m_NumFirePlaces As Integer
#End Region

#Region "Properties"
        ''' <summary>Envelope tightness.</summary>
        Public Property ConstructionCategory As ConstructionTightness
            Get
                Return m_ConstructionCategory
            End Get
            Set(value As ConstructionTightness)
                m_ConstructionCategory = value
            End Set
        End Property

        ''' <summary>Storeys above grade.</summary>
        Public Property Storeys As Integer
            Get
                Return m_Storeys
            End Get
            Set(value As Integer)
                m_Storeys = value
            End Set
        End Property

        ''' <summary>Wind shielding of the house.</summary>
        Public Property WindShielding As WindShielding
            Get
                Return m_WindShielding
            End Get
            Set(value As WindShielding)
                m_WindShielding = value
            End Set
        End Property

        ''' <summary>Fireplaces; each adds the leakage of its category (construction tightness method).</summary>
        Public Property NumFirePlaces As Integer
            Get
                Return m_NumFirePlaces
            End Get
            Set(value As Integer)
                m_NumFirePlaces = value
            End Set
        End Property

        ''' <summary>Whether the inputs describe a whole house or one floor of a multi-unit building.</summary>
        Public Property ExposureCategory As InfiltrationExposures
            Get
                Return m_ExposureCategory
            End Get
            Set(value As InfiltrationExposures)
                m_ExposureCategory = value
            End Set
        End Property

        ''' <summary>How the leakage is estimated.</summary>
        Public Property InfiltrationMethod As InfiltrationMethod
            Get
                Return m_InfiltrationMethod
            End Get
            Set(value As InfiltrationMethod)
                m_InfiltrationMethod = value
            End Set
        End Property

        ''' <summary>Upper limit of the air change rates; 0 for none.</summary>
        Public Property MaxACH As Double
            Get
                Return m_MaxACH
            End Get
            Set(value As Double)
                m_MaxACH = value
            End Set
        End Property

        ''' <summary>How tight the fireplaces are.</summary>
        Public Property FireplaceCategory As JFireplaceCategory
            Get
                Return m_FireplaceCategory
            End Get
            Set(value As JFireplaceCategory)
                m_FireplaceCategory = value
            End Set
        End Property

        ''' <summary>Blower door test of the house (for the blower door method).</summary>
        Public Property BlowerDoorData As JBlowerDoorData
            Get
                Return m_BlowerDoorData
            End Get
            Set(value As JBlowerDoorData)
                m_BlowerDoorData = value
            End Set
        End Property

        ''' <summary>Air changes at 50 Pa the house is built to (for the ASHRAE 2017 method).</summary>
        Public Property MaxACH50 As Measure(Of UnitRate)
            Get
                Return m_MaxACH50
            End Get
            Set(value As Measure(Of UnitRate))
                m_MaxACH50 = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Air changes per hour at the heating condition: the tightness class's rate (0.21 tight to
        ''' 0.77 loose) scaled for stack height (×1.1 for two storeys, ×1.2 for three or more) and
        ''' wind shielding (×1.2 unshielded down to ×0.8 heavily shielded).
        ''' </summary>
        Public ReadOnly Property WinterACH As Double
            Get
                Dim baseAch() As Double = {0.21, 0.35, 0.49, 0.63, 0.77}
                Return Capped(baseAch(CInt(m_ConstructionCategory)) * StoreyFactor() * ShieldingFactor())
            End Get
        End Property

        ''' <summary>Air changes per hour at the cooling condition (about half the winter rates: 0.11 to 0.39).</summary>
        Public ReadOnly Property SummerACH As Double
            Get
                Dim baseAch() As Double = {0.11, 0.18, 0.25, 0.32, 0.39}
                Return Capped(baseAch(CInt(m_ConstructionCategory)) * StoreyFactor() * ShieldingFactor())
            End Get
        End Property

        Private Function Capped(ach As Double) As Double
            Return If(m_MaxACH > 0, Math.Min(ach, m_MaxACH), ach)
        End Function

        Private Function StoreyFactor() As Double
            If m_Storeys >= 3 Then Return 1.2
            If m_Storeys = 2 Then Return 1.1
            Return 1.0
        End Function

        Private Function ShieldingFactor() As Double
            Dim f() As Double = {1.2, 1.1, 1.0, 0.9, 0.8}
            Return f(CInt(m_WindShielding))
        End Function

        ''' <summary>
        ''' Design air changes per hour of a house of <paramref name="volume"/> (ft³) for the chosen
        ''' method: construction tightness rates plus the fireplaces' leakage (10, 20 or 30 CFM each
        ''' winter, half in summer); or, from air changes at 50 Pa (a blower door test C·50ⁿ CFM, or
        ''' the ACH50 the house is built to), ACH50 / N with N 18.5, 14.8, 13.0 and 11.5 for one to
        ''' four storeys over the wind shielding factor, the summer rate 0.51 of the winter one.
        ''' The cap applies to all.
        ''' </summary>
        Public Function DesignAirChanges(volume As Double, winter As Boolean) As Double
            Dim ach As Double
            Select Case m_InfiltrationMethod
                Case InfiltrationMethod.Method2, InfiltrationMethod.AshraeFundementals2017
                    Dim ach50 As Double
                    If m_InfiltrationMethod = InfiltrationMethod.Method2 Then
                        ach50 = If(volume > 0, m_BlowerDoorData.CFM50 * 60 / volume, 0)
                    Else
                        ach50 = If(m_MaxACH50 Is Nothing, 0, m_MaxACH50.ConvertTo(UnitRate.PerHour))
                    End If
                    Dim n() As Double = {18.5, 14.8, 13.0, 11.5}
                    Dim storeyN = n(Math.Max(0, Math.Min(3, m_Storeys - 1)))
                    ach = ach50 / storeyN * ShieldingFactor() * If(winter, 1.0, 0.51)
                    Return If(m_MaxACH > 0, Math.Min(ach, m_MaxACH), ach)
                Case Else
                    ach = If(winter, WinterACH, SummerACH)
                    Dim perFireplace() As Double = {10, 20, 30}
                    Dim cfm = Math.Max(0, m_NumFirePlaces) * perFireplace(CInt(m_FireplaceCategory)) * If(winter, 1.0, 0.5)
                    If volume > 0 Then ach += cfm * 60 / volume
                    Return If(m_MaxACH > 0, Math.Min(ach, m_MaxACH), ach)
            End Select
        End Function

        ''' <summary>A copy of the settings.</summary>
        Public Function Clone() As JInfiltration
            Return DirectCast(MemberwiseClone(), JInfiltration)
        End Function
    End Class

    ''' <summary>
    ''' The house as the Manual J calculation sees it: site, design conditions, air leakage, levels and rooms.
    ''' </summary>
    Public Class JBuilding

#Region "Fields"
        Private m_Flags As JFlagCollection = New JFlagCollection
        Private m_RoomLoadMethod As JLoadMethod = JLoadMethod.Peak
        Private m_InfiltrationFall As JAirLoad = New JAirLoad
        Private m_CodeFreshAirRequirements As JCodeFreshAirRequirements = New JCodeFreshAirRequirements
        Private m_DuctSystems As JDuctSystemCollection = New JDuctSystemCollection
        Private m_InternalLoadsMode As JLoadScope = JLoadScope.Room
        Private m_InternalLoadsBlock As JInternalLoadsBlockSettings = New JInternalLoadsBlockSettings
        Private m_HotWaterPipes As JHotWaterPipingCollection = New JHotWaterPipingCollection
        Private m_HeatingSystem As JHeatingSystem = New JHeatingSystem
        Private m_CoolingSystem As JCoolingSystem = New JCoolingSystem
        Private m_ProjectName As String = ""
        Private m_ProjectNumber As String = ""
        Private m_ProjectLocation As String = ""
        Private m_LocationData As JLocation = New JLocation
        Private m_SoilType As JSoilType = JSoilType.Average
        Private m_Infiltration As JInfiltration = New JInfiltration
        Private m_HeatingDesignTemp As Measure(Of UnitTemperature) = 70.0 * UnitTemperature.Fahernheit
        Private m_CoolingDesignTemp As Measure(Of UnitTemperature) = 75.0 * UnitTemperature.Fahernheit
        Private m_HeatingHumidity_Per As Double
        Private m_CoolingHumidity_Per As Double = 50
        Private m_NumOccupants As Integer
        Private m_AutoRotationForMaxSolarGain As Boolean
        Private m_Floorplans As JFloorplanCollection = New JFloorplanCollection
        Private m_InfiltrationWinter As JAirLoad = New JAirLoad
        Private m_InfiltrationSummer As JAirLoad = New JAirLoad
#End Region

#Region "Properties"
        ''' <summary>Project name.</summary>
        Public Property ProjectName As String
            Get
                Return m_ProjectName
            End Get
            Set(value As String)
                m_ProjectName = value
            End Set
        End Property

        ''' <summary>Project number.</summary>
        Public Property ProjectNumber As String
            Get
                Return m_ProjectNumber
            End Get
            Set(value As String)
                m_ProjectNumber = value
            End Set
        End Property

        ''' <summary>Project address.</summary>
        Public Property ProjectLocation As String
            Get
                Return m_ProjectLocation
            End Get
            Set(value As String)
                m_ProjectLocation = value
            End Set
        End Property

        ''' <summary>Design weather of the site.</summary>
        Public Property LocationData As JLocation
            Get
                Return m_LocationData
            End Get
            Set(value As JLocation)
                m_LocationData = value
            End Set
        End Property

        ''' <summary>Soil around the foundation.</summary>
        Public Property SoilType As JSoilType
            Get
                Return m_SoilType
            End Get
            Set(value As JSoilType)
                m_SoilType = value
            End Set
        End Property

        ''' <summary>Air leakage of the house.</summary>
        Public Property Infiltration As JInfiltration
            Get
                Return m_Infiltration
            End Get
            Set(value As JInfiltration)
                m_Infiltration = value
            End Set
        End Property

        ''' <summary>Indoor heating design temperature.</summary>
        Public Property HeatingDesignTemp As Measure(Of UnitTemperature)
            Get
                Return m_HeatingDesignTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_HeatingDesignTemp = value
            End Set
        End Property

        ''' <summary>Indoor cooling design temperature.</summary>
        Public Property CoolingDesignTemp As Measure(Of UnitTemperature)
            Get
                Return m_CoolingDesignTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_CoolingDesignTemp = value
            End Set
        End Property

        ''' <summary>Indoor relative humidity kept in winter, percent.</summary>
        Public Property HeatingHumidity_Per As Double
            Get
                Return m_HeatingHumidity_Per
            End Get
            Set(value As Double)
                m_HeatingHumidity_Per = value
            End Set
        End Property

        ''' <summary>Indoor relative humidity kept in summer, percent.</summary>
        Public Property CoolingHumidity_Per As Double
            Get
                Return m_CoolingHumidity_Per
            End Get
            Set(value As Double)
                m_CoolingHumidity_Per = value
            End Set
        End Property

        ''' <summary>Moisture added to winter outdoor air to reach the indoor humidity (the location's, at the indoor heating temperature and humidity), grains per pound; 0 with no humidification.</summary>
        Public ReadOnly Property HeatingGrainsDifference_Winter As Double
            Get
                Return If(m_HeatingSystem.IncludeHumidification, m_LocationData.GrainsDifference_Winter(m_HeatingDesignTemp, m_HeatingHumidity_Per), 0)
            End Get
        End Property

        ''' <summary>Moisture removed from summer outdoor air to reach the indoor humidity (the location's, at the indoor cooling temperature and humidity), grains per pound.</summary>
        Public ReadOnly Property CoolingGrainsDifference_Summer As Double
            Get
                Return m_LocationData.GrainsDifference_Summer(m_CoolingDesignTemp, m_CoolingHumidity_Per)
            End Get
        End Property

        ''' <summary>Occupants; shared between cooled rooms by floor area where rooms give none.</summary>
        Public Property NumOccupants As Integer
            Get
                Return m_NumOccupants
            End Get
            Set(value As Integer)
                m_NumOccupants = value
            End Set
        End Property

        ''' <summary>True to turn the house to the orientation with the largest cooling load.</summary>
        Public Property AutoRotationForMaxSolarGain As Boolean
            Get
                Return m_AutoRotationForMaxSolarGain
            End Get
            Set(value As Boolean)
                m_AutoRotationForMaxSolarGain = value
            End Set
        End Property

        ''' <summary>Levels of the house.</summary>
        Public ReadOnly Property Floorplans As JFloorplanCollection
            Get
                Return m_Floorplans
            End Get
        End Property

        ''' <summary>The house's air leakage at the heating condition (set by the calculation).</summary>
        Public Property InfiltrationWinter As JAirLoad
            Get
                Return m_InfiltrationWinter
            End Get
            Set(value As JAirLoad)
                m_InfiltrationWinter = value
            End Set
        End Property

        ''' <summary>The house's air leakage at the cooling condition (set by the calculation).</summary>
        Public Property InfiltrationSummer As JAirLoad
            Get
                Return m_InfiltrationSummer
            End Get
            Set(value As JAirLoad)
                m_InfiltrationSummer = value
            End Set
        End Property

        ''' <summary>Heating equipment and its ventilation.</summary>
        Public Property HeatingSystem As JHeatingSystem
            Get
                Return m_HeatingSystem
            End Get
            Set(value As JHeatingSystem)
                m_HeatingSystem = value
            End Set
        End Property

        ''' <summary>Cooling equipment and its ventilation.</summary>
        Public Property CoolingSystem As JCoolingSystem
            Get
                Return m_CoolingSystem
            End Get
            Set(value As JCoolingSystem)
                m_CoolingSystem = value
            End Set
        End Property

        ''' <summary>Hot water pipe runs outside the conditioned space; their loss is a load on the heating system.</summary>
        Public Property HotWaterPipes As JHotWaterPipingCollection
            Get
                Return m_HotWaterPipes
            End Get
            Set(value As JHotWaterPipingCollection)
                m_HotWaterPipes = value
            End Set
        End Property

        ''' <summary>Block: the house's internal gains are shared among cooled rooms by floor area; otherwise each room's own.</summary>
        Public Property InternalLoadsMode As JLoadScope
            Get
                Return m_InternalLoadsMode
            End Get
            Set(value As JLoadScope)
                m_InternalLoadsMode = value
            End Set
        End Property

        ''' <summary>The house's internal gains, used in Block mode.</summary>
        Public Property InternalLoadsBlock As JInternalLoadsBlockSettings
            Get
                Return m_InternalLoadsBlock
            End Get
            Set(value As JInternalLoadsBlockSettings)
                m_InternalLoadsBlock = value
            End Set
        End Property

        ''' <summary>Duct systems; their losses are shared among the forced air rooms they serve.</summary>
        Public Property DuctSystems As JDuctSystemCollection
            Get
                Return m_DuctSystems
            End Get
            Set(value As JDuctSystemCollection)
                m_DuctSystems = value
            End Set
        End Property

        ''' <summary>Fresh air the building code requires; the default ventilation rate is at least this.</summary>
        Public Property CodeFreshAirRequirements As JCodeFreshAirRequirements
            Get
                Return m_CodeFreshAirRequirements
            End Get
            Set(value As JCodeFreshAirRequirements)
                m_CodeFreshAirRequirements = value
            End Set
        End Property

        ''' <summary>Which cooling load the room figures show.</summary>
        Public Property RoomLoadMethod As JLoadMethod
            Get
                Return m_RoomLoadMethod
            End Get
            Set(value As JLoadMethod)
                m_RoomLoadMethod = value
            End Set
        End Property

        ''' <summary>The house's air leakage at the fall condition (set by the calculation).</summary>
        Public Property InfiltrationFall As JAirLoad
            Get
                Return m_InfiltrationFall
            End Get
            Set(value As JAirLoad)
                m_InfiltrationFall = value
            End Set
        End Property

        ''' <summary>What the last calculation found worth telling (set by the calculation).</summary>
        Public ReadOnly Property Flags As JFlagCollection
            Get
                Return m_Flags
            End Get
        End Property

#End Region

        ''' <summary>Every room of every level.</summary>
        Public ReadOnly Property AllRooms As JRoomCollection
            Get
                Dim c As New JRoomCollection
                For Each f In m_Floorplans
                    For Each r In f.Rooms
                        c.Add(r)
                    Next
                Next
                Return c
            End Get
        End Property

        ''' <summary>Same as <see cref="AllRooms"/>.</summary>
        Public ReadOnly Property Rooms As JRoomCollection
            Get
                Return AllRooms
            End Get
        End Property

        ''' <summary>Heating temperature difference: indoor minus outdoor design temperature.</summary>
        Public ReadOnly Property HTD As Measure(Of UnitTemperatureDiff)
            Get
                Return (SI.C(m_HeatingDesignTemp) - SI.C(m_LocationData.HeatingDryBulb)) * UnitTemperatureDiff.Celcius
            End Get
        End Property

        ''' <summary>Cooling temperature difference: outdoor design minus indoor temperature.</summary>
        Public ReadOnly Property CTD As Measure(Of UnitTemperatureDiff)
            Get
                If m_LocationData.CoolingDryBulb Is Nothing Then Return UnitTemperatureDiff.Zero
                Return (SI.C(m_LocationData.CoolingDryBulb) - SI.C(m_CoolingDesignTemp)) * UnitTemperatureDiff.Celcius
            End Get
        End Property

        ''' <summary>Heated rooms grouped by heating zone.</summary>
        Public ReadOnly Property HeatingZones As JZoneCollection
            Get
                Return JZoneCollection.Group(AllRooms.Where(Function(r) r.IsHeated), Function(r) r.HeatingZone)
            End Get
        End Property

        ''' <summary>Cooled rooms grouped by cooling zone.</summary>
        Public ReadOnly Property CoolingZones As JZoneCollection
            Get
                Return JZoneCollection.Group(AllRooms.Where(Function(r) r.IsCooled), Function(r) r.CoolingZone)
            End Get
        End Property

        ''' <summary>The load of the whole house: every room's load summed, with the hot water piping loss.</summary>
        Public Function ZoneLoad() As JZoneLoad
            Dim z As New JZoneLoad
            For Each r In AllRooms
                If r.ZoneLoad IsNot Nothing Then z.Add(r.ZoneLoad)
            Next
            z.Winter.PipingLoad = (z.Winter.PipingLoad.ConvertTo(UnitPower.Btu_per_Hour) + m_HotWaterPipes.TotalHeatLoss.ConvertTo(UnitPower.Btu_per_Hour)) * UnitPower.Btu_per_Hour
            Return z
        End Function
    End Class

End Namespace
