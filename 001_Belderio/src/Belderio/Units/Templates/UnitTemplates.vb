Namespace Belderio.Units.Templates

    ''' <summary>
    ''' The templates values are shown with in one unit system: imperial shows ft, in, °F, Btu/h;
    ''' metric shows m, mm, °C, W.
    ''' </summary>
    Public Class UnitTemplates

#Region "Fields"
        Private ReadOnly m_UnitSystem As UnitSystem
#End Region

#Region "Constructors"
        ''' <summary>
        ''' The templates of unitSystem.
        ''' </summary>
        Public Sub New(ByVal unitSystem As UnitSystem)
            m_UnitSystem = unitSystem
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The unit system the templates show.</summary>
        Public ReadOnly Property UnitSystem As UnitSystem
            Get
                Return m_UnitSystem
            End Get
        End Property

        ''' <summary>Room and floor areas: Feet2 (#,##0) or Meters2 (#,##0.0).</summary>
        Public ReadOnly Property AreaTemplate As MeasureTemplate(Of UnitArea)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitArea)(UnitArea.Meters2, "#,##0.0")
                Return New MeasureTemplate(Of UnitArea)(UnitArea.Feet2, "#,##0")
            End Get
        End Property

        ''' <summary>Heat losses and loads: Btu_per_Hour (#,##0) or Watts (#,##0).</summary>
        Public ReadOnly Property HeatlossTemplate As MeasureTemplate(Of UnitPower)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitPower)(UnitPower.Watts, "#,##0")
                Return New MeasureTemplate(Of UnitPower)(UnitPower.Btu_per_Hour, "#,##0")
            End Get
        End Property

        ''' <summary>Heat losses and outputs per area: Btu_per_Hour_per_ft2 (0.0) or Watts_Per_m2 (0).</summary>
        Public ReadOnly Property UnitHeatLossTemplate As MeasureTemplate(Of UnitPowerFlux)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitPowerFlux)(UnitPowerFlux.Watts_Per_m2, "0")
                Return New MeasureTemplate(Of UnitPowerFlux)(UnitPowerFlux.Btu_per_Hour_per_ft2, "0.0")
            End Get
        End Property

        ''' <summary>Long lengths such as circuit lengths: Feet (#,##0) or Meters (#,##0.0).</summary>
        Public ReadOnly Property LongLengthTemplate As MeasureTemplate(Of UnitLength)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitLength)(UnitLength.Meters, "#,##0.0")
                Return New MeasureTemplate(Of UnitLength)(UnitLength.Feet, "#,##0")
            End Get
        End Property

        ''' <summary>Short lengths such as tube spacing: Inches (0) or Millimeters (0).</summary>
        Public ReadOnly Property ShortLengthTemplate As MeasureTemplate(Of UnitLength)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitLength)(UnitLength.Millimeters, "0")
                Return New MeasureTemplate(Of UnitLength)(UnitLength.Inches, "0")
            End Get
        End Property

        ''' <summary>Short lengths such as layer thicknesses: Inches (0.0) or Millimeters (0.0).</summary>
        Public ReadOnly Property ShortLengthOneDecimalPlaceTemplate As MeasureTemplate(Of UnitLength)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitLength)(UnitLength.Millimeters, "0.0")
                Return New MeasureTemplate(Of UnitLength)(UnitLength.Inches, "0.0")
            End Get
        End Property

        ''' <summary>Very short lengths such as tube sizes: Inches (0.00) or Millimeters (0.0).</summary>
        Public ReadOnly Property VeryShortLengthTemplate As MeasureTemplate(Of UnitLength)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitLength)(UnitLength.Millimeters, "0.0")
                Return New MeasureTemplate(Of UnitLength)(UnitLength.Inches, "0.00")
            End Get
        End Property

        ''' <summary>Very short lengths to three decimals of an inch: Inches (0.000) or Millimeters (0.00).</summary>
        Public ReadOnly Property VeryShortDecimalLengthTemplate As MeasureTemplate(Of UnitLength)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitLength)(UnitLength.Millimeters, "0.00")
                Return New MeasureTemplate(Of UnitLength)(UnitLength.Inches, "0.000")
            End Get
        End Property

        ''' <summary>Pressures and head losses: Ft_Water (0.0) or kPa (0.0).</summary>
        Public ReadOnly Property PressureTemplate As MeasureTemplate(Of UnitPressure)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitPressure)(UnitPressure.kPa, "0.0")
                Return New MeasureTemplate(Of UnitPressure)(UnitPressure.Ft_Water, "0.0")
            End Get
        End Property

        ''' <summary>R-values: R (0.0) or RSI (0.00).</summary>
        Public ReadOnly Property RValueTemplate As MeasureTemplate(Of UnitRValue)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitRValue)(UnitRValue.RSI, "0.00")
                Return New MeasureTemplate(Of UnitRValue)(UnitRValue.R, "0.0")
            End Get
        End Property

        ''' <summary>U-values: U (0.000) or USI (0.00).</summary>
        Public ReadOnly Property UValueTemplate As MeasureTemplate(Of UnitUValue)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitUValue)(UnitUValue.USI, "0.00")
                Return New MeasureTemplate(Of UnitUValue)(UnitUValue.U, "0.000")
            End Get
        End Property

        ''' <summary>Temperatures: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property TemperatureTemplate As MeasureTemplate(Of UnitTemperature)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "0.0")
                Return New MeasureTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0")
            End Get
        End Property

        ''' <summary>Temperature differences: Fahernheit (0) or Celcius (0.0).</summary>
        Public ReadOnly Property TemperatureDiffTemplate As MeasureTemplate(Of UnitTemperatureDiff)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitTemperatureDiff)(UnitTemperatureDiff.Celcius, "0.0")
                Return New MeasureTemplate(Of UnitTemperatureDiff)(UnitTemperatureDiff.Fahernheit, "0")
            End Get
        End Property

        ''' <summary>Thermal resistivities (one over conductivity): hft2F_per_Btu_in (0.00) or mK_per_W (0.00).</summary>
        Public ReadOnly Property ThermalResistanceTemplate As MeasureTemplate(Of UnitThermalResistance)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitThermalResistance)(UnitThermalResistance.mK_per_W, "0.00")
                Return New MeasureTemplate(Of UnitThermalResistance)(UnitThermalResistance.hft2F_per_Btu_in, "0.00")
            End Get
        End Property

        ''' <summary>Room volumes: Feet3 (#,##0) or Meters3 (#,##0.0).</summary>
        Public ReadOnly Property VolumeTemplate As MeasureTemplate(Of UnitVolume)
            Get
                If m_UnitSystem = UnitSystem.Metric Then Return New MeasureTemplate(Of UnitVolume)(UnitVolume.Meters3, "#,##0.0")
                Return New MeasureTemplate(Of UnitVolume)(UnitVolume.Feet3, "#,##0")
            End Get
        End Property

#End Region

    End Class

End Namespace
