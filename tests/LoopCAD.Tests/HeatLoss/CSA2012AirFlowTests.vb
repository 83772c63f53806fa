' Checks that supply air is worked out only when the building's air-flow switch is on, and then
' only for air-heated rooms. The flow is the sensible load divided by the air's heat capacity
' times the heating temperature drop. Both rooms carry the same 1207.2 W wall load, so any
' difference between them comes from IsAirHeated alone.
Imports Belderio.Units
Imports Belderio.HeatLoss.CSA2012

Namespace HeatLoss

    ''' <summary>A forced air room's supply air is its sensible load over ρ·cp·ΔT; other rooms need none.</summary>
    Public Class CSA2012AirFlowTests

        <Fact>
        Public Sub OnlyForcedAirRoomsGetSupplyAir_AndOnlyWhenAirFlowsAreWorkedOut()
            Dim b As New CSABuilding With {.HeatingAirDeltaT = 10.0 * UnitTemperatureDiff.Celcius}
            Dim fp = b.Floorplans.AddNew("Main")
            ' 1.2 × 1006 × 10 = 12,072 W per m³/s: 1,207.2 W needs 0.1 m³/s = 100 L/s.
            Dim forced As New Room With {.Name = "Forced", .IsAirHeated = True, .HeatLoss = New CSALoad With {.AboveGradeWalls = 1207.2 * UnitPower.Watts}}
            Dim radiant As New Room With {.Name = "Radiant", .HeatLoss = New CSALoad With {.AboveGradeWalls = 1207.2 * UnitPower.Watts}}
            fp.Rooms.Add(forced)
            fp.Rooms.Add(radiant)

            ' CalculateAirFlowEnabled is still at its default here, so the forced room gets no
            ' flow.
            Calculations.CalculateAirFlows(b)
            Assert.Equal(0.0, forced.HeatingAirFlow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 6)

            b.CalculateAirFlowEnabled = True
            Calculations.CalculateAirFlows(b)
            Assert.Equal(100.0, forced.HeatingAirFlow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 6)
            Assert.Equal(0.0, radiant.HeatingAirFlow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 6)
            Assert.Equal(0.0, forced.CoolingAirFlow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 6)
        End Sub

    End Class

End Namespace
