' Checks the fluid, head loss and panel output calculations against hand-worked figures, using two
' helpers that build a 16 × 12 mm PEX tube type and a concrete slab panel structure from scratch
' instead of taking them from the catalogue. The panel tests pair each forward calculation with
' its inverse, water temperature to output and back, or flow to return temperature and back, so a
' change that breaks either direction fails. Slab() builds a new structure on every call, so the
' test that resets its insulation R leaves the other tests unaffected.
Imports Belderio.HeatLoss
Imports Belderio.Radiant
Imports Belderio.Radiant.ISO11855
Imports Belderio.Units

Namespace Radiant

    ''' <summary>Fluid properties, tube head loss and panel output against hand-worked values.</summary>
    Public Class RadiantCalculationTests

        ''' <summary>16 x 12 mm PEX (family material Pex).</summary>
        Private Shared Function Pex16() As TubeType
            Dim fam As New TubeFamily("PEX", "PEX", TubeFamily.MaterialType.Pex, New SupplyReturn.FittingGroup("PEX", "PEX"))
            ' The two lengths after the nominal size are 12 mm and then 16 mm, the bore and the
            ' outside diameter given in the summary.
            Return New TubeType("PEX16", fam, NominalPipeSize.PipeSizes.FiveEighthsInch, 12 * UnitLength.mm, 16 * UnitLength.mm)
        End Function

        ''' <summary>A concrete slab (k 1.2) of 100 mm with tubes 45 mm down, over 50 mm of insulation (k 0.04).</summary>
        Private Shared Function Slab() As RadiantPanelStructure
            Dim ps As New RadiantPanelStructure With {.Name = "Slab", .PanelType = RadiantPanelStructure.RadiantPanelType.Slab}
            ' TubeOffset puts the tubes 45 mm into the 100 mm layer, which leaves 55 mm of
            ' concrete below them for RvBelowTubingLayer.
            Dim tl As New TubingLayer With {.Name = "Concrete", .Thickness = 100 * UnitLength.mm, .TubeOffset = 45 * UnitLength.mm,
                                             .Spacing = 150 * UnitLength.mm, .Material = New BuildingMaterial("Concrete", 1.2 * UnitThermalConductivity.k_SI)}
            ps.PanelAssembly.Layers.Add(tl)
            ' This insulation layer is Layers(1), the index the thickness check reads; 50 mm at k
            ' 0.04 gives 1.25 m²K/W.
            ps.PanelAssembly.Layers.Add(New BuildingLayerMaterial(New BuildingMaterial("EPS", 0.04 * UnitThermalConductivity.k_SI), 50 * UnitLength.mm))
            Return ps
        End Function

        <Fact>
        Public Sub WaterPropertiesAt20And60C()
            Dim w As Fluid = Fluid.Water
            Assert.Equal(998.2, w.Density(20 * UnitTemperature.Celcius).ConvertTo(UnitDensity.Kg_meter3), 1)
            Assert.Equal(983.2, w.Density(60 * UnitTemperature.Celcius).ConvertTo(UnitDensity.Kg_meter3), 1)
            ' Viscosity is scaled to mPa·s before the comparison, so 1.002 stands for 0.001002
            ' Pa·s.
            Assert.Equal(1.002, w.Viscosity(20 * UnitTemperature.Celcius).ConvertTo(UnitViscosity.Pa_s) * 1000, 2)
            Assert.Equal(0.463, w.Viscosity(60 * UnitTemperature.Celcius).ConvertTo(UnitViscosity.Pa_s) * 1000, 3)
            ' Precision 0 compares whole J/kg·K.
            Assert.Equal(4182, w.HeatCapacity(20 * UnitTemperature.Celcius).ConvertTo(UnitSpecificHeat.J_per_kg_K), 0)
        End Sub

        <Fact>
        Public Sub GlycolIsDenserThickerAndHoldsLessHeatThanWater()
            Dim t As Measure(Of UnitTemperature) = 20 * UnitTemperature.Celcius
            Dim pg As New Fluid(30, Fluid.avGlycolType.Propylene)
            Assert.True(pg.Density(t) > Fluid.Water.Density(t))
            ' At 20 °C, 30 % propylene glycol must be more than twice as viscous as water.
            Assert.True(pg.Viscosity(t).ConvertTo(UnitViscosity.Pa_s) > 2 * Fluid.Water.Viscosity(t).ConvertTo(UnitViscosity.Pa_s))
            Assert.InRange(pg.HeatCapacity(t).ConvertTo(UnitSpecificHeat.J_per_kg_K), 3800, 3900)
            ' IsEqualTo compares content, not references: a separately built fluid with the same
            ' settings matches, and changing only the glycol type makes it differ.
            Assert.True(pg.IsEqualTo(New Fluid(30, Fluid.avGlycolType.Propylene)))
            Assert.False(pg.IsEqualTo(New Fluid(30, Fluid.avGlycolType.Ethylene)))
        End Sub

        <Fact>
        Public Sub TurbulentHeadLossBySwameeJain()
            ' 0.1 L/s of 20 °C water in a 20 mm bore, 100 m: v 0.318 m/s, Re 6343, f 0.0358, 9.04 kPa.
            Dim dp = Headloss.CircuitHeadloss_DarcyWeisbach(0.1 * UnitVolumetricFlowRate.Liters_Per_s, 20 * UnitTemperature.Celcius,
                                                            100 * UnitLength.Meters, 20 * UnitLength.mm, Fluid.Water)
            ' At precision 1 both values round to one decimal, so any result from about 8.95 to
            ' 9.05 kPa passes.
            Assert.Equal(9.04, dp.ConvertTo(UnitPressure.kPa), 1)
        End Sub

        <Fact>
        Public Sub LaminarHeadLossMatchesHagenPoiseuille()
            ' 0.01 L/s, Re 634: 128 µ L Q / (π D⁴) = 255 Pa.
            Dim dp = Headloss.CircuitHeadloss_DarcyWeisbach(0.01 * UnitVolumetricFlowRate.Liters_Per_s, 20 * UnitTemperature.Celcius,
                                                            100 * UnitLength.Meters, 20 * UnitLength.mm, Fluid.Water)
            ' The result is scaled from kPa to Pa and must round to 255 Pa.
            Assert.Equal(255.1, dp.ConvertTo(UnitPressure.kPa) * 1000, 0)
            ' Zero flow must give exactly zero, which is checked on RawValue.
            Assert.Equal(0.0, Headloss.CircuitHeadloss_DarcyWeisbach(UnitVolumetricFlowRate.Zero, 20 * UnitTemperature.Celcius,
                                                                      100 * UnitLength.Meters, 20 * UnitLength.mm, Fluid.Water).RawValue)
        End Sub

        <Fact>
        Public Sub FloorOutputFollowsTheCharacteristicCurve()
            Dim pt As New PanelTempsCalculation
            ' 8.92 x 9^1.1 = 100 W/m²; and back.
            Assert.Equal(100.0, pt.PanelOutputAtSurfaceTemp(29 * UnitTemperature.Celcius, 20 * UnitTemperature.Celcius).ConvertTo(UnitPowerFlux.Watts_Per_m2), 0)
            Assert.Equal(29.0, pt.TempSurfacePanel(100 * UnitPowerFlux.Watts_Per_m2, 20 * UnitTemperature.Celcius).ConvertTo(UnitTemperature.Celcius), 1)
            ' A surface cooler than the room gives zero output rather than a negative one.
            Assert.Equal(0.0, pt.PanelOutputAtSurfaceTemp(18 * UnitTemperature.Celcius, 20 * UnitTemperature.Celcius).RawValue)
        End Sub

        <Fact>
        Public Sub SlabOutputAtWaterTemperature()
            ' R = R_r 0.0196 + R_x 0.0218 + 0.045/1.2 = 0.0789 m²K/W; K_H = 1/(R + 1/10.8) = 5.83 W/m²K;
            ' 40 °C water, 20 °C room: q 0.0789 + (q/8.92)^(1/1.1) = 20 K gives q = 119.5 W/m².
            Dim pt As New PanelTempsCalculation
            Dim fc As New FloorCalculations
            Dim spacing As Measure(Of UnitLength) = 150 * UnitLength.mm
            ' The Nothing argument is left unset here; 5.83 follows from 1/(0.0789 + 1/10.8) =
            ' 1/0.1715.
            Assert.Equal(5.83, fc.KH_Heating(Slab(), Pex16(), spacing, Nothing).ConvertTo(UnitUValue.W_per_m2_K), 2)
            ' The last argument is the covering R, zero here, so this is the bare slab.
            Dim q = pt.PanelOutputAtWaterTemp(40 * UnitTemperature.Celcius, Slab(), Pex16(), spacing, 20 * UnitTemperature.Celcius, 0 * UnitRValue.RSI)
            Assert.InRange(q.ConvertTo(UnitPowerFlux.Watts_Per_m2), 119.0, 120.0)
            ' The mean water temperature for that output at its surface temperature is 40 °C again.
            Dim ts = pt.TempSurfacePanel(q, 20 * UnitTemperature.Celcius)
            ' TempWaterMean inverts the output calculation and must return 40 °C to within 0.005
            ' K.
            Assert.Equal(40.0, pt.TempWaterMean(Slab(), Pex16(), spacing, ts, 20 * UnitTemperature.Celcius, 0 * UnitRValue.RSI, q).ConvertTo(UnitTemperature.Celcius), 2)
            ' A covering adds resistance and lowers the output.
            Dim covered = pt.PanelOutputAtWaterTemp(40 * UnitTemperature.Celcius, Slab(), Pex16(), spacing, 20 * UnitTemperature.Celcius, 0.1 * UnitRValue.RSI)
            Assert.True(covered < q)
        End Sub

        <Fact>
        Public Sub SnowMeltSlabOutputAndWaterTemperature()
            ' Surface held at 0.5 °C, water at 40 °C: q = 39.5 K / 0.0789 m²K/W = 500.8 W/m², and back.
            Dim sm As New SnowMeltWaterTempCalc
            Dim spacing As Measure(Of UnitLength) = 150 * UnitLength.mm
            Dim q = sm.PanelOutputAtWaterTemp(40 * UnitTemperature.Celcius, Slab(), Pex16(), spacing, 0.5 * UnitTemperature.Celcius)
            Assert.Equal(500.8, q.ConvertTo(UnitPowerFlux.Watts_Per_m2), 0)
            Assert.Equal(40.0, sm.TempWaterMeanSnowMelt(Slab(), Pex16(), spacing, q, 0.5 * UnitTemperature.Celcius).ConvertTo(UnitTemperature.Celcius), 3)
            ' Water at 0 °C, below the 0.5 °C surface, gives zero rather than negative output.
            Assert.Equal(0.0, sm.PanelOutputAtWaterTemp(0 * UnitTemperature.Celcius, Slab(), Pex16(), spacing, 0.5 * UnitTemperature.Celcius).RawValue)
        End Sub

        <Fact>
        Public Sub SlabLayersAboveAndBelowTheTubes()
            Dim ps As RadiantPanelStructure = Slab()
            ' Above the tubes there are 45 mm of concrete at k 1.2: 0.045 / 1.2 = 0.0375 m²K/W.
            Assert.Equal(0.0375, ps.RvAboveTubingLayer.ConvertTo(UnitRValue.RSI), 4)
            ' 55 mm of concrete below the tubes and 50 mm of insulation: 0.0458 + 1.25.
            Assert.Equal(1.2958, ps.RvBelowTubingLayer.ConvertTo(UnitRValue.RSI), 4)
            ' Leaving out the slab layers leaves only the insulation: 0.05 / 0.04 = 1.25.
            Assert.Equal(1.25, ps.RvBelowTubingLayer_NotIncludingSlabLayers.ConvertTo(UnitRValue.RSI), 4)
            ' Setting the insulation R changes the material layer's thickness.
            ps.PrimaryInsulationLayer.Rv = 2.5 * UnitRValue.RSI
            ' 2.5 m²K/W at k 0.04 needs 2.5 × 0.04 = 0.1 m, the 100 mm asserted.
            Assert.Equal(100.0, ps.PanelAssembly.Layers(1).Thickness.ConvertTo(UnitLength.mm), 3)
        End Sub

        <Fact>
        Public Sub CooledCircuitReturnTemperatureAndFlowAgree()
            ' K_H 5, 10 m², 0.05 L/s (m cp 208 W/K): Tout = 26 − 10 e^(−50/208) = 18.14 °C.
            Dim p As New PanelCoolingModelParams With {.KH = 5 * UnitUValue.W_per_m2_K, .Area = 10 * UnitArea.Meters2,
                .Tin = 16 * UnitTemperature.Celcius, .Troom = 26 * UnitTemperature.Celcius, .Flow = 0.05 * UnitVolumetricFlowRate.Liters_Per_s}
            ' SolveTout_Q fills Tout and Qroom in p from KH, Area, Tin, Troom and Flow.
            PanelCoolingCalculator.SolveTout_Q(p)
            Assert.Equal(18.14, p.Tout.ConvertTo(UnitTemperature.Celcius), 2)
            ' Qroom is the heat the water picks up: about 208 W/K × (18.14 − 16) K.
            Assert.Equal(444.5, p.Qroom.ConvertTo(UnitPower.Watts), 0)
            ' Given that Tout, the flow comes back.
            Dim q As New PanelCoolingModelParams With {.KH = p.KH, .Area = p.Area, .Tin = p.Tin, .Troom = p.Troom, .Tout = p.Tout}
            PanelCoolingCalculator.SolveFlow_Tout(q)
            Assert.Equal(0.05, q.Flow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 4)
        End Sub

        <Fact>
        Public Sub HeatedCircuitWithBacklossBalances()
            Dim p As New PanelHeatingModelParams With {.Area = 15 * UnitArea.Meters2, .Tin = 40 * UnitTemperature.Celcius, .Troom = 20 * UnitTemperature.Celcius,
                .Flow = 0.04 * UnitVolumetricFlowRate.Liters_Per_s, .Backloss_Fraction = 0.1, .Backloss_Fixed = 20 * UnitPower.Watts,
                .PanelStructure = Slab(), .TubeType = Pex16(), .Spacing = 150 * UnitLength.mm, .CoveringRV = 0 * UnitRValue.RSI}
            ' KH is never set on p yet is read back below, so SolveTout_Q also fills it from the
            ' structure, tube, spacing and covering.
            PanelHeatingCalculator.SolveTout_Q(p)
            ' The water gives the room heat plus the back loss: 10 % of the total plus the fixed 20 W.
            Dim total As Double = p.Qroom.ConvertTo(UnitPower.Watts) + p.Qback.ConvertTo(UnitPower.Watts)
            ' Example: with 10 % and 20 W fixed, a total of 520 W gives 0.1 × 500 + 20 = 70 W of
            ' back loss.
            Assert.Equal(0.1 * (total - 20) + 20, p.Qback.ConvertTo(UnitPower.Watts), 1)
            Assert.True(p.Tout > p.Troom AndAlso p.Tout < p.Tin)
            ' The reverse case is given KH directly instead of a panel structure, and no flow.
            Dim back As New PanelHeatingModelParams With {.Area = p.Area, .Tin = p.Tin, .Troom = p.Troom, .Tout = p.Tout, .Backloss_Fraction = 0.1,
                .Backloss_Fixed = p.Backloss_Fixed, .KH = p.KH}
            PanelHeatingCalculator.SolveFlow_Tout(back)
            Assert.Equal(0.04, back.Flow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 4)
        End Sub

    End Class

End Namespace
