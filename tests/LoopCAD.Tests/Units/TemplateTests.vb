' Checks the measure templates: reading typed text with or without a unit, writing values in the
' template's unit, input limits and their message, limits rounded to the shown format, and the
' template sets picked by unit system.
Imports Belderio.Units
Imports Belderio.Units.Templates

Namespace Units

    ''' <summary>
    ''' Showing, reading and checking typed values through the templates.
    ''' </summary>
    Public Class TemplateTests

        <Fact>
        Public Sub ParsesWithAndWithoutAUnit()
            Dim template As New MeasureTemplate(Of UnitLength)(UnitLength.Inches, "0.0")
            ' Text without a unit is read in the template's unit (inches); with a unit, in that
            ' unit, spaces ignored, so 1 in = 25.4 mm.
            Assert.Equal(12.0, template.Parse("12").ConvertTo(UnitLength.Inches), 9)
            Assert.Equal(12.0, template.Parse(" 1 ft ").ConvertTo(UnitLength.Inches), 9)
            Assert.Equal(25.4, template.Parse("1in").ConvertTo(UnitLength.Millimeters), 9)
            Dim result As Measure(Of UnitLength) = Nothing
            ' Another kind's unit or non-numeric text makes TryParse return False, while Parse of
            ' empty text throws.
            Assert.False(template.TryParse("12 kg", result))
            Assert.False(template.TryParse("abc", result))
            Assert.Throws(Of FormatException)(Function() template.Parse(""))
        End Sub

        <Fact>
        Public Sub ShowsValuesInTheTemplateUnit()
            Dim template As New MeasureTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0")
            Assert.Equal("68", template.ValueText(20 * UnitTemperature.Celcius))
            Assert.Equal("68 °F", template.ValueUnitsText(20 * UnitTemperature.Celcius))
            ' A missing value gives empty text rather than an exception.
            Assert.Equal(String.Empty, template.ValueText(Nothing))
            Assert.Equal("R-12.0", New MeasureRvSimpleTemplate(UnitRValue.R, "0.0").ValueUnitsText(12 * UnitRValue.R))
        End Sub

        <Fact>
        Public Sub InputTemplateChecksLimits()
            Dim template As New MeasureInputTemplate(Of UnitPressure)(UnitPressure.Ft_Water, "0.0")
            template.Min = 0 * UnitPressure.Psi
            template.Max = 30 * UnitPressure.Psi
            ' Limits set in psi are checked in the template's ft of water: 30 psi is about 69.2 ft
            ' hd, so 69 passes and 70 fails.
            Assert.True(template.Validate("69"))
            Assert.False(template.Validate("70"))
            Assert.False(template.Validate("-1"))
            Assert.True(template.ValidateValue(10 * UnitPressure.Psi))
            Assert.False(template.ValidateValue("x"))
            ' The message gives both limits in the template's unit and format.
            Assert.Equal("Enter a value from 0.0 to 69.2 ft hd.", template.ValidationText)

            ' The clone has its own limits: narrowing its Max leaves the original's at 30 psi.
            Dim copy = DirectCast(template.Clone(), MeasureInputTemplate(Of UnitPressure))
            copy.Max = 10 * UnitPressure.Psi
            Assert.True(template.Validate("69"))
            Assert.False(copy.Validate("69"))
        End Sub

        <Fact>
        Public Sub RoundedLimitsAcceptWhatIsShown()
            Dim template As New MeasureInputTemplate(Of UnitArea)(New MeasureTemplate(Of UnitArea)(UnitArea.Feet2, "0"))
            template.Max = 10.4 * UnitArea.Feet2
            Assert.False(template.Validate("10.45"))
            template.RoundLimitsToDisplayFormat = True
            ' 10.45 is over 10.4 whether rounding is on or off.
            Assert.False(template.Validate("10.45"))
            Assert.True(template.Validate("10"))
            template.Min = 2.6 * UnitArea.Feet2
            Assert.True(template.Validate("3"))
            ' With rounding on, Min 2.6 counts as the shown 3, so 2.9, though above 2.6, is
            ' refused.
            Assert.False(template.Validate("2.9"))
        End Sub

        <Fact>
        Public Sub TemplatesFollowTheUnitSystem()
            Dim imperial As New InputTemplates(New UnitTemplates(UnitSystem.IMP))
            Dim metric As New InputTemplates(New UnitTemplates(UnitSystem.SI))
            ' One template property gives Btu/h in the imperial set and W in the SI set.
            Assert.Same(UnitPower.Btu_per_Hour, imperial.HeatLossTemplate.Unit)
            Assert.Same(UnitPower.Watts, metric.HeatLossTemplate.Unit)
            Assert.Same(UnitTemperature.Celcius, metric.DisplayTemplates.TemperatureTemplate.DisplayUnit)
            ' 68 °F is written as 20.0 in the metric room-temperature template.
            Assert.Equal("20.0", metric.RoomHeatingTemperatureInputTemplate.Format(68 * UnitTemperature.Fahernheit))
            ' Each read of this property returns a new template instance.
            Assert.NotSame(imperial.UnitLoadTemplate, imperial.UnitLoadTemplate)
        End Sub

    End Class

End Namespace
