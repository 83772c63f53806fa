Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>Kind of ventilation at the heating condition.</summary>
    Public Enum HeatingVentilationType
        <Description("Exhaust only")> Exhaust = 0
        <Description("Supply only")> Supply = 1
        <Description("Heat recovery ventilator")> HRV = 2
        <Description("Energy recovery ventilator")> ERV = 3
        <Description("Heat recovery")> Heatrecovery = 4
        <Description("Recovery")> Recovery = 5
        <Description("Integrated with the air handler")> Integrated = 6
        <Description("Isolated system")> IsolatedSystem = 7
        <Description("Into the return")> [Return] = 8
    End Enum

    ''' <summary>Kind of ventilation at the cooling condition.</summary>
    Public Enum CoolingVentilationType
        <Description("Exhaust only")> Exhaust = 0
        <Description("Supply only")> Supply = 1
        <Description("Heat recovery ventilator")> HRV = 2
        <Description("Energy recovery ventilator")> ERV = 3
        <Description("Heat recovery")> Heatrecovery = 4
        <Description("Recovery")> Recovery = 5
        <Description("Integrated with the air handler")> Integrated = 6
        <Description("Isolated system")> IsolatedSystem = 7
        <Description("Into the return")> [Return] = 8
        <Description("Enthalpy recovery")> Enthalpy = 9
        <Description("Keep humidity out")> KeepHumidityOut = 10
        <Description("Sensible and latent recovery")> SensAndLat = 11
        <Description("Total recovery")> TotalRecovery = 12
    End Enum

    ''' <summary>Kind of cooling equipment.</summary>
    Public Enum CoolingSystemType
        <Description("Central air conditioner")> CentralAir = 0
        <Description("Heat pump")> HeatPump = 1
        <Description("Ductless")> Ductless = 2
    End Enum

    ''' <summary>
    ''' Mechanical ventilation at a design condition: the outdoor air rates, the recovery
    ''' efficiencies, and the load of that air.
    ''' </summary>
    Public MustInherit Class JVentilation

#Region "Fields"
        Private m_UseDefaultVentilation As Boolean
        Private m_Rate As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        Private m_VentilatorRate As Measure(Of UnitVolumetricFlowRate)
        Private m_Exhaust As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        Private m_SER_Percent As Double
        Private m_LER_Percent As Double
        Private m_VentExitTemp As Measure(Of UnitTemperature)
        Private m_ExitGrains As Double
        Private m_DefaultVentilationRate As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
#End Region

#Region "Properties"
        ''' <summary>True to ventilate at the default rate the calculation works out.</summary>
        Public Property UseDefaultVentilation As Boolean
            Get
                Return m_UseDefaultVentilation
            End Get
            Set(value As Boolean)
                m_UseDefaultVentilation = value
            End Set
        End Property

        ''' <summary>Outdoor air rate.</summary>
        Public Property Rate As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_Rate
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_Rate = value
            End Set
        End Property

        ''' <summary>Air through the recovery ventilator; Nothing for all of the rate.</summary>
        Public Property VentilatorRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_VentilatorRate
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_VentilatorRate = value
            End Set
        End Property

        ''' <summary>Air exhausted.</summary>
        Public Property Exhaust As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_Exhaust
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_Exhaust = value
            End Set
        End Property

        ''' <summary>Sensible recovery efficiency, percent.</summary>
        Public Property SER_Percent As Double
            Get
                Return m_SER_Percent
            End Get
            Set(value As Double)
                m_SER_Percent = value
            End Set
        End Property

        ''' <summary>Latent recovery efficiency, percent.</summary>
        Public Property LER_Percent As Double
            Get
                Return m_LER_Percent
            End Get
            Set(value As Double)
                m_LER_Percent = value
            End Set
        End Property

        ''' <summary>Temperature of the air leaving the ventilator, where given.</summary>
        Public Property VentExitTemp As Measure(Of UnitTemperature)
            Get
                Return m_VentExitTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_VentExitTemp = value
            End Set
        End Property

        ''' <summary>Moisture of the air leaving the ventilator, grains per pound.</summary>
        Public Property ExitGrains As Double
            Get
                Return m_ExitGrains
            End Get
            Set(value As Double)
                m_ExitGrains = value
            End Set
        End Property

        ''' <summary>Default outdoor air rate (set by the calculation).</summary>
        Public Property DefaultVentilationRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_DefaultVentilationRate
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_DefaultVentilationRate = value
            End Set
        End Property

        ''' <summary>The name of the kind of ventilation (the member of the condition's enum).</summary>
        Protected MustOverride ReadOnly Property VentilationTypeName As String

#End Region

        ''' <summary>True for ventilators that recover heat (and, for the enthalpy kinds, moisture) from the exhaust.</summary>
        Public ReadOnly Property IsRecovery As Boolean
            Get
                Select Case VentilationTypeName
                    Case "HRV", "ERV", "Heatrecovery", "Recovery", "Enthalpy", "TotalRecovery", "SensAndLat", "Integrated"
                        Return True
                End Select
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Outdoor air brought in: the ventilator's rate, or the exhaust where more is exhausted
        ''' than supplied (the difference leaks in).
        ''' </summary>
        Public ReadOnly Property TotalOutdoorAirRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim r = If(m_Rate Is Nothing, 0, m_Rate.ConvertTo(UnitVolumetricFlowRate.CFM))
                Dim ex = If(m_Exhaust Is Nothing, 0, m_Exhaust.ConvertTo(UnitVolumetricFlowRate.CFM))
                Return Math.Max(r, ex) * UnitVolumetricFlowRate.CFM
            End Get
        End Property

        ''' <summary>
        ''' Sensible and latent load of the outdoor air for a temperature and moisture difference
        ''' (°F, grains per pound): 1.1·ACF·CFM·ΔT and 0.68·ACF·CFM·Δgr, the ventilator's flow
        ''' reduced by its sensible and latent recovery, air beyond it at full load.
        ''' </summary>
        Public Function AirLoad(deltaF As Double, deltaGrains As Double, acf As Double) As JAirLoad
            Dim total = TotalOutdoorAirRate.ConvertTo(UnitVolumetricFlowRate.CFM)
            Dim through = If(IsRecovery, Math.Min(total, If(m_VentilatorRate Is Nothing, total, m_VentilatorRate.ConvertTo(UnitVolumetricFlowRate.CFM))), 0)
            Dim rest = total - through
            Dim ser = If(IsRecovery, Math.Max(0, Math.Min(100, m_SER_Percent)) / 100, 0)
            Dim ler = If(IsRecovery, Math.Max(0, Math.Min(100, m_LER_Percent)) / 100, 0)
            Dim sens = 1.1 * acf * Math.Max(0, deltaF) * (through * (1 - ser) + rest)
            Dim lat = 0.68 * acf * Math.Max(0, deltaGrains) * (through * (1 - ler) + rest)
            Return New JAirLoad With {.Sensible = sens * UnitPower.Btu_per_Hour, .Latent = lat * UnitPower.Btu_per_Hour, .NetFlow = total * UnitVolumetricFlowRate.CFM}
        End Function
    End Class


    ''' <summary>
    ''' Mechanical ventilation at the heating condition.
    ''' </summary>
    Public Class JHeatingVentilation
        Inherits JVentilation

#Region "Fields"
        Private m_VentilationType As HeatingVentilationType
        Private m_Load As JAirLoad = New JAirLoad
#End Region

#Region "Properties"
        ''' <summary>Kind of ventilation.</summary>
        Public Property VentilationType As HeatingVentilationType
            Get
                Return m_VentilationType
            End Get
            Set(value As HeatingVentilationType)
                m_VentilationType = value
            End Set
        End Property

        ''' <summary>Load of the outdoor air at the heating condition (set by the calculation).</summary>
        Public Property Load As JAirLoad
            Get
                Return m_Load
            End Get
            Set(value As JAirLoad)
                m_Load = value
            End Set
        End Property

#End Region

        Protected Overrides ReadOnly Property VentilationTypeName As String
            Get
                Return m_VentilationType.ToString
            End Get
        End Property

        ''' <summary>A copy of the settings.</summary>
        Public Function Clone() As JHeatingVentilation
            Return DirectCast(MemberwiseClone(), JHeatingVentilation)
        End Function
    End Class

    ''' <summary>
    ''' Mechanical ventilation at the cooling condition.
    ''' </summary>
    Public Class JCoolingVentilation
        Inherits JVentilation

#Region "Fields"
        Private m_VentilationType As CoolingVentilationType
        Private m_LoadSummer As JAirLoad = New JAirLoad
        Private m_LoadFall As JAirLoad = New JAirLoad
#End Region

#Region "Properties"
        ''' <summary>Kind of ventilation.</summary>
        Public Property VentilationType As CoolingVentilationType
            Get
                Return m_VentilationType
            End Get
            Set(value As CoolingVentilationType)
                m_VentilationType = value
            End Set
        End Property

        ''' <summary>Load of the outdoor air at the summer condition (set by the calculation).</summary>
        Public Property LoadSummer As JAirLoad
            Get
                Return m_LoadSummer
            End Get
            Set(value As JAirLoad)
                m_LoadSummer = value
            End Set
        End Property

        ''' <summary>Load of the outdoor air at the fall condition (set by the calculation).</summary>
        Public Property LoadFall As JAirLoad
            Get
                Return m_LoadFall
            End Get
            Set(value As JAirLoad)
                m_LoadFall = value
            End Set
        End Property

#End Region

        Protected Overrides ReadOnly Property VentilationTypeName As String
            Get
                Return m_VentilationType.ToString
            End Get
        End Property

        ''' <summary>A copy of the settings.</summary>
        Public Function Clone() As JCoolingVentilation
            Return DirectCast(MemberwiseClone(), JCoolingVentilation)
        End Function
    End Class

    ''' <summary>
    ''' The heating equipment's settings Manual J needs.
    ''' </summary>
    Public Class JHeatingSystem

#Region "Fields"
        Private m_HumidityLoad As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Ventilation As JHeatingVentilation = New JHeatingVentilation
        Private m_SizingMode As AirHandlerSizingMode
        Private m_TotalCFM As Measure(Of UnitVolumetricFlowRate)
        Private m_DesignDeltaT As Measure(Of UnitTemperatureDiff)
        Private m_IncludeHumidification As Boolean
        Private m_AtmosphericCombustion As Boolean
        Private m_AtmosphericCombustionLoad As Measure(Of UnitPower) = UnitPower.Zero
#End Region

#Region "Properties"
        ''' <summary>Ventilation at the heating condition.</summary>
        Public Property Ventilation As JHeatingVentilation
            Get
                Return m_Ventilation
            End Get
            Set(value As JHeatingVentilation)
                m_Ventilation = value
            End Set
        End Property

        ''' <summary>How the supply air is sized.</summary>
        Public Property SizingMode As AirHandlerSizingMode
            Get
                Return m_SizingMode
            End Get
            Set(value As AirHandlerSizingMode)
                m_SizingMode = value
            End Set
        End Property

        ''' <summary>Supply air entered.</summary>
        Public Property TotalCFM As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_TotalCFM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_TotalCFM = value
            End Set
        End Property

        ''' <summary>Supply air temperature rise.</summary>
        Public Property DesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return m_DesignDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_DesignDeltaT = value
            End Set
        End Property

        ''' <summary>True to count the latent load of humidifying outdoor air.</summary>
        Public Property IncludeHumidification As Boolean
            Get
                Return m_IncludeHumidification
            End Get
            Set(value As Boolean)
                m_IncludeHumidification = value
            End Set
        End Property

        ''' <summary>True where an atmospheric burner draws indoor air.</summary>
        Public Property AtmosphericCombustion As Boolean
            Get
                Return m_AtmosphericCombustion
            End Get
            Set(value As Boolean)
                m_AtmosphericCombustion = value
            End Set
        End Property

        ''' <summary>Load of the combustion air drawn in.</summary>
        Public Property AtmosphericCombustionLoad As Measure(Of UnitPower)
            Get
                Return m_AtmosphericCombustionLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_AtmosphericCombustionLoad = value
            End Set
        End Property

        ''' <summary>Latent load of humidifying the outdoor air (set by the calculation where humidification is included).</summary>
        Public Property HumidityLoad As Measure(Of UnitPower)
            Get
                Return m_HumidityLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_HumidityLoad = value
            End Set
        End Property

        ''' <summary>Water the humidifier evaporates: the humidity load over 1060 Btu/lb.</summary>
        Public ReadOnly Property HumidityWaterFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim lbPerHour = m_HumidityLoad.ConvertTo(UnitPower.Btu_per_Hour) / 1060.0
                Return (lbPerHour * 24 / 8.34) * UnitVolumetricFlowRate.GallonsUS_Per_Day
            End Get
        End Property

#End Region
    End Class

    ''' <summary>
    ''' The cooling equipment's settings Manual J needs.
    ''' </summary>
    Public Class JCoolingSystem

#Region "Fields"
        Private m_CFMPerSqFt As Double = 1.0
        Private m_Ventilation As JCoolingVentilation = New JCoolingVentilation
        Private m_CoolingSystemType As CoolingSystemType
        Private m_SizingMode As AirHandlerSizingMode
        Private m_TotalCFM As Measure(Of UnitVolumetricFlowRate)
        Private m_DesignDeltaT As Measure(Of UnitTemperatureDiff)
        Private m_AutoCalculateCoolingDeltaT As Boolean
        Private m_BlowerPower As Measure(Of UnitPower) = UnitPower.Zero
        Private m_IncludeBlowerPower As Boolean
#End Region

#Region "Properties"
        ''' <summary>Ventilation at the cooling condition.</summary>
        Public Property Ventilation As JCoolingVentilation
            Get
                Return m_Ventilation
            End Get
            Set(value As JCoolingVentilation)
                m_Ventilation = value
            End Set
        End Property

        ''' <summary>Kind of cooling equipment.</summary>
        Public Property CoolingSystemType As CoolingSystemType
            Get
                Return m_CoolingSystemType
            End Get
            Set(value As CoolingSystemType)
                m_CoolingSystemType = value
            End Set
        End Property

        ''' <summary>How the supply air is sized.</summary>
        Public Property SizingMode As AirHandlerSizingMode
            Get
                Return m_SizingMode
            End Get
            Set(value As AirHandlerSizingMode)
                m_SizingMode = value
            End Set
        End Property

        ''' <summary>Supply air entered.</summary>
        Public Property TotalCFM As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_TotalCFM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_TotalCFM = value
            End Set
        End Property

        ''' <summary>Supply air temperature drop.</summary>
        Public Property DesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return m_DesignDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_DesignDeltaT = value
            End Set
        End Property

        ''' <summary>True to work the supply air temperature drop out.</summary>
        Public Property AutoCalculateCoolingDeltaT As Boolean
            Get
                Return m_AutoCalculateCoolingDeltaT
            End Get
            Set(value As Boolean)
                m_AutoCalculateCoolingDeltaT = value
            End Set
        End Property

        ''' <summary>Heat of the blower motor.</summary>
        Public Property BlowerPower As Measure(Of UnitPower)
            Get
                Return m_BlowerPower
            End Get
            Set(value As Measure(Of UnitPower))
                m_BlowerPower = value
            End Set
        End Property

        ''' <summary>True to add the blower heat to the cooling load.</summary>
        Public Property IncludeBlowerPower As Boolean
            Get
                Return m_IncludeBlowerPower
            End Get
            Set(value As Boolean)
                m_IncludeBlowerPower = value
            End Set
        End Property

        ''' <summary>Supply air per square foot of cooled floor the blower is sized with.</summary>
        Public Property CFMPerSqFt As Double
            Get
                Return m_CFMPerSqFt
            End Get
            Set(value As Double)
                m_CFMPerSqFt = value
            End Set
        End Property

#End Region
    End Class

End Namespace
