Imports Belderio.Radiant
Imports Belderio.Units
Imports Xunit

Namespace RadCalc

    ''' <summary>The back loss of a snow melt slab through the layers below its tubes.</summary>
    Public Class SnowMeltLossTests

        <Fact>
        Public Sub BacklossIsAreaTimesWaterToOutdoorDifferenceOverResistanceAndNoneWhenColder()
            ' 10 m2, RSI 2, water 40 C, outdoors -10 C: 10 x 50 / 2 = 250 W
            Dim q = BelderioSnowMeltLossCalculations.GetHeatLossSnowMelt(2 * UnitRValue.RSI, -10 * UnitTemperature.Celcius, 40 * UnitTemperature.Celcius, 10 * UnitArea.Meters2)
            Assert.Equal(250, q.ConvertTo(UnitPower.Watt), 6)
            Dim none = BelderioSnowMeltLossCalculations.GetHeatLossSnowMelt(2 * UnitRValue.RSI, 5 * UnitTemperature.Celcius, 0 * UnitTemperature.Celcius, 10 * UnitArea.Meters2)
            Assert.Equal(0, none.ConvertTo(UnitPower.Watt), 6)
        End Sub

    End Class

End Namespace
