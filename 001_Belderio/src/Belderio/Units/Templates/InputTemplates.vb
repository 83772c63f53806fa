Namespace Belderio.Units.Templates

    ''' <summary>
    ''' The input templates of the heat loss and design inputs, built when read in the unit system
    ''' of the display templates, so each caller gets its own copy to change. Limits are the same
    ''' physical range in both unit systems.
    ''' </summary>
    Public Class InputTemplates

#Region "Fields"
        Private ReadOnly m_Templates As UnitTemplates
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Input templates in the unit system of templates.
        ''' </summary>
        Public Sub New(ByVal templates As UnitTemplates)
            m_Templates = templates
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The display templates these follow.</summary>
        Public ReadOnly Property DisplayTemplates As UnitTemplates
            Get
                Return m_Templates
            End Get
        End Property

        ''' <summary>The unit system values are typed in.</summary>
        Public ReadOnly Property UnitSystem As UnitSystem
            Get
                Return m_Templates.UnitSystem
            End Get
        End Property

        Private Function Make(Of TUnit As Unit)(ByVal imperialUnit As TUnit, ByVal imperialFormat As String, ByVal metricUnit As TUnit, ByVal metricFormat As String, ByVal min As Measure(Of TUnit), ByVal max As Measure(Of TUnit)) As MeasureInputTemplate(Of TUnit)
            Dim result As MeasureInputTemplate(Of TUnit)
            If UnitSystem = UnitSystem.Metric Then
                result = New MeasureInputTemplate(Of TUnit)(metricUnit, metricFormat)
            Else
                result = New MeasureInputTemplate(Of TUnit)(imperialUnit, imperialFormat)
            End If
            result.Min = min
            result.Max = max
            Return result
        End Function

        ''' <summary>A heat loss or load: Btu_per_Hour (#,##0) or Watts (#,##0).</summary>
        Public ReadOnly Property HeatLossTemplate As MeasureInputTemplate(Of UnitPower)
            Get
                Return Make(UnitPower.Btu_per_Hour, "#,##0", UnitPower.Watts, "#,##0", 0 * UnitPower.Btu_per_Hour, 10000000 * UnitPower.Btu_per_Hour)
            End Get
        End Property

        ''' <summary>A heat loss or output per area: Btu_per_Hour_per_ft2 (0.0) or Watts_Per_m2 (0).</summary>
        Public ReadOnly Property UnitLoadTemplate As MeasureInputTemplate(Of UnitPowerFlux)
            Get
                Return Make(UnitPowerFlux.Btu_per_Hour_per_ft2, "0.0", UnitPowerFlux.Watts_Per_m2, "0", 0 * UnitPowerFlux.Btu_per_Hour_per_ft2, 1000 * UnitPowerFlux.Btu_per_Hour_per_ft2)
            End Get
        End Property

        ''' <summary>A room area: Feet2 (#,##0) or Meters2 (#,##0.0).</summary>
        Public ReadOnly Property RoomAreaInputTemplate As MeasureInputTemplate(Of UnitArea)
            Get
                Return Make(UnitArea.Feet2, "#,##0", UnitArea.Meters2, "#,##0.0", 1 * UnitArea.Feet2, 1000000 * UnitArea.Feet2)
            End Get
        End Property

        ''' <summary>An area that may be zero: Feet2 (#,##0) or Meters2 (#,##0.0).</summary>
        Public ReadOnly Property AreaInputTemplateAllowZero As MeasureInputTemplate(Of UnitArea)
            Get
                Return Make(UnitArea.Feet2, "#,##0", UnitArea.Meters2, "#,##0.0", 0 * UnitArea.Feet2, 1000000 * UnitArea.Feet2)
            End Get
        End Property

        ''' <summary>A skylight area: Feet2 (0.0) or Meters2 (0.00).</summary>
        Public ReadOnly Property SkylightAreaInputTemplate As MeasureInputTemplate(Of UnitArea)
            Get
                Return Make(UnitArea.Feet2, "0.0", UnitArea.Meters2, "0.00", 0 * UnitArea.Feet2, 10000 * UnitArea.Feet2)
            End Get
        End Property

        ''' <summary>A room volume: Feet3 (#,##0) or Meters3 (#,##0.0).</summary>
        Public ReadOnly Property RoomVolumeInputTemplate As MeasureInputTemplate(Of UnitVolume)
            Get
                Return Make(UnitVolume.Feet3, "#,##0", UnitVolume.Meters3, "#,##0.0", 0 * UnitVolume.Feet3, 10000000 * UnitVolume.Feet3)
            End Get
        End Property

        ''' <summary>A ventilation air flow: CFM (0) or Liters_Per_s (0.0).</summary>
        Public ReadOnly Property VentilationTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate)
            Get
                Return Make(UnitVolumetricFlowRate.CFM, "0", UnitVolumetricFlowRate.Liters_Per_s, "0.0", 0 * UnitVolumetricFlowRate.CFM, 100000 * UnitVolumetricFlowRate.CFM)
            End Get
        End Property

        ''' <summary>The air flow of a duct: CFM (0) or Liters_Per_s (0).</summary>
        Public ReadOnly Property AirDuctCalculator_AirFlowTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate)
            Get
                Return Make(UnitVolumetricFlowRate.CFM, "0", UnitVolumetricFlowRate.Liters_Per_s, "0", 1 * UnitVolumetricFlowRate.CFM, 100000 * UnitVolumetricFlowRate.CFM)
            End Get
        End Property

        ''' <summary>The friction rate of a duct: IWC_per_100ft (0.00) or Pa_per_m (0.00).</summary>
        Public ReadOnly Property AirDuctCalculator_FrictionRateTemplate As MeasureInputTemplate(Of UnitFrictionRate)
            Get
                Return Make(UnitFrictionRate.IWC_per_100ft, "0.00", UnitFrictionRate.Pa_per_m, "0.00", 0.01 * UnitFrictionRate.IWC_per_100ft, 1 * UnitFrictionRate.IWC_per_100ft)
            End Get
        End Property

        ''' <summary>Air changes per hour: PerHour (0.00) or PerHour (0.00).</summary>
        Public ReadOnly Property AirChangesInputTemplate As MeasureInputTemplate(Of UnitRate)
            Get
                Return Make(UnitRate.PerHour, "0.00", UnitRate.PerHour, "0.00", 0 * UnitRate.PerHour, 50 * UnitRate.PerHour)
            End Get
        End Property

        ''' <summary>A room's heating design temperature: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property RoomHeatingTemperatureInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Return Make(UnitTemperature.Fahernheit, "0", UnitTemperature.Celcius, "0.0", 40 * UnitTemperature.Fahernheit, 100 * UnitTemperature.Fahernheit)
            End Get
        End Property

        ''' <summary>A room's cooling design temperature: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property RoomCoolingTemperatureInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Return Make(UnitTemperature.Fahernheit, "0", UnitTemperature.Celcius, "0.0", 50 * UnitTemperature.Fahernheit, 100 * UnitTemperature.Fahernheit)
            End Get
        End Property

        ''' <summary>A heating design temperature: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property HeatingDesignTemperatureInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Return Make(UnitTemperature.Fahernheit, "0", UnitTemperature.Celcius, "0.0", -75 * UnitTemperature.Fahernheit, 150 * UnitTemperature.Fahernheit)
            End Get
        End Property

        ''' <summary>An outdoor heating design temperature: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property OutdoorHeatingDesignTemperatureInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Return Make(UnitTemperature.Fahernheit, "0", UnitTemperature.Celcius, "0.0", -75 * UnitTemperature.Fahernheit, 100 * UnitTemperature.Fahernheit)
            End Get
        End Property

        ''' <summary>An outdoor cooling design temperature: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property OutdoorCoolingTempTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Return Make(UnitTemperature.Fahernheit, "0", UnitTemperature.Celcius, "0.0", 32 * UnitTemperature.Fahernheit, 130 * UnitTemperature.Fahernheit)
            End Get
        End Property

        ''' <summary>A soil temperature: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property SoilTemperatureInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Return Make(UnitTemperature.Fahernheit, "0", UnitTemperature.Celcius, "0.0", -40 * UnitTemperature.Fahernheit, 100 * UnitTemperature.Fahernheit)
            End Get
        End Property

        ''' <summary>The temperature beyond a partition on its hot side: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property HotPartitionTemperatureInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Return Make(UnitTemperature.Fahernheit, "0", UnitTemperature.Celcius, "0.0", -75 * UnitTemperature.Fahernheit, 150 * UnitTemperature.Fahernheit)
            End Get
        End Property

        ''' <summary>The temperature beyond a partition on its cold side: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property ColdPartitionTemperatureInputTemplate As MeasureInputTemplate(Of UnitTemperature)
            Get
                Return Make(UnitTemperature.Fahernheit, "0", UnitTemperature.Celcius, "0.0", -75 * UnitTemperature.Fahernheit, 150 * UnitTemperature.Fahernheit)
            End Get
        End Property

        ''' <summary>The temperature rise across heating equipment: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property CSAEquipmentDeltaTInputTemplate As MeasureInputTemplate(Of UnitTemperatureDiff)
            Get
                Return Make(UnitTemperatureDiff.Fahernheit, "0", UnitTemperatureDiff.Celcius, "0.0", 0 * UnitTemperatureDiff.Fahernheit, 200 * UnitTemperatureDiff.Fahernheit)
            End Get
        End Property

        ''' <summary>An insulation R-value: R (0.0) or RSI (0.00).</summary>
        Public ReadOnly Property InsulationInputTemplate As MeasureInputTemplate(Of UnitRValue)
            Get
                Return Make(UnitRValue.R, "0.0", UnitRValue.RSI, "0.00", 0.01 * UnitRValue.R, 100 * UnitRValue.R)
            End Get
        End Property

        ''' <summary>An insulation R-value that may be zero: R (0.0) or RSI (0.00).</summary>
        Public ReadOnly Property InsulationInputTemplateAllowZero As MeasureInputTemplate(Of UnitRValue)
            Get
                Return Make(UnitRValue.R, "0.0", UnitRValue.RSI, "0.00", 0 * UnitRValue.R, 100 * UnitRValue.R)
            End Get
        End Property

        ''' <summary>A U-value: U (0.000) or USI (0.000).</summary>
        Public ReadOnly Property InsulationInputTemplate_U As MeasureInputTemplate(Of UnitUValue)
            Get
                Return Make(UnitUValue.U, "0.000", UnitUValue.USI, "0.000", 0.001 * UnitUValue.U, 10 * UnitUValue.U)
            End Get
        End Property

        ''' <summary>The thermal conductivity of a slab or soil: k_SI (0.00) or k_SI (0.00).</summary>
        Public ReadOnly Property SlabThermalConductivityTemplate As MeasureInputTemplate(Of UnitThermalConductivity)
            Get
                Return Make(UnitThermalConductivity.k_SI, "0.00", UnitThermalConductivity.k_SI, "0.00", 0.01 * UnitThermalConductivity.k_SI, 10 * UnitThermalConductivity.k_SI)
            End Get
        End Property

        ''' <summary>An exposed edge length: Feet (0.0) or Meters (0.00).</summary>
        Public ReadOnly Property ExposedLengthInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0.0", UnitLength.Meters, "0.00", 0 * UnitLength.Feet, 10000 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>An exposed wall length: Feet (0.0) or Meters (0.00).</summary>
        Public ReadOnly Property ExposedWallLengthInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0.0", UnitLength.Meters, "0.00", 0 * UnitLength.Feet, 10000 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>A length: Feet (0.0) or Meters (0.00).</summary>
        Public ReadOnly Property GenericLengthTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0.0", UnitLength.Meters, "0.00", 0 * UnitLength.Feet, 100000 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>A distance: Feet (0.0) or Meters (0.00).</summary>
        Public ReadOnly Property DistanceLengthTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0.0", UnitLength.Meters, "0.00", 0 * UnitLength.Feet, 100000 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>A pipe length: Feet (0) or Meters (0.0).</summary>
        Public ReadOnly Property PipeLengthTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0", UnitLength.Meters, "0.0", 0.1 * UnitLength.Feet, 100000 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>A pipe length that may be zero: Feet (0) or Meters (0.0).</summary>
        Public ReadOnly Property PipeLengthTemplateAllowZero As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0", UnitLength.Meters, "0.0", 0 * UnitLength.Feet, 100000 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>A basement width: Feet (0.0) or Meters (0.00).</summary>
        Public ReadOnly Property BasementWidthInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0.0", UnitLength.Meters, "0.00", 0 * UnitLength.Feet, 1000 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>A ceiling height: Feet (0.0) or Meters (0.00).</summary>
        Public ReadOnly Property CeilingHeightInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0.0", UnitLength.Meters, "0.00", 1 * UnitLength.Feet, 100 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>A height above the floor: Feet (0.0) or Meters (0.00).</summary>
        Public ReadOnly Property HeightAboveFloorInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0.0", UnitLength.Meters, "0.00", 0 * UnitLength.Feet, 100 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>A depth below grade: Feet (0.0) or Meters (0.00).</summary>
        Public ReadOnly Property DepthBelowGradeInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Feet, "0.0", UnitLength.Meters, "0.00", 0 * UnitLength.Feet, 100 * UnitLength.Feet)
            End Get
        End Property

        ''' <summary>A door width: Inches (0) or Millimeters (0).</summary>
        Public ReadOnly Property DoorWidthInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Inches, "0", UnitLength.Millimeters, "0", 1 * UnitLength.Inches, 240 * UnitLength.Inches)
            End Get
        End Property

        ''' <summary>A wall thickness: Inches (0.0) or Millimeters (0).</summary>
        Public ReadOnly Property WallThicknessInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Inches, "0.0", UnitLength.Millimeters, "0", 0 * UnitLength.Inches, 48 * UnitLength.Inches)
            End Get
        End Property

        ''' <summary>A slab thickness: Inches (0.0) or Millimeters (0).</summary>
        Public ReadOnly Property SlabThicknessTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Inches, "0.0", UnitLength.Millimeters, "0", 0 * UnitLength.Inches, 48 * UnitLength.Inches)
            End Get
        End Property

        ''' <summary>A joist spacing: Inches (0) or Millimeters (0).</summary>
        Public ReadOnly Property JoistSpacingInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return Make(UnitLength.Inches, "0", UnitLength.Millimeters, "0", 1 * UnitLength.Inches, 48 * UnitLength.Inches)
            End Get
        End Property

#End Region

    End Class

End Namespace
