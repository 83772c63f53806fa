' Builds a small materials list project by hand, with one water temperature feeding one manifold
' that has two PEX circuits and a copper supply and return run. It then checks the project-wide
' volumes, flows, loads, actuator count and tubing summaries derived from that structure. The
' Circuit helper both creates each circuit and adds it to its manifold, so the manifold's totals
' see the circuit with no further call.
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Namespace Radiant

    ''' <summary>Totals of the materials list project over its supplies, manifolds and circuits.</summary>
    Public Class MaterialsListProjectTests

        ''' <summary>
        ''' Heating load is set at 1000 W per gpm, so flows of 1.0 and 0.5 gpm give loads of 1000 W
        ''' and 500 W; every circuit uses 5/8 inch PEX.
        ''' </summary>
        Private Shared Function Circuit(m As MLManifold, number As String, feet As Double, gpm As Double, actuator As Boolean) As MLCircuit
            Dim c As New MLCircuit(Nothing, m) With {.ID = number, .FullNumber = number, .Length = feet * UnitLength.Feet,
                .FlowRate = gpm * UnitVolumetricFlowRate.USGPM, .HasActuator = actuator, .Heating_Load = 1000 * gpm * UnitPower.Watts,
                .TubeType = LoopCADData.Instance.SafeGetTubeType("PEX_5_8")}
            m.Circuits.Add(c)
            Return c
        End Function

        <Fact>
        Public Sub VolumesAndTotalsOverSupplyManifoldsAndCircuits()
            Dim p As New MaterialsListProject
            Dim wt As New MLWaterTemperature("W1") With {.Fluid = New Fluid(30, Fluid.avGlycolType.Propylene)}
            p.WaterTemperatures.Add(wt)
            ' The manifold gets its water temperature in the constructor and is also added to that
            ' temperature's Manifolds list; both links are set by hand.
            Dim m As New MLManifold("M1", Nothing, wt)
            wt.Manifolds.Add(m)
            Circuit(m, "1-10", 300, 1.0, True)
            Circuit(m, "1-2", 200, 0.5, False)
            ' This run length is counted twice, once for supply and once for return, so the
            ' summary below shows 100 ft of CUL_1.
            m.SRInfo.Length = 50 * UnitLength.Feet
            m.SRInfo.TubeType = LoopCADData.Instance.SafeGetSRTubeType("CUL_1")

            ' 500 ft of 0.584" bore = 6.958 gal; 2 x 50 ft of 1.025" bore = 4.287 gal.
            Assert.Equal(11.245, p.TotalSystemVolume.ConvertTo(UnitVolume.GallonsUS), 2)
            ' Glycol volume is 30 % of the system volume: 0.3 × 11.245 = 3.373 gal.
            Assert.Equal(3.373, p.TotalGlycolVolume.ConvertTo(UnitVolume.GallonsUS), 2)
            Assert.Equal(1.5, p.ManifoldsAll.TotalFlow.ConvertTo(UnitVolumetricFlowRate.USGPM), 6)
            ' The helper's loads add up: 1000 W + 500 W.
            Assert.Equal(1500.0, wt.Heating_TotalLoad.ConvertTo(UnitPower.Watts), 6)
            ' Only circuit 1-10 was built with an actuator.
            Assert.Equal(1, p.ManifoldsAll.TotalNumberOfActuators)
            Assert.Equal(1, p.ManifoldsAll.ManifoldsWithAnySupplyReturn.Count)
            Assert.Equal("30% Propylene Glycol", p.HeatingFluidText)

            ' Tubing by type: 500 ft of 5/8" PEX in circuits, a 50 ft supply and return run of 1" copper.
            Dim summary As CircuitTubeTypeSummaryCollection = p.TubingSummary_AllProjectTubing_PipeNetwork_TextSR_Rooms_SnowMelt()
            Assert.Equal(500.0, summary("PEX_5_8").TotalLength.ConvertTo(UnitLength.Feet), 6)
            Assert.Equal(2, summary("PEX_5_8").NumCircuits)
            Assert.Equal(100.0, summary("CUL_1").TotalLength.ConvertTo(UnitLength.Feet), 6)
            ' The supply and return summary of the heating supplies holds the run only.
            Assert.Equal({"CUL_1"}, p.TubingSummary_TextSR_Rooms().Select(Function(t) t.ID).ToArray())
            ' No snow melt supplies exist, so that summary is empty.
            Assert.Equal(0, p.TubingSummary_TextSR_SnowMelt().Count)

            Dim circuits As MLCircuitCollection = p.CircuitsAll
            ' SortByNumber orders by numeric value: compared as text, "1-10" would sort before
            ' "1-2".
            circuits.SortByNumber()
            Assert.Equal({"1-2", "1-10"}, circuits.Select(Function(c) c.FullNumber).ToArray())
        End Sub

    End Class

End Namespace
