' Checks the unit library's measures against known factors, each to the number of decimals given:
' conversion within a kind, refusal across kinds, kinds derived by multiplying and dividing,
' temperature against temperature-difference arithmetic, comparison and rounding, and text output.
Imports Belderio.Units
Imports Belderio.Units.Templates

Namespace Units

    ''' <summary>
    ''' Conversions and arithmetic of measures against known values.
    ''' </summary>
    Public Class MeasureTests

        <Fact>
        Public Sub ConvertsBetweenUnitsOfAKind()
            Assert.Equal(12.0, (1 * UnitLength.Feet).ConvertTo(UnitLength.Inches), 9)
            ' An absolute temperature converts with an offset: 20 °C is 68 °F and 293.15 K.
            Assert.Equal(68.0, (20 * UnitTemperature.Celcius).ConvertTo(UnitTemperature.Fahernheit), 9)
            Assert.Equal(293.15, (20 * UnitTemperature.Celcius).ConvertTo(UnitTemperature.Kelvin), 9)
            ' A difference only scales: 20 K x 1.8 = 36 °F.
            Assert.Equal(36.0, (20 * UnitTemperatureDiff.Kelvin).ConvertTo(UnitTemperatureDiff.Fahernheit), 9)
            Assert.Equal(5.678, (1 * UnitRValue.RSI).ConvertTo(UnitRValue.R), 3)
            Assert.Equal(5.678, (1 * UnitUValue.U).ConvertTo(UnitUValue.USI), 3)
            Assert.Equal(3.412, (1 * UnitPower.Watts).ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(3.155, (1 * UnitPowerFlux.Btu_per_Hour_per_ft2).ConvertTo(UnitPowerFlux.Watts_Per_m2), 3)
            Assert.Equal(6.895, (1 * UnitPressure.Psi).ConvertTo(UnitPressure.kPa), 3)
            Assert.Equal(0.06309, (1 * UnitVolumetricFlowRate.USGPM).ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 5)
            ' The same feet-to-inches conversion, reached through the enum lookup and a plain
            ' Double.
            Assert.Equal(12.0, UnitLength.UnitFromEnum(UnitLengthEnum.Feet).Convert(1.0, UnitLength.Inches), 9)
        End Sub

        <Fact>
        Public Sub ConvertingToAUnitOfAnotherKindThrows()
            ' Feet and square feet differ in dimension, so the conversion throws instead of giving
            ' a number.
            Assert.Throws(Of ArgumentException)(Function() (1 * UnitLength.Feet).ConvertTo(UnitArea.Feet2))
        End Sub

        <Fact>
        Public Sub CombinesKindsByDimension()
            ' Length times length is typed as an area: 2 ft x 3 ft = 6 ft².
            Dim area As Measure(Of UnitArea) = (2 * UnitLength.Feet) * (3 * UnitLength.Feet)
            Assert.Equal(6.0, area.ConvertTo(UnitArea.Feet2), 9)

            ' 1000 Btu/h over 100 ft² = 10 Btu/h per ft².
            Dim flux As Measure(Of UnitPowerFlux) = (1000 * UnitPower.Btu_per_Hour) / (100 * UnitArea.Feet2)
            Assert.Equal(10.0, flux.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2), 9)

            ' Q = U * A * dT: 1 W/m²·K over 10 m² across 20 K is 200 W.
            Dim loss As Measure(Of UnitPower) = (1 * UnitUValue.USI) * (10 * UnitArea.Meters2) * (20 * UnitTemperatureDiff.Kelvin)
            Assert.Equal(200.0, loss.ConvertTo(UnitPower.Watts), 9)

            ' A plain number divided by a U-value gives an R-value: 1 / 2 = 0.5 RSI.
            Dim rsi As Measure(Of UnitRValue) = 1 / (2 * UnitUValue.USI)
            Assert.Equal(0.5, rsi.ConvertTo(UnitRValue.RSI), 9)

            ' A quotient of one kind has no dimension, 1 / 4 = 0.25, and squaring 2 m gives 4 m².
            Assert.Equal(0.25, ((1 * UnitLength.Feet) / (4 * UnitLength.Feet)).DimensionlessValue, 9)
            Assert.Equal(4.0, ((2 * UnitLength.Meters) ^ 2).ConvertTo(UnitArea.Meters2), 9)
        End Sub

        <Fact>
        Public Sub AssigningAMeasureOfAnotherDimensionThrows()
            ' The product is an area, so assigning it to a power measure fails at the cast.
            Assert.Throws(Of InvalidCastException)(Sub()
                                                        Dim wrong As Measure(Of UnitPower) = (2 * UnitLength.Feet) * (3 * UnitLength.Feet)
                                                    End Sub)
            ' ft / ft² still has a dimension, so asking for a dimensionless value throws.
            Assert.Throws(Of InvalidOperationException)(Function() ((1 * UnitLength.Feet) / (1 * UnitArea.Feet2)).DimensionlessValue)
        End Sub

        <Fact>
        Public Sub TemperaturesAndDifferences()
            Dim supply = 120 * UnitTemperature.Fahernheit
            Dim ret = 100 * UnitTemperature.Fahernheit
            ' Temperature minus temperature is a difference: 120 - 100 = 20 °F.
            Dim dt As Measure(Of UnitTemperatureDiff) = supply - ret
            Assert.Equal(20.0, dt.ConvertTo(UnitTemperatureDiff.Fahernheit), 9)

            ' Temperature minus a difference stays a temperature: 120 - 20 / 2 = 110 °F.
            Dim mean As Measure(Of UnitTemperature) = supply - dt / 2
            Assert.Equal(110.0, mean.ConvertTo(UnitTemperature.Fahernheit), 9)
            Assert.Equal(130.0, (supply + 10 * UnitTemperatureDiff.Fahernheit).ConvertTo(UnitTemperature.Fahernheit), 9)

            ' A difference used as a temperature counts from 0 °F, so 40 °F stays 40 °F.
            Dim floor As Measure(Of UnitTemperature) = 40 * UnitTemperatureDiff.Fahernheit
            Assert.Equal(40.0, floor.ConvertTo(UnitTemperature.Fahernheit), 9)
            ' Temperatures and differences compare on the same 0 °F origin, so 35 °F is below 40.
            Assert.True(35 * UnitTemperature.Fahernheit < 40 * UnitTemperatureDiff.Fahernheit)
            ' Casting to a difference and back keeps the value.
            Dim back As Measure(Of UnitTemperatureDiff) = CType(floor, Measure(Of UnitTemperatureDiff))
            Assert.True(floor.ApproxEqualTo(CType(back, Measure(Of UnitTemperature))))
        End Sub

        <Fact>
        Public Sub ComparesAndRounds()
            Dim a = 11 * UnitLength.Inches
            Dim b = 1 * UnitLength.Feet
            Assert.True(a < b)
            Assert.True(a <> b)
            Assert.True(11 * UnitLength.Inches = a)
            ' Max, Min and Clamp return the instance passed in, not a copy; 20 in clamps to the
            ' upper bound b.
            Assert.Same(b, Measure(Of UnitLength).Max(a, b))
            Assert.Same(a, Measure(Of UnitLength).Min(a, b))
            Assert.Same(b, Measure(Of UnitLength).Clamp(20 * UnitLength.Inches, a, b))
            ' The tolerance is 0.1 in: 12.05 in lies within it of 12 in, 12.2 in does not.
            Assert.True((12.05 * UnitLength.Inches).ApproxEqualTo(b, 0.1, UnitLength.Inches))
            Assert.False((12.2 * UnitLength.Inches).ApproxEqualTo(b, 0.1, UnitLength.Inches))
            ' |-3 ft| is 3 ft, equal to the upper bound, so IsBetween counts its bounds as inside.
            Assert.True((-3 * UnitLength.Feet).Abs().IsBetween(a, 3 * UnitLength.Feet))
        End Sub

        <Fact>
        Public Sub WritesValuesInAUnit()
            Assert.Equal("12 in", (1 * UnitLength.Feet).ToString(UnitLength.Inches))
            Assert.Equal("1,200.5", (1200.5 * UnitPower.Watts).ToString(UnitPower.Watts, "#,##0.0"))
            ' Each value is written in a bigger unit where the number stays whole: 30 mm as 3 cm,
            ' 24 in as 2 ft.
            Assert.Equal("3 cm", (30 * UnitLength.Millimeters).ConvertLargestWholeUnit())
            Assert.Equal("2 ft", (24 * UnitLength.Inches).ConvertLargestWholeUnit())
        End Sub

    End Class

End Namespace
