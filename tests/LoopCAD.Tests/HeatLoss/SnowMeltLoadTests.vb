Imports Belderio.Units
Imports Belderio.HeatLoss.ASHRAE.SnowMelting

Namespace HeatLoss

    ''' <summary>The ASHRAE snow melting heat flux at a shipped station, worked by hand.</summary>
    Public Class SnowMeltLoadTests

        <Fact>
        Public Sub SnowMeltFluxIsSensiblePlusMeltingPlusClearedShareOfSurfaceLosses()
            Dim detroit = SnowMeltData.Locations()("725370")
            Assert.Equal("Detroit", detroit.Name)
            Dim length = 5.0 * UnitLength.Meters

            ' 99 %: -8.5 °C, 3 mm/h. Snow 8.333e-4 kg/m²s × (2100 × 8.5 + 4186 × 0.5 + 334000) = 294.95 W/m².
            Dim covered = detroit.Load(SnowFreeAreaRatio.None, SnowMeltConfidence.Percent99, 1.0, length).ConvertTo(UnitPowerFlux.Watts_Per_m2)
            Assert.Equal(294.95, covered, 1)
            ' "Not chosen" designs at 99 %.
            Assert.Equal(covered, detroit.Load(SnowFreeAreaRatio.None, SnowMeltConfidence.None, 1.0, length).ConvertTo(UnitPowerFlux.Watts_Per_m2), 9)

            ' Kept clear, 7 m/s over 5 m: h = 22.2 W/m²K; convection and radiation 235.7, evaporation 128.5.
            Dim clear = detroit.Load(SnowFreeAreaRatio.Full, SnowMeltConfidence.Percent99, 1.0, length).ConvertTo(UnitPowerFlux.Watts_Per_m2)
            Assert.InRange(clear, 655.0, 663.0)
            Dim half = detroit.Load(SnowFreeAreaRatio.Half, SnowMeltConfidence.Percent99, 1.0, length).ConvertTo(UnitPowerFlux.Watts_Per_m2)
            Assert.Equal((covered + clear) / 2, half, 6)
            ' More wind takes more heat off the cleared surface.
            Assert.True(detroit.Load(SnowFreeAreaRatio.Full, SnowMeltConfidence.Percent99, 1.5, length).ConvertTo(UnitPowerFlux.Watts_Per_m2) > clear)

            Assert.Throws(Of ArgumentOutOfRangeException)(Function() detroit.Load(SnowFreeAreaRatio.Full, SnowMeltConfidence.Percent99, 1.0, 0.0 * UnitLength.Meters))
            Assert.Throws(Of FormatException)(Function() SnowMeltData.Parse("1,A,B,1|2|3"))
        End Sub
    End Class
End Namespace
