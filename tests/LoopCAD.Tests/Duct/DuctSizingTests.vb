Imports Belderio.Duct
Imports Belderio.Duct.ManualD
Imports Belderio.Duct.ManualD.Fittings
Imports Belderio.Units

Namespace Duct

    ''' <summary>Duct friction, sizing and an air handler's duct system against hand-worked values.</summary>
    Public Class DuctSizingTests

        <Fact>
        Public Sub FrictionAndSizesMatchTheFrictionChart()
            ' Friction chart, galvanized round duct: 100 cfm in a 6 in. duct loses about
            ' 0.083 in. w.c. per 100 ft; at 0.08 it needs a little over 6 in., so 7 in. is chosen.
            Assert.Equal(0.083, AirDuctCalculator.FrictionRate(100 * UnitVolumetricFlowRate.CFM, 6 * UnitLength.Inches).ConvertTo(UnitFrictionRate.IWC_per_100ft), 3)
            Dim d = AirDuctCalculator.Diameter(100 * UnitVolumetricFlowRate.CFM, 0.08 * UnitFrictionRate.IWC_per_100ft)
            Assert.Equal(6.05, d.ConvertTo(UnitLength.Inches), 2)
            Assert.Equal(7.0, AirDuctCalculator.StandardRoundSize(d).ConvertTo(UnitLength.Inches))

            ' Huebscher: 14 x 8 in. is 1.30 (112)^0.625 / 22^0.25 = 11.46 in. round.
            Assert.Equal(11.46, New MeasureRectangle(14 * UnitLength.Inches, 8 * UnitLength.Inches).Diameter.ConvertTo(UnitLength.Inches), 2)

            ' An elbow of C = 0.15 in an 8 in. duct at 400 cfm (1146 fpm, Re 78,000, f = 0.0208):
            ' 0.15 x 0.667 ft / 0.0208 = 4.8 ft of straight duct.
            Dim elbow = DuctFittingCollection.Standard("R-EL1")
            Assert.Equal(4.8, elbow.EquivalentLength(400 * UnitVolumetricFlowRate.CFM, 8 * UnitLength.Inches).ConvertTo(UnitLength.Feet), 1)
        End Sub

        <Fact>
        Public Sub AirHandlerDuctsAreSizedByEqualFriction()
            ' 0.1 in. w.c. over 40 + 30 ft of supply and 30 ft of return gives 0.1 in./100 ft.
            ' 400 cfm shared 9000 : 3000 Btu/h is 300 and 100 cfm. Trunk 400 cfm: 9.68 in. -> 10 in.
            ' (733 fpm). Runout 300 cfm: 8.70 in. -> 9 in. at 679 fpm, above 600, so 10 in.
            ' Runout 100 cfm: 5.78 in. -> 6 in. (509 fpm). Return 400 cfm: 10 in. at 733 fpm is
            ' above 600 for a branch, so 12 in.
            Dim ah As New AirHandler With {.ESP = 0.1 * UnitPressure.IWC, .HeatingFlow = 400 * UnitVolumetricFlowRate.CFM}
            Dim trunk As New Belderio.Duct.Duct(DuctType.HangingDuct, 40 * UnitLength.Feet, DuctShape.RoundDuct, DuctMaterial.SpirialGalvanizedSteel)
            ah.SupplyDucts.Add(trunk)
            Dim big = trunk.AddRunout("big", 20 * UnitLength.Feet)
            big.AirTerminal = New AirTerminal("g1") With {.HeatingLoad = 9000 * UnitPower.Btu_per_Hour}
            Dim small = trunk.AddRunout("small", 30 * UnitLength.Feet)
            small.AirTerminal = New AirTerminal("g2") With {.HeatingLoad = 3000 * UnitPower.Btu_per_Hour}
            Dim ret As New Belderio.Duct.Duct(DuctType.HangingDuct, 30 * UnitLength.Feet, DuctShape.RoundDuct, DuctMaterial.SpirialGalvanizedSteel)
            ret.AirTerminal = New AirTerminal("r1")
            ah.ReturnDucts.Add(ret)

            Calculations.Evaluate(ah)

            Assert.Equal(100.0, ah.TELTotal.ConvertTo(UnitLength.Feet), 6)
            Assert.Equal(0.1, ah.FrictionRate.ConvertTo(UnitFrictionRate.IWC_per_100ft), 6)
            Assert.Equal(300.0, big.AirTerminal.HeatingFlow.ConvertTo(UnitVolumetricFlowRate.CFM), 6)
            Assert.Null(big.AirTerminal.CoolingFlow)
            Assert.Equal(400.0, trunk.DesignFlow.ConvertTo(UnitVolumetricFlowRate.CFM), 6)
            Assert.Equal({10.0, 10.0, 6.0}, ah.AllDownstreamSupplyDucts.Select(Function(x) x.FinalSize.Diameter.ConvertTo(UnitLength.Inches)).Select(Function(x) Math.Round(x, 6)).ToArray())
            Assert.Equal(733, CInt(trunk.Velocity.ConvertTo(UnitVelocity.Feet_Per_Min)))
            Assert.Equal(12.0, ret.FinalSize.Diameter.ConvertTo(UnitLength.Inches), 6)
            Assert.Equal(400.0, ret.DesignFlow.ConvertTo(UnitVolumetricFlowRate.CFM), 6)

            ' With no static pressure there is no friction rate to size at: sizes are left empty.
            ah.ESP = UnitPressure.Zero
            Calculations.Evaluate(ah)
            Assert.Equal(0.0, trunk.FinalSize.Area.RawValue)
        End Sub

    End Class

End Namespace
