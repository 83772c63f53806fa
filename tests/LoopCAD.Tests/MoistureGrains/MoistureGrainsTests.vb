Imports Belderio.HeatLoss.ManualJ
Imports Belderio.LoopCAD
Imports Belderio.LoopCAD.PropertyControls
Imports Belderio.Units
Imports LoopCAD.Tests.ReportValuesAndPrices
Imports LoopCAD.Tests.RadiantRun

Namespace MoistureGrains

    ''' <summary>The Manual J moisture difference of a drawn project, as the program prints and uses it.</summary>
    <Collection("Workspace")>
    Public Class MoistureGrainsTests

        ''' <summary>
        ''' Two drawn rooms, humidification switched on, Update: the MJ8 Load Report prints the
        ''' summer Moisture Diff (Grains) that Design Conditions works out for the project, and the
        ''' humidification load is 0.68 × ACF × the winter outdoor air (CFM) × the winter grains.
        ''' </summary>
        <Fact>
        Public Sub The_MJ8_load_report_and_the_humidification_load_use_the_design_conditions_grains()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    doc.DesignSettings.ManualJ.IncludeHumidification = True
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim location As New JLocation(doc.DesignSettings.DesignLocation)
                    Dim summer = DesignConditionsControl.GetCoolingGrainsDifference(location, doc.DesignSettings)
                    Dim winter = DesignConditionsControl.GetHeatingGrainsDifference(location, doc.DesignSettings)
                    Dim row = ReportValuesAndPricesTests.RowsOf("MJ8 Load Report", "Moisture Diff (Grains):").Single()
                    Assert.Equal(summer.ToString("0.0"), row(row.IndexOf("Moisture Diff (Grains):") + 1))
                    Dim b = ManualJLoadCalculation.CalculateLoad(doc)
                    Dim cfm = doc.InfiltrationHeatLoss.InfiltrationFlowRate.ConvertTo(UnitVolumetricFlowRate.CFM)
                    Assert.True(cfm > 0 AndAlso winter > 0)
                    Assert.Equal(0.68 * JLoadCalculation.AltitudeCorrection(location.Elevation) * cfm * winter, b.HeatingSystem.HumidityLoad.ConvertTo(UnitPower.Btu_per_Hour), 3)
                End Sub)
        End Sub

    End Class

End Namespace
