Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>How the heat lost through foundations (basement walls, slabs) is worked out.</summary>
    Public Enum FoundationLossModel
        ''' <summary>The CSA F280 method.</summary>
        CSA
        ''' <summary>One-dimensional conduction through the foundation layers.</summary>
        OneDimensional
        ''' <summary>Perimeter heat loss of a slab on grade.</summary>
        SlabOnGrade
        ''' <summary>The foundation factors of the early 1980s tables.</summary>
        Early1980s
        ''' <summary>A foundation factor per length of exposed perimeter.</summary>
        FoundationFactor
        ''' <summary>Average values for foundations by grade.</summary>
        AVFG
        ''' <summary>The CSA method, option 2.</summary>
        CSA_Option_2
        ''' <summary>Foundation losses typed in.</summary>
        ManualInput
        ''' <summary>Ground heat transfer of the ISO 13370 method.</summary>
        ISO13070
        ''' <summary>The basement and slab tables of the earlier CSA F280-M90.</summary>
        CSALegacy
        ''' <summary>The below-grade and slab heat transfer of Manual J.</summary>
        ManualJ
        ''' <summary>The foundation losses of a commercial building.</summary>
        Commercial
        ''' <summary>The European ground heat transfer model.</summary>
        DeBeerMacroEU
        ''' <summary>The CSA F280-12 foundations (the names the callers give <see cref="CSA"/>).</summary>
        CSA2012 = CSA
        CSA_F280_12 = CSA
        ''' <summary>The names the callers give <see cref="CSALegacy"/>.</summary>
        CSA_F280_90 = CSALegacy
        Legacy = CSALegacy
        ''' <summary>Basement and slab tables mapped onto CSA F280-12 foundations, worked out by <see cref="CSA"/>.</summary>
        MappedBasement = CSA
        ''' <summary>The foundation losses of a residential building, worked out by <see cref="CSA"/> (the model new projects take).</summary>
        Residential = CSA
        ''' <summary>The standard method of the basement and slab tables with a soil factor (the names the callers give <see cref="Early1980s"/>).</summary>
        Standard = Early1980s
        StandardMethod = Early1980s
    End Enum

    ''' <summary>
    ''' The heat loss design values a project starts from: the design location, the heat loss method,
    ''' indoor temperatures and humidities, soil temperature and the unit loads of manual input.
    ''' Temperatures are kept in °F, unit loads in Btu/h·ft².
    ''' </summary>
    <Serializable()>
    Public Class DesignDefaults
        Inherits CADObjectBase

#Region "Fields"
        Protected m_Document As CADDocument
        Private m_DesignLocation As DesignLocation
        Private m_HeatlossMethodID As String = Global.Belderio.HeatLoss.ManualJ.ManualJ.MethodID
        Private m_IsManualHeatloss As Boolean
        Private m_IsCommercialMode As Boolean
        Private m_FoundationLossModel As FoundationLossModel = FoundationLossModel.CSA
        Private m_IncludeCoolingLoad As Boolean
        Private m_IsAutoBacklossEnabled As Boolean = True
        Private m_AutoRotateForMaxSolarGain As Boolean
        Private m_CSAAirFlowCalculationsEnabled As Boolean
        Private m_HeatingTypeID As String = HeatingType.Radiant.ID
        Private m_RoomTempAboveGrade As Double = 70
        Private m_RoomTempBasement As Double = 65
        Private m_RoomCoolingTempAboveGrade As Double = 75
        Private m_RoomCoolingTempBasement As Double = 75
        Private m_SoilTemperature As Double = 50
        Private m_Cooling_DewPoint As Double = 55
        Private m_IndoorHumidityPercent_Heating As Double = 30
        Private m_IndoorHumidityPercent_Cooling As Double = 50
        Private m_UnitLoadAboveGrade As Double = 20
        Private m_UnitLoadBasement As Double = 15
        Private m_UnitLoadCooling As Double = 15
        Private m_ManualJ As New ManualJDesignSettings
        Private m_CSASettings As New CSASettings
#End Region

        ''' <summary>The document these values belong to, or Nothing for program-wide defaults.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property

        ''' <summary>Puts these values in a document.</summary>
        Friend Sub AttachDocument(ByVal document As CADDocument)
            m_Document = document
        End Sub

#Region "Method and location"
        ''' <summary>The weather station whose design temperatures the loads are worked out for.</summary>
        Public Property DesignLocation As DesignLocation
            Get
                Return m_DesignLocation
            End Get
            Set(value As DesignLocation)
                m_DesignLocation = value
            End Set
        End Property

        ''' <summary>The heat loss method (its MethodID); loads typed in by the plain manual method get no automatic back loss.</summary>
        Public Property HeatlossMethodID As String
            Get
                Return m_HeatlossMethodID
            End Get
            Set(value As String)
                m_HeatlossMethodID = value
                m_IsAutoBacklossEnabled = value <> Global.Belderio.HeatLoss.Manual.Manual.MethodID
            End Set
        End Property

        ''' <summary>True when room loads are typed in rather than worked out: the heat loss method is a user entered one.</summary>
        Public Property IsManualHeatloss As Boolean
            Get
                Return m_IsManualHeatloss OrElse m_HeatlossMethodID = Global.Belderio.HeatLoss.Manual.Manual.MethodID OrElse m_HeatlossMethodID = "MANUAL_A"
            End Get
            Set(value As Boolean)
                m_IsManualHeatloss = value
            End Set
        End Property

        ''' <summary>True for a commercial building.</summary>
        Public Property IsCommercialMode As Boolean
            Get
                Return m_IsCommercialMode
            End Get
            Set(value As Boolean)
                m_IsCommercialMode = value
            End Set
        End Property

        ''' <summary>How foundation losses are worked out.</summary>
        Public Property FoundationLossModel As FoundationLossModel
            Get
                Return m_FoundationLossModel
            End Get
            Set(value As FoundationLossModel)
                m_FoundationLossModel = value
            End Set
        End Property

        ''' <summary>Whether cooling loads are worked out as well.</summary>
        Public Property IncludeCoolingLoad As Boolean
            Get
                Return m_IncludeCoolingLoad
            End Get
            Set(value As Boolean)
                m_IncludeCoolingLoad = value
            End Set
        End Property

        ''' <summary>Whether the heat lost downward from radiant panels is added automatically: not under the user entered method (its loads are typed in whole).</summary>
        Public Property IsAutoBacklossEnabled As Boolean
            Get
                Return m_IsAutoBacklossEnabled AndAlso m_HeatlossMethodID <> Global.Belderio.HeatLoss.Manual.Manual.MethodID
            End Get
            Set(value As Boolean)
                m_IsAutoBacklossEnabled = value
            End Set
        End Property

        ''' <summary>Whether the building is turned to the orientation of greatest solar gain.</summary>
        Public Property AutoRotateForMaxSolarGain As Boolean
            Get
                Return m_AutoRotateForMaxSolarGain
            End Get
            Set(value As Boolean)
                m_AutoRotateForMaxSolarGain = value
            End Set
        End Property

        ''' <summary>Whether CSA air flow calculations are done.</summary>
        Public Property CSAAirFlowCalculationsEnabled As Boolean
            Get
                Return m_CSAAirFlowCalculationsEnabled
            End Get
            Set(value As Boolean)
                m_CSAAirFlowCalculationsEnabled = value
            End Set
        End Property

        ''' <summary>The main heating type of the building.</summary>
        Public Property HeatingType As HeatingType
            Get
                Return HeatingType.FromID(m_HeatingTypeID)
            End Get
            Set(value As HeatingType)
                m_HeatingTypeID = If(value Is Nothing, Nothing, value.ID)
            End Set
        End Property
#End Region

#Region "Indoor and soil conditions"
        ''' <summary>The heating design temperature of rooms above grade.</summary>
        Public Property RoomTempAboveGrade As Measure(Of UnitTemperature)
            Get
                Return Temp(m_RoomTempAboveGrade)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_RoomTempAboveGrade = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The heating design temperature of basement rooms.</summary>
        Public Property RoomTempBasement As Measure(Of UnitTemperature)
            Get
                Return Temp(m_RoomTempBasement)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_RoomTempBasement = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The cooling design temperature of rooms above grade.</summary>
        Public Property RoomCoolingTempAboveGrade As Measure(Of UnitTemperature)
            Get
                Return Temp(m_RoomCoolingTempAboveGrade)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_RoomCoolingTempAboveGrade = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The cooling design temperature of basement rooms.</summary>
        Public Property RoomCoolingTempBasement As Measure(Of UnitTemperature)
            Get
                Return Temp(m_RoomCoolingTempBasement)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_RoomCoolingTempBasement = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The temperature of the soil around the foundation.</summary>
        Public Property SoilTemperature As Measure(Of UnitTemperature)
            Get
                Return Temp(m_SoilTemperature)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_SoilTemperature = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The indoor dew point in cooling (no cooled surface may be colder).</summary>
        Public Property Cooling_DewPoint As Measure(Of UnitTemperature)
            Get
                Return Temp(m_Cooling_DewPoint)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_Cooling_DewPoint = value.ConvertTo(UnitTemperature.Fahernheit)
            End Set
        End Property

        ''' <summary>The indoor relative humidity in heating, in percent.</summary>
        Public Property IndoorHumidityPercent_Heating As Double
            Get
                Return m_IndoorHumidityPercent_Heating
            End Get
            Set(value As Double)
                m_IndoorHumidityPercent_Heating = value
            End Set
        End Property

        ''' <summary>The indoor relative humidity in cooling, in percent.</summary>
        Public Property IndoorHumidityPercent_Cooling As Double
            Get
                Return m_IndoorHumidityPercent_Cooling
            End Get
            Set(value As Double)
                m_IndoorHumidityPercent_Cooling = value
            End Set
        End Property
#End Region

#Region "Method settings"
        ''' <summary>The Manual J settings (ventilation, internal loads, systems, duct systems).</summary>
        Public Property ManualJ As ManualJDesignSettings
            Get
                If m_ManualJ Is Nothing Then m_ManualJ = New ManualJDesignSettings
                Return m_ManualJ
            End Get
            Set(value As ManualJDesignSettings)
                m_ManualJ = value
            End Set
        End Property

        ''' <summary>The CSA settings (soil, water table, occupants, summary sheet).</summary>
        Public Property CSASettings As CSASettings
            Get
                If m_CSASettings Is Nothing Then m_CSASettings = New CSASettings
                Return m_CSASettings
            End Get
            Set(value As CSASettings)
                m_CSASettings = value
            End Set
        End Property
#End Region

        #Region "Unit loads"
        ''' <summary>The heating load per floor area of rooms above grade, for manual loads.</summary>
        Public Property UnitLoadAboveGrade As Measure(Of UnitPowerFlux)
            Get
                Return m_UnitLoadAboveGrade * UnitPowerFlux.Btu_per_Hour_per_ft2
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                m_UnitLoadAboveGrade = value.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2)
            End Set
        End Property

        ''' <summary>The heating load per floor area of basement rooms, for manual loads.</summary>
        Public Property UnitLoadBasement As Measure(Of UnitPowerFlux)
            Get
                Return m_UnitLoadBasement * UnitPowerFlux.Btu_per_Hour_per_ft2
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                m_UnitLoadBasement = value.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2)
            End Set
        End Property

        ''' <summary>The cooling load per floor area, for manual loads.</summary>
        Public Property UnitLoadCooling As Measure(Of UnitPowerFlux)
            Get
                Return m_UnitLoadCooling * UnitPowerFlux.Btu_per_Hour_per_ft2
            End Get
            Set(value As Measure(Of UnitPowerFlux))
                m_UnitLoadCooling = value.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2)
            End Set
        End Property
#End Region

        ''' <summary>A copy of these values, in no document.</summary>
        Public Function Clone() As DesignDefaults
            Dim c = DirectCast(MemberwiseClone(), DesignDefaults)
            c.m_Document = Nothing
            c.m_ManualJ = ManualJ.Clone()
            CloneSystems(c)
            Return c
        End Function

        Private Shared Function Temp(ByVal fahrenheit As Double) As Measure(Of UnitTemperature)
            Return New Measure(Of UnitTemperature)(fahrenheit, UnitTemperature.Fahernheit)
        End Function

    End Class

    ''' <summary>
    ''' A project's own design values: the defaults it started from, as changed for it, plus what
    ''' only a project has (drawing only, north angle, calculations switched off).
    ''' </summary>
    <Serializable()>
    Public Class DesignSettings
        Inherits DesignDefaults

#Region "Fields"
        Private m_DrawingOnly As Boolean
        Private m_NorthAngleDegrees As Double
        Private m_DisableAutoCalcs As Boolean
        Private m_ExcludeLoadAndSystemCalculations As Boolean
        Private m_Disclaimer As String = ""
#End Region

        ''' <summary>True when the project is a drawing only: no loads or design worked out.</summary>
        Public Property DrawingOnly As Boolean
            Get
                Return m_DrawingOnly
            End Get
            Set(value As Boolean)
                m_DrawingOnly = value
            End Set
        End Property

        ''' <summary>The angle of north on the drawing, in degrees counter-clockwise from up.</summary>
        Public Property NorthAngleDegrees As Double
            Get
                Return m_NorthAngleDegrees
            End Get
            Set(value As Double)
                m_NorthAngleDegrees = value
            End Set
        End Property

        ''' <summary>True while loads and the design are not to be worked out after each change.</summary>
        Public Property DisableAutoCalcs As Boolean
            Get
                Return m_DisableAutoCalcs
            End Get
            Set(value As Boolean)
                m_DisableAutoCalcs = value
            End Set
        End Property

        ''' <summary>True when loads and system values are left out of the project.</summary>
        Public Property ExcludeLoadAndSystemCalculations As Boolean
            Get
                Return m_ExcludeLoadAndSystemCalculations
            End Get
            Set(value As Boolean)
                m_ExcludeLoadAndSystemCalculations = value
            End Set
        End Property

        ''' <summary>The disclaimer printed on the project's reports.</summary>
        Public Property Disclaimer As String
            Get
                Return m_Disclaimer
            End Get
            Set(value As String)
                m_Disclaimer = value
            End Set
        End Property

        ''' <summary>A copy of these settings, in no document.</summary>
        Public Shadows Function Clone() As DesignSettings
            Return DirectCast(MyBase.Clone(), DesignSettings)
        End Function

    End Class

End Namespace
