' Checks that supply and return information, including its fitting selection, comes back intact
' when SaveState is passed to RestoreState on a fresh object, and that resetting the selection
' clears it. Also checks that the generic manifold body head losses follow squared flow ratios.
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Units

Namespace Radiant

    ''' <summary>Supply and return information and manifold body losses.</summary>
    Public Class SupplyReturnTests

        <Fact>
        Public Sub SupplyReturnStateSurvivesSaveAndRestore()
            Dim sr As New SupplyReturnInformation With {.TubeTypeID = "CUL_1", .Length = 40 * UnitLength.Feet, .IsAutoSized = False,
                .TubeHeadloss = 2 * UnitPressure.Psi, .EquivalentLengthHeadloss = 0.5 * UnitPressure.Psi, .FittingHeadloss = 1 * UnitPressure.Psi}
            ' The last argument, True, is read back below as IsUSerSelection; the family ID and
            ' component IDs are given here as well.
            sr.FittingSelectionInfo.SetSelection("SEL1", {"C1", "C2"}, "FAM", New String() {}, True)
            ' The total adds the tube, equivalent length and fitting losses: 2 + 0.5 + 1 = 3.5
            ' psi.
            Assert.Equal(3.5, sr.TotalHeadloss.ConvertTo(UnitPressure.Psi), 6)
            Dim copy As New SupplyReturnInformation
            copy.RestoreState(sr.SaveState())
            Assert.Equal("CUL_1", copy.TubeTypeID)
            Assert.False(copy.IsAutoSized)
            Assert.Equal(40.0, copy.Length.ConvertTo(UnitLength.Feet), 6)
            ' The restored total is still 3.5, so all three head losses survive the round trip.
            Assert.Equal(3.5, copy.TotalHeadloss.ConvertTo(UnitPressure.Psi), 6)
            Assert.Equal({"C1", "C2"}, copy.FittingSelectionInfo.ComponentIDs.ToArray())
            Assert.True(copy.FittingSelectionInfo.IsUSerSelection)
            ' SetToTrackDefaults drops the user's choice, leaving an empty family ID and no
            ' component IDs.
            copy.FittingSelectionInfo.SetToTrackDefaults()
            Assert.Equal(String.Empty, copy.FittingSelectionInfo.FittingFamilyID)
            Assert.Empty(copy.FittingSelectionInfo.ComponentIDs)
        End Sub

        <Fact>
        Public Sub ManifoldBodyLossFromFlowCoefficients()
            ' Flow meter manifold, water at 15.6 °C (SG 1): (8/8)² + (1.2/1.2)² = 2 psi.
            Dim dp = GenericManifoldHeadLossCalculation.CalculateManifoldWithFlowMetersBodyHeadloss(8 * UnitVolumetricFlowRate.USGPM, 1.2 * UnitVolumetricFlowRate.USGPM,
                                                                                                   Fluid.Water, 15.6 * UnitTemperature.Celcius)
            ' Each term is the square of flow over coefficient, so doubling the 8 gpm flow would
            ' make its term (16/8)² = 4 psi.
            Assert.Equal(2.0, dp.ConvertTo(UnitPressure.Psi), 2)
            ' Copper header: (10/20)² = 0.25 psi.
            Assert.Equal(0.25, GenericManifoldHeadLossCalculation.CalculateManifoldWithFixedHeadloss(10 * UnitVolumetricFlowRate.USGPM).ConvertTo(UnitPressure.Psi), 6)
        End Sub

    End Class

End Namespace
