Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.ReportValuesAndPrices
Imports LoopCAD.Tests.DetailAndSnowMeltReports
Imports LoopCAD.Tests.RadiantRun

Namespace SnowMeltFluid

    ''' <summary>The fluid of a snow melt project's supplies in its design and reports.</summary>
    <Collection("Workspace")>
    Public Class SnowMeltFluidTests

        ''' <summary>
        ''' A snow melt area's circuit (150 Btu/h·ft²) joined to a manifold by Auto Connect, Update: Snow
        ''' Melt Design prints the project's snow melt fluid, and the circuit's flow carries its output in that fluid.
        ''' </summary>
        <Fact>
        Public Sub A_snow_melt_projects_supplies_carry_its_snow_melt_fluid()
            RadiantRunTests.WithSnowMeltArea(
                Sub(form, doc)
                    DetailAndSnowMeltReportTests.ConnectSnowMeltCircuit(form, doc)
                    doc.RadiantDesignDefaults.SnowMeltMethodID = ManualSnowMeltMethod.MethodID
                    doc.RadiantDesignDefaults.SnowMeltManualHeatloss = 150 * UnitPowerFlux.Btu_per_Hour_per_ft2
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim fluid = doc.RadiantDesignDefaults.DefaultSnowMeltFluid
                    Assert.Equal({"Fluid Type:", fluid.Name}, ReportValuesAndPricesTests.RowsOf("Snow Melt Design", "Fluid Type:").First().Take(2))
                    Dim circuit = doc.CurrentFloorplan.Circuits.Single()
                    Dim t = 30 * UnitTemperature.Celcius
                    Dim flow = circuit.Heating_TotalRequiredPower / fluid.HeatCapacity(t) / circuit.Heating_ActualDeltaT / fluid.Density(t)
                    Assert.Equal(flow.ConvertTo(UnitVolumetricFlowRate.USGPM), circuit.FlowRate.ConvertTo(UnitVolumetricFlowRate.USGPM), 3)
                End Sub)
        End Sub

    End Class

End Namespace
