' Supplies the radiant add-on's numeric input templates: each template pairs a display unit and
' number format with minimum and maximum limits, and some also carry a list of suggested values.
' Nearly every instance property checks the active unit system, builds a new template for the
' imperial or SI case, sets its limits and returns it. The others read shared state: the add-on's
' settings for SI flow and blower units, its shared UnitTemplates for spacing, and its shared
' MeasureInputTemplates for the panel insulation choice. Callers get their templates through the
' add-on rather than by creating this class.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.Radiant
Imports Belderio.Units
Imports Belderio.Units.Templates

''' <summary>
''' Extends the base InputTemplates with the quantities that radiant loop design needs, such as
''' pressures, flows, spacings, water and surface temperatures, and circuit lengths.
''' </summary>
Public Class LoopCADInputTemplates
	Inherits InputTemplates
	''' <summary>
	''' Declared Friend, so only code in the same assembly can create an instance. The unit
	''' templates are passed straight to the base constructor.
	''' </summary>
	Friend Sub New(templates As UnitTemplates)
		MyBase.New(templates)
	End Sub


    ''' <summary>
    ''' The imperial entry is displayed in feet of water with one decimal, while both limits are
    ''' written in psi. The SI entry is displayed in kPa, but its maximum is also written in psi, so
    ''' both systems share the same 30 psi upper bound.
    ''' </summary>
    Public ReadOnly Property PressureTemplate() As MeasureInputTemplate(Of UnitPressure)
        Get

            Dim templ As MeasureInputTemplate(Of UnitPressure)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitPressure)(UnitPressure.Ft_Water, "0.0")
                templ.Min = 0 * UnitPressure.Psi
                templ.Max = 30 * UnitPressure.Psi
            Else
                templ = New MeasureInputTemplate(Of UnitPressure)(UnitPressure.kPa, "0.0")
                templ.Min = 0 * UnitPressure.kPa
                templ.Max = 30 * UnitPressure.Psi
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Same units and limits as PressureTemplate, but with two decimals ("0.00"). Valve pressure
    ''' drops are small, so the extra digit keeps values such as 0.25 from showing as 0.3.
    ''' </summary>
    Public ReadOnly Property ValvePressureTemplate() As MeasureInputTemplate(Of UnitPressure)
        Get

            Dim templ As MeasureInputTemplate(Of UnitPressure)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitPressure)(UnitPressure.Ft_Water, "0.00")
                templ.Min = 0 * UnitPressure.Psi
                templ.Max = 30 * UnitPressure.Psi
            Else
                templ = New MeasureInputTemplate(Of UnitPressure)(UnitPressure.kPa, "0.00")
                templ.Min = 0 * UnitPressure.kPa
                templ.Max = 30 * UnitPressure.Psi
            End If
            Return templ
        End Get
    End Property

    ''' <summary>
    ''' Starts from the base UnitLoadTemplate and only widens or narrows its limits for snow-melt
    ''' loads, up to 400 Btu/h·ft² imperial or 1260 W/m² SI. The unit and format are whatever
    ''' UnitLoadTemplate provides.
    ''' </summary>
    Public ReadOnly Property SnowMeltUnitLoadTemplate() As MeasureInputTemplate(Of UnitPowerFlux)
        Get
            ' The With block changes Min and Max on the object that UnitLoadTemplate returns.
            ' Whether that affects other users of UnitLoadTemplate depends on whether that
            ' property hands out a new instance each time.
            Dim unitload As MeasureInputTemplate(Of UnitPowerFlux) = UnitLoadTemplate
            With unitload
                If UnitSystem = UnitSystem.Imperial Then
                    .Min = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                    .Max = 400 * UnitPowerFlux.Btu_per_Hour_per_ft2
                Else
                    .Min = 0 * UnitPowerFlux.Watts_Per_m2
                    .Max = 1260 * UnitPowerFlux.Watts_Per_m2
                End If
            End With
            Return unitload
        End Get
    End Property

    ''' <summary>
    ''' Imperial input is in US gpm with two decimals. The SI unit depends on a user setting, and
    ''' both branches set the same limits, written in US gpm (0.01 to 600).
    ''' </summary>
    Public ReadOnly Property CircuitFlowTemplate() As MeasureInputTemplate(Of UnitVolumetricFlowRate)
        Get
            Dim templ As MeasureInputTemplate(Of UnitVolumetricFlowRate)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.GallonsUS_Per_Minute, "0.00")
                templ.Min = 0.01 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
                templ.Max = 600 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
            Else
                ' The setting is upper-cased before the comparison, so "l/s", "L/s" and "L/S" all
                ' select liters per second, shown with three decimals. Any other value, including
                ' a blank one, falls through to liters per minute with two decimals.
                If LoopCADAddOnBase.Settings.UnitOptions.SICircuitFlowrateUnit.ToUpper = "L/S" Then
                    templ = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.Liters_Per_s, "0.000")
                Else
                    templ = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.Liters_Per_Min, "0.00")
                End If
                ' The limits are written in gallons per minute in the SI branch too, so the
                ' allowed range is the same physical flow whichever SI display unit was chosen.
                templ.Min = 0.01 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
                templ.Max = 600 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
            End If

            Return templ
        End Get
    End Property

    ''' <summary>
    ''' Imperial input is whole CFM from 1 to 100000. In SI the display unit comes from a setting
    ''' and can even be CFM, but the limits are always set in L/s.
    ''' </summary>
    Public ReadOnly Property BlowerCFMInputTemplate() As MeasureInputTemplate(Of UnitVolumetricFlowRate)
        Get
            ' Starts as Nothing, but every branch below assigns a template before Min and Max are
            ' set, so the return value is never Nothing.
            Dim templ As MeasureInputTemplate(Of UnitVolumetricFlowRate) = Nothing
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.CFM, "0")
                templ.Min = 1 * UnitVolumetricFlowRate.CFM
                templ.Max = 100000 * UnitVolumetricFlowRate.CFM
            Else
                ' The setting and each unit's Symbol are both upper-cased before matching, so the
                ' match ignores case. For example, a stored "l/min" matches whenever the symbol of
                ' Liters_Per_Min upper-cases to "L/MIN".
                Select Case LoopCADAddOnBase.Settings.UnitOptions.SIBlowerCapacityUnit.ToUpper
                    Case UnitVolumetricFlowRate.Liters_Per_s.Symbol.ToUpper
                        templ = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.Liters_Per_s, "0")
                    Case UnitVolumetricFlowRate.Liters_Per_Min.Symbol.ToUpper
                        templ = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.Liters_Per_Min, "0")
                    Case UnitVolumetricFlowRate.CFM.Symbol.ToUpper
                        templ = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.CFM, "0")
                    ' An unknown or empty setting falls back to liters per second, so the SI
                    ' branch always yields a template.
                    Case Else
                        templ = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.Liters_Per_s, "0")
                End Select

                ' These limits are set after the Select, so they apply whichever display unit was
                ' picked. For example, with CFM chosen the minimum is still 1 L/s.
                templ.Min = 1 * UnitVolumetricFlowRate.Liters_Per_s
                templ.Max = 1000000 * UnitVolumetricFlowRate.Liters_Per_s
            End If

            Return templ
        End Get
    End Property

    ''' <summary>
    ''' The imperial entry is shown in feet per minute, but its limits are written in feet per
    ''' second (0 to 2000 ft/s). The SI entry is in m/s, from 0 to 30.
    ''' </summary>
    Public ReadOnly Property AirVelocityTemplate() As MeasureInputTemplate(Of UnitVelocity)
        Get

            Dim templ As MeasureInputTemplate(Of UnitVelocity)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitVelocity)(UnitVelocity.Feet_Per_Min, "0.0")
                templ.Min = 0 * UnitVelocity.Feet_Per_Second
                templ.Max = 2000 * UnitVelocity.Feet_Per_Second
            Else
                templ = New MeasureInputTemplate(Of UnitVelocity)(UnitVelocity.Meters_per_second, "0.0")
                templ.Min = 0 * UnitVelocity.Meters_per_second
                templ.Max = 30 * UnitVelocity.Meters_per_second
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Water velocity in circuits: imperial in ft/s from 0 to 100, SI in m/s from 0 to 30, both
    ''' with one decimal.
    ''' </summary>
    Public ReadOnly Property CircuitVelocityTemplate() As MeasureInputTemplate(Of UnitVelocity)
        Get
            Dim templ As MeasureInputTemplate(Of UnitVelocity)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitVelocity)(UnitVelocity.Feet_Per_Second, "0.0")
                templ.Min = 0 * UnitVelocity.Feet_Per_Second
                templ.Max = 100 * UnitVelocity.Feet_Per_Second
            Else
                templ = New MeasureInputTemplate(Of UnitVelocity)(UnitVelocity.Meters_per_second, "0.0")
                templ.Min = 0 * UnitVelocity.Meters_per_second
                templ.Max = 30 * UnitVelocity.Meters_per_second
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Copies the unit and format of the add-on's shared ShortLengthTemplate, then adds limits and
    ''' suggested spacings for where a circuit enters.
    ''' </summary>
    Public ReadOnly Property CircuitEntrySpacingTemplate() As MeasureInputTemplate(Of UnitLength)
        Get
            ' The copy constructor is used, so the limits and ValueList entries added below go on
            ' this new template and not on the shared ShortLengthTemplate.
            Dim spc As New MeasureInputTemplate(Of UnitLength)(LoopCADAddOnBase.UnitTemplates.ShortLengthTemplate)
            ' This property chooses the system from LoopCADAddOnBase.UnitTemplates.UnitSystem,
            ' while most other properties here read the unqualified UnitSystem.
            If LoopCADAddOnBase.UnitTemplates.UnitSystem = UnitSystem.Imperial Then
                spc.Min = 1 * UnitLength.Inches
                spc.Max = 24 * UnitLength.Inches
                ' ValueList entries are plain strings with no unit attached. The imperial list
                ' runs from 1 to 24, matching Min and Max in inches, and the SI list runs from 50
                ' to 600, matching Min and Max in millimeters.
                spc.ValueList.Add("1")
                spc.ValueList.Add("3")
                spc.ValueList.Add("6")
                spc.ValueList.Add("8")
                spc.ValueList.Add("9")
                spc.ValueList.Add("10")
                spc.ValueList.Add("12")
                spc.ValueList.Add("18")
                spc.ValueList.Add("24")

            Else
                spc.Min = 50 * UnitLength.Millimeters
                spc.Max = 600 * UnitLength.Millimeters
                spc.ValueList.Add("50")
                spc.ValueList.Add("100")
                spc.ValueList.Add("150")
                spc.ValueList.Add("200")
                spc.ValueList.Add("225")
                spc.ValueList.Add("300")
                spc.ValueList.Add("450")
                spc.ValueList.Add("600")
            End If
            Return spc
        End Get
    End Property
    ''' <summary>
    ''' Built the same way as CircuitEntrySpacingTemplate, with a wider imperial range (1 to 48 in)
    ''' and an SI minimum of 20 mm. The suggested values start at 4 in or 150 mm, so the lowest
    ''' allowed spacings can be typed but are not offered in the list.
    ''' </summary>
    Public ReadOnly Property GenericCircuitSpacingTemplate() As MeasureInputTemplate(Of UnitLength)
        Get
            Dim spc As New MeasureInputTemplate(Of UnitLength)(LoopCADAddOnBase.UnitTemplates.ShortLengthTemplate)
            ' As in CircuitEntrySpacingTemplate, the unit system is taken from the shared
            ' UnitTemplates.
            If LoopCADAddOnBase.UnitTemplates.UnitSystem = UnitSystem.Imperial Then
                spc.Min = 1 * UnitLength.Inches
                spc.Max = 48 * UnitLength.Inches
                spc.ValueList.Add("4")
                spc.ValueList.Add("6")
                spc.ValueList.Add("7")
                spc.ValueList.Add("8")
                spc.ValueList.Add("9")
                spc.ValueList.Add("10")
                spc.ValueList.Add("12")
                spc.ValueList.Add("18")
                spc.ValueList.Add("24")
            Else
                spc.Min = 20 * UnitLength.Millimeters
                spc.Max = 600 * UnitLength.Millimeters
                spc.ValueList.Add("150")
                spc.ValueList.Add("200")
                spc.ValueList.Add("225")
                spc.ValueList.Add("300")
                spc.ValueList.Add("450")
                spc.ValueList.Add("600")
            End If
            Return spc
        End Get
    End Property

    ''' <summary>
    ''' R-value input for suspended insulation. Imperial values are shown as R with "0.0#", one
    ''' required decimal and an optional second, so 2.5 shows as "2.5" and 2.55 as "2.55". SI values
    ''' are shown as RSI with two decimals. Both branches write their limits in imperial R (0.5 to
    ''' 50).
    ''' </summary>
    Public ReadOnly Property SuspendedInsulationInputTemplate() As MeasureInputTemplate(Of UnitRValue)
        Get
            Dim insTempl As MeasureInputTemplate(Of UnitRValue)
            If UnitSystem = UnitSystem.Imperial Then
                ' Both limits are given in R units; the SI branch below reuses the same bounds.
                insTempl = New MeasureInputTemplate(Of UnitRValue)(UnitRValue.R, "0.0#")
                insTempl.Min = 0.5 * UnitRValue.R
                insTempl.Max = 50 * UnitRValue.R
            Else
                insTempl = New MeasureInputTemplate(Of UnitRValue)(UnitRValue.RSI, "0.00")
                insTempl.Min = 0.5 * UnitRValue.R
                insTempl.Max = 50 * UnitRValue.R
            End If
            Return insTempl
        End Get
    End Property
    ''' <summary>
    ''' The U-value counterpart of SuspendedInsulationInputTemplate: U with two decimals for
    ''' imperial, USI for SI. Both branches write their limits as 0 to 100 in imperial U.
    ''' </summary>
    Public ReadOnly Property SuspendedInsulationInverseInputTemplate() As MeasureInputTemplate(Of UnitUValue)
        Get
            Dim insTempl As MeasureInputTemplate(Of UnitUValue)
            If UnitSystem = UnitSystem.Imperial Then
                insTempl = New MeasureInputTemplate(Of UnitUValue)(UnitUValue.U, "0.00")
                insTempl.Min = 0 * UnitUValue.U
                insTempl.Max = 100 * UnitUValue.U
            Else
                insTempl = New MeasureInputTemplate(Of UnitUValue)(UnitUValue.USI, "0.00")
                insTempl.Min = 0 * UnitUValue.U
                insTempl.Max = 100 * UnitUValue.U
            End If
            Return insTempl
        End Get
    End Property

    ''' <summary>
    ''' Heating design temperature difference. Imperial values are whole °F from 5 to 40. SI values
    ''' are °C with one decimal from 2 to 20.
    ''' </summary>
    Public ReadOnly Property DesignDeltaTUnitTemplate() As MeasureInputTemplate(Of UnitTemperatureDiff)
        Get

            Dim templ As MeasureInputTemplate(Of UnitTemperatureDiff)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperatureDiff)(UnitTemperatureDiff.Fahernheit, "0")
                templ.Min = 5 * UnitTemperatureDiff.Fahernheit
                templ.Max = 40 * UnitTemperatureDiff.Fahernheit
                ' The suggested values stay inside Min and Max: imperial 5 to 30 within 5 to 40,
                ' and SI 2 to 20 within 2 to 20.
                templ.ValueList.Add("5")
                templ.ValueList.Add("10")
                templ.ValueList.Add("15")
                templ.ValueList.Add("20")
                templ.ValueList.Add("25")
                templ.ValueList.Add("30")
            Else
                templ = New MeasureInputTemplate(Of UnitTemperatureDiff)(UnitTemperatureDiff.Celcius, "0.0")
                templ.Min = 2 * UnitTemperatureDiff.Celcius
                templ.Max = 20 * UnitTemperatureDiff.Celcius
                templ.ValueList.Add("2")
                templ.ValueList.Add("5")
                templ.ValueList.Add("10")
                templ.ValueList.Add("15")
                templ.ValueList.Add("20")
            End If
            Return templ
        End Get
    End Property


    ''' <summary>
    ''' Cooling uses smaller differences than heating: imperial 2 to 20 °F, SI 1 to 10 °C with one
    ''' decimal.
    ''' </summary>
    Public ReadOnly Property CoolingDesignDeltaTUnitTemplate() As MeasureInputTemplate(Of UnitTemperatureDiff)
        Get

            Dim templ As MeasureInputTemplate(Of UnitTemperatureDiff)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperatureDiff)(UnitTemperatureDiff.Fahernheit, "0")
                templ.Min = 2 * UnitTemperatureDiff.Fahernheit
                templ.Max = 20 * UnitTemperatureDiff.Fahernheit
                templ.ValueList.Add("2")
                templ.ValueList.Add("5")
                templ.ValueList.Add("10")
                templ.ValueList.Add("15")
                templ.ValueList.Add("20")
            Else
                templ = New MeasureInputTemplate(Of UnitTemperatureDiff)(UnitTemperatureDiff.Celcius, "0.0")
                templ.Min = 1 * UnitTemperatureDiff.Celcius
                templ.Max = 10 * UnitTemperatureDiff.Celcius
                ' The SI suggestions (2, 3, 4, 5) fall within the 1 to 10 °C limits, but they do
                ' not include the lower bound of 1.
                templ.ValueList.Add("2")
                templ.ValueList.Add("3")
                templ.ValueList.Add("4")
                templ.ValueList.Add("5")
            End If
            Return templ
        End Get
    End Property

    ''' <summary>
    ''' Manifold height can be negative, down to -300 ft or -100 m, so a manifold can be placed
    ''' below the reference level. Whole feet or whole meters are shown.
    ''' </summary>
    Public ReadOnly Property ManifoldHeightTemplate() As MeasureInputTemplate(Of UnitLength)
        Get

            Dim templ As MeasureInputTemplate(Of UnitLength)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Feet, "0")
                templ.Min = -300 * UnitLength.Feet
                templ.Max = 300 * UnitLength.Feet
            Else
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Meters, "0")
                templ.Min = -100 * UnitLength.Meters
                templ.Max = 100 * UnitLength.Meters
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Leader length runs from 0 to 1000 in either system. It is shown in whole feet, or in meters
    ''' with one decimal.
    ''' </summary>
    Public ReadOnly Property CircuitLeaderLengthTemplate() As MeasureInputTemplate(Of UnitLength)
        Get

            Dim templ As MeasureInputTemplate(Of UnitLength)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Feet, "0")
                templ.Min = 0 * UnitLength.Feet
                templ.Max = 1000 * UnitLength.Feet
            Else
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Meters, "0.0")
                templ.Min = 0 * UnitLength.Meters
                templ.Max = 1000 * UnitLength.Meters
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' A signed adjustment to circuit length, from -1000 to +1000 ft or m, so it can shorten or
    ''' lengthen a circuit.
    ''' </summary>
    Public ReadOnly Property CircuitLengthAdjustmentTemplate() As MeasureInputTemplate(Of UnitLength)
        Get

            Dim templ As MeasureInputTemplate(Of UnitLength)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Feet, "0")
                templ.Min = -1000 * UnitLength.Feet
                templ.Max = 1000 * UnitLength.Feet
            Else
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Meters, "0.0")
                templ.Min = -1000 * UnitLength.Meters
                templ.Max = 1000 * UnitLength.Meters
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Whole circuit length, 25 to 1000 ft or 10 to 1000 m.
    ''' </summary>
    Public ReadOnly Property CircuitLengthTemplate() As MeasureInputTemplate(Of UnitLength)
        Get

            Dim templ As MeasureInputTemplate(Of UnitLength)
            If UnitSystem = UnitSystem.Imperial Then
                ' "#,##0" adds a group separator to whole feet, so 1000 is shown as "1,000".
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Feet, "#,##0")
                templ.Min = 25 * UnitLength.Feet
                templ.Max = 1000 * UnitLength.Feet
            Else
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Meters, "0.0")
                templ.Min = 10 * UnitLength.Meters
                templ.Max = 1000 * UnitLength.Meters
            End If
            Return templ
        End Get
    End Property

    ''' <summary>
    ''' Loop offset: imperial in whole inches from 1 to 24, SI in whole millimeters from 10 to 1000.
    ''' </summary>
    Public ReadOnly Property LoopOffsetTemplate() As MeasureInputTemplate(Of UnitLength)
        Get

            Dim templ As MeasureInputTemplate(Of UnitLength)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Inches, "0")
                templ.Min = 1 * UnitLength.Inches
                templ.Max = 24 * UnitLength.Inches
            Else
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Millimeters, "0")
                templ.Min = 10 * UnitLength.Millimeters
                templ.Max = 1000 * UnitLength.Millimeters
            End If
            Return templ
        End Get
    End Property

    ''' <summary>
    ''' Imperial width is in whole inches up to 200. SI width is in meters with one decimal up to 5.
    ''' The SI minimum is written in inches, but it is zero, so the unit makes no difference.
    ''' </summary>
    Public ReadOnly Property OuterBandWidthTemplate() As MeasureInputTemplate(Of UnitLength)
        Get
            Dim templ As MeasureInputTemplate(Of UnitLength)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Inches, "0")
                templ.Min = 0 * UnitLength.Inches
                templ.Max = 200 * UnitLength.Inches
            Else
                templ = New MeasureInputTemplate(Of UnitLength)(UnitLength.Meters, "0.0")
                templ.Min = 0 * UnitLength.Inches
                templ.Max = 5 * UnitLength.Meters
            End If
            Return templ
        End Get
    End Property

    ''' <summary>
    ''' Water temperature for cooling. Its imperial floor of 34 °F and SI floor of 2 °C sit lower
    ''' than those of WaterTemperatureTemplate. The upper limits are the same.
    ''' </summary>
    Public ReadOnly Property CoolingWaterTemperatureTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim templ As MeasureInputTemplate(Of UnitTemperature)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0")
                templ.Min = 34 * UnitTemperature.Fahernheit
                templ.Max = 255 * UnitTemperature.Fahernheit
            Else
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "0")
                templ.Min = 2 * UnitTemperature.Celcius
                templ.Max = 100 * UnitTemperature.Celcius
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Imperial water temperatures run from 75 to 255 °F, while SI runs from 0 to 100 °C, so the SI
    ''' lower bound is well below the imperial one. Both are shown as whole degrees.
    ''' </summary>
    Public ReadOnly Property WaterTemperatureTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim templ As MeasureInputTemplate(Of UnitTemperature)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0")
                templ.Min = 75 * UnitTemperature.Fahernheit
                templ.Max = 255 * UnitTemperature.Fahernheit
            Else
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "0")
                templ.Min = 0 * UnitTemperature.Celcius
                templ.Max = 100 * UnitTemperature.Celcius
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Water temperature for head-loss calculations, 40 to 255 °F or 5 to 100 °C, in whole degrees.
    ''' </summary>
    Public ReadOnly Property HeadlossWaterTemperatureTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim templ As MeasureInputTemplate(Of UnitTemperature)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0")
                templ.Min = 40 * UnitTemperature.Fahernheit
                templ.Max = 255 * UnitTemperature.Fahernheit
            Else
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "0")
                templ.Min = 5 * UnitTemperature.Celcius
                templ.Max = 100 * UnitTemperature.Celcius
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Same imperial limits as WaterTemperatureTemplate, but shown with one decimal. Its SI minimum
    ''' is 24 °C instead of 0.
    ''' </summary>
    Public ReadOnly Property WaterTemperatureTemplateSmall() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim templ As MeasureInputTemplate(Of UnitTemperature)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0.0")
                templ.Min = 75 * UnitTemperature.Fahernheit
                templ.Max = 255 * UnitTemperature.Fahernheit
            Else
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "0.0")
                templ.Min = 24 * UnitTemperature.Celcius
                templ.Max = 100 * UnitTemperature.Celcius
            End If
            Return templ
        End Get
    End Property

    ''' <summary>
    ''' Supply water temperature for radiant cooling, 40 to 100 °F or 5 to 40 °C, shown with one
    ''' decimal.
    ''' </summary>
    Public ReadOnly Property RadiantCoolingSupplyTemperatureTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim templ As MeasureInputTemplate(Of UnitTemperature)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0.0")
                templ.Min = 40 * UnitTemperature.Fahernheit
                templ.Max = 100 * UnitTemperature.Fahernheit
            Else
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "0.0")
                templ.Min = 5 * UnitTemperature.Celcius
                templ.Max = 40 * UnitTemperature.Celcius
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Surface temperature in whole degrees, 65 to 100 °F or 15 to 40 °C.
    ''' SurfaceTemperatureTemplateSmall has the same limits with one decimal.
    ''' </summary>
    Public ReadOnly Property SurfaceTemperatureTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim templ As MeasureInputTemplate(Of UnitTemperature)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0")
                templ.Min = 65 * UnitTemperature.Fahernheit
                templ.Max = 100 * UnitTemperature.Fahernheit
            Else
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "0")
                templ.Min = 15 * UnitTemperature.Celcius
                templ.Max = 40 * UnitTemperature.Celcius
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' A narrower floor-temperature range for cooling, 60 to 80 °F or 15 to 25 °C, with one
    ''' decimal.
    ''' </summary>
    Public ReadOnly Property RadiantCoolingFloorTemperatureTemplate() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim templ As MeasureInputTemplate(Of UnitTemperature)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0.0")
                templ.Min = 60 * UnitTemperature.Fahernheit
                templ.Max = 80 * UnitTemperature.Fahernheit
            Else
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "0.0")
                templ.Min = 15 * UnitTemperature.Celcius
                templ.Max = 25 * UnitTemperature.Celcius
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Same limits as SurfaceTemperatureTemplate, shown with one decimal.
    ''' </summary>
    Public ReadOnly Property SurfaceTemperatureTemplateSmall() As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim templ As MeasureInputTemplate(Of UnitTemperature)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0.0")
                templ.Min = 65 * UnitTemperature.Fahernheit
                templ.Max = 100 * UnitTemperature.Fahernheit
            Else
                templ = New MeasureInputTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "0.0")
                templ.Min = 15 * UnitTemperature.Celcius
                templ.Max = 40 * UnitTemperature.Celcius
            End If
            Return templ
        End Get
    End Property
    ''' <summary>
    ''' Circuit volume is shown in US gallons with two decimals, or in liters with one.
    ''' </summary>
    Public ReadOnly Property CircuitVolumeTemplate() As MeasureInputTemplate(Of UnitVolume)
        Get
            Dim templ As MeasureInputTemplate(Of UnitVolume)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitVolume)(UnitVolume.GallonsUS, "0.00")
                templ.Min = 0 * UnitVolume.GallonsIMP
                templ.Max = 0 * UnitVolume.GallonsIMP
            Else
                templ = New MeasureInputTemplate(Of UnitVolume)(UnitVolume.Liters, "0.0")
                templ.Min = 0 * UnitVolume.Liters
                templ.Max = 0 * UnitVolume.Liters
            End If
            Return templ
        End Get
    End Property

    ''' <summary>
    ''' A Shared property with a parameter, so it is called on the class with a panel rather than on
    ''' an instance. Both templates it returns come from the add-on's shared MeasureInputTemplates.
    ''' The limited suspended template is used only when three things are true: a joist layer
    ''' exists, its inside layers contain a layer named "Insulation", and the tubing runs in the
    ''' joists. Every other path returns the template that allows zero.
    ''' </summary>
    Public Shared ReadOnly Property GetTemplateForPanelInsulation(panel As RadiantPanelStructure) As MeasureInputTemplate(Of UnitRValue)
        Get
            ' A Nothing panel, or a Nothing PanelAssembly, throws here, since both are
            ' dereferenced before any check.
            If panel.PanelAssembly.JoistLayer IsNot Nothing Then
                Dim layer As BuildingLayer = panel.PanelAssembly.JoistLayer.InsideLayer.Layers.FindLayerByName("Insulation")
                If layer IsNot Nothing Then
                    ' A panel whose joist cavity holds an insulation layer but whose tubing is
                    ' outside the joists still gets the zero-allowing template.
                    If panel.IsTubingInJoists Then
                        Return LoopCADAddOnBase.MeasureInputTemplates.SuspendedInsulationInputTemplate
                    Else
                        Return LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplateAllowZero
                    End If
                Else
                    Return LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplateAllowZero
                End If
            Else
                Return LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplateAllowZero
            End If
        End Get
    End Property

    ''' <summary>
    ''' Daily flow, from 0.1 to 100 US gallons per day or 0.1 to 380 liters per day, with one
    ''' decimal.
    ''' </summary>
    Public ReadOnly Property DailyFluidFlowTemplate() As MeasureInputTemplate(Of UnitVolumetricFlowRate)
        Get
            Dim Template As MeasureInputTemplate(Of UnitVolumetricFlowRate)
            If UnitSystem = UnitSystem.Imperial Then
                Template = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.GallonsUS_Per_Day, "0.0")
                Template.Min = 0.1 * UnitVolumetricFlowRate.GallonsUS_Per_Day
                Template.Max = 100 * UnitVolumetricFlowRate.GallonsUS_Per_Day
            Else
                Template = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.Liters_Per_Day, "0.0")
                Template.Min = 0.1 * UnitVolumetricFlowRate.Liters_Per_Day
                Template.Max = 380 * UnitVolumetricFlowRate.Liters_Per_Day
            End If
            Return Template
        End Get
    End Property

    ''' <summary>
    ''' Imperial static pressure is in inches of water column with two decimals, from 0 to 10. The
    ''' SI branch uses the same kPa unit, one-decimal format and psi maximum as PressureTemplate.
    ''' </summary>
    Public ReadOnly Property StaticPressureTemplate() As MeasureInputTemplate(Of UnitPressure)
        Get
            Dim templ As MeasureInputTemplate(Of UnitPressure)
            If UnitSystem = UnitSystem.Imperial Then
                templ = New MeasureInputTemplate(Of UnitPressure)(UnitPressure.IWC, "0.00")
                templ.Min = 0 * UnitPressure.IWC
                templ.Max = 10 * UnitPressure.IWC
            Else
                templ = New MeasureInputTemplate(Of UnitPressure)(UnitPressure.kPa, "0.0")
                templ.Min = 0 * UnitPressure.kPa
                templ.Max = 30 * UnitPressure.Psi
            End If
            Return templ
        End Get
    End Property
End Class
