Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Radiant
Imports Belderio.Radiant.Fittings
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.GenericMaterials.SupplyReturn
Imports Belderio.Radiant.PanelNumericalModel
Imports Belderio.Units

Namespace Radiant

    ''' <summary>Fittings of the catalogue: supply/return selections, their head loss, the drawing's fittings.</summary>
    Public Class FittingTests

        Private Shared Function Selections(ByVal manifoldID As String, ByVal tubeID As String, ByVal familyID As String) As IFittingSelectionCollection
            Dim data As LoopCADData = LoopCADData.Instance
            Return data.GetSRFittingsSelections(data.ManifoldTypes(manifoldID).ManifoldSettings, data.SafeGetSRTubeType(tubeID), familyID, Nothing)
        End Function

        <Fact>
        Public Sub SelectionHeadLossIsKTimesVelocityHead()
            ' 1" PEX (bore 0.875 in = 22.225 mm, area 3.8795 cm²) at 5 US gpm (0.31545 l/s):
            ' v = 0.8131 m/s; one crimp adapter K = 1.5; water at 15.6 °C, ρ ≈ 999 kg/m³:
            ' ΔP = 1.5 × 999 × 0.8131² / 2 = 495.4 Pa.
            Dim s As IFittingSelection = Selections("MANBRASS", "PEX_1", "PEX_CRIMP")(0)
            Assert.Equal({"PXC_MA_1""x1"""}, s.ComponentIDs.ToArray())
            Dim dp = s.HeadLoss(5 * UnitVolumetricFlowRate.USGPM, 15.6 * UnitTemperature.Celcius, Fluid.Water)
            Assert.Equal(495.4, dp.ConvertTo(UnitPressure.kPa) * 1000, 0)
        End Sub

        <Fact>
        Public Sub SelectionsJoinTubeToManifoldInlet()
            ' A copper header takes a tube of its own size directly, a smaller one by a reducing coupling.
            Dim direct = Selections("MANCOPPER_1", "CUL_1", String.Empty)
            Assert.Equal(FittingComponent._DirectConnectionFittingID, direct(0).ID)
            Assert.Equal(0.0, direct(0).HeadLoss(5 * UnitVolumetricFlowRate.USGPM, 20 * UnitTemperature.Celcius, Fluid.Water).ConvertTo(UnitPressure.kPa))
            Assert.Equal({"CU_RC_1""x3/4"""}, Selections("MANCOPPER_1", "CUL_3_4", String.Empty)(0).ComponentIDs.ToArray())
            ' 1/2" PEX reaches a 1" thread through an adapter and a reducing bushing.
            Dim twoPart = Selections("MANBRASS", "PEX_1_2", "PEX_EXPANSION")
            Assert.Equal({"PXE_MA_1/2""x1/2""", "NPT_RB_1""x1/2"""}, twoPart(0).ComponentIDs.ToArray())
            Assert.Equal("PEX_EXPANSION", twoPart(0).FittingFamilyID)
            ' The family filter keeps only that family's parts; no filter offers both families.
            Assert.All(twoPart, Sub(s) Assert.Equal("PEX_EXPANSION", s.FittingFamilyID))
            Assert.Equal(2, Selections("MANBRASS", "PEX_1", String.Empty).Select(Function(s) s.FittingFamilyID).Distinct().Count())
            ' Copper tube has no part into the assembled panel's 1-1/4" inlet of PEX family.
            Assert.Empty(Selections("MANASSEMBLEDPANEL", "CUL_1", "PEX_CRIMP"))
            Assert.True(LoopCADData.Instance.IsFittingFamilyCompatibleWithTubeType("PEX_CRIMP", "PEX_1"))
            Assert.False(LoopCADData.Instance.IsFittingFamilyCompatibleWithTubeType("PEX_CRIMP", "CUL_1"))
        End Sub

        <Fact>
        Public Sub DrawingFittingsMatchTubesAndSplitEquivalentLength()
            Dim data As LoopCADData = LoopCADData.Instance
            Dim p As PlumbingData = data.SupplyReturnPlumbingData
            Dim cu1 = data.SafeGetSRTubeType("CUL_1"), cu34 = data.SafeGetSRTubeType("CUL_3_4")
            ' Reducing tee, 1" run with 3/4" branch: each run end half of 0.8 ft, the branch 3 ft.
            Dim tee As Tee = p.SelectTee(String.Empty, String.Empty, cu34, cu1, cu1)(0)
            Assert.Equal(0.4, tee.ConnectionA.HeadlossData.EquivalentLength.ConvertTo(UnitLength.Feet), 6)
            Assert.Equal(3.0, tee.ConnectionTee.HeadlossData.EquivalentLength.ConvertTo(UnitLength.Feet), 6)
            Assert.Empty(p.SelectTee(String.Empty, String.Empty, cu1, cu34, cu34))
            ' 45° elbows exist for copper only; PEX never couples to copper.
            Assert.Equal(45.0, p.SelectElbow("CU_SWEAT", String.Empty, cu1, cu1, 45)(0).Angle)
            Dim pex1 = data.SafeGetSRTubeType("PEX_1")
            Assert.Empty(p.SelectElbow(String.Empty, String.Empty, pex1, pex1, 45))
            Assert.Empty(p.SelectCoupler(String.Empty, String.Empty, pex1, cu1))
            Assert.Equal(2, p.SelectCoupler(String.Empty, String.Empty, pex1, data.SafeGetSRTubeType("PEX_3_4")).Count)
        End Sub

        <Fact>
        Public Sub ADrawnFortyFiveDegreeBendInCopperTakesAFortyFiveElbow()
            ' Two 1" copper pipes meet at (100,0): the second turns 45° off the first's line.
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim bend As New PipeNetworkNodeEntity(New PointG(100, 0))
            For Each pts In {({New PointG(0, 0), New PointG(100, 0)}), ({New PointG(100, 0), New PointG(200, 100)})}
                fp.Entities.Add(New Pipe(New Polyline(pts)) With {.Domain = ConnectorSystemDomain.SupplyReturn, .AutoSize = False, .TubeTypeID = "CUL_1"})
            Next
            fp.Entities.Add(bend)
            Call New Global.Belderio.LoopCAD.HydronicFittingCalculations(LoopCADData.Instance.SupplyReturnPlumbingData, ConnectorSystemDomain.SupplyReturn).RefreshPipesAndFittings(doc)
            Assert.EndsWith(" 45 Elbow", bend.Text)
            Assert.Equal(45.0, CType(bend.Data, Fitting).Angle)
        End Sub

        <Fact>
        Public Sub CataloguePartsFoundByRule()
            Dim parts = CType(LoopCADData.Instance.ComponentsData, Belderio.Radiant.GenericMaterials.Radiant.GenericComponenData)
            ' The smallest manifold that serves the circuits; a made-to-order header serves any count.
            Assert.Equal("MANBRASS-7", parts.Manifolds.Query("MANBRASS").SelectOnPortCount("7").ID)
            Assert.Null(parts.Manifolds.Query("MANBRASS").SelectOnPortCount("13"))
            Assert.Equal("MANCOPPER_1", parts.Manifolds.Query("MANCOPPER_1").SelectOnPortCount("20").ID)
            Assert.Equal(1, parts.Fittings.Query(LoopCADData.Instance.SafeGetTubeType("PEX_1_2")).Count)
            ' A folder's own parts, or with its subfolders'.
            Dim fittingsFolder = parts.Folders("Fittings")
            Dim own As New Belderio.Quotation.ComponentCollection, all As New Belderio.Quotation.ComponentCollection
            parts.Components.GetFolderComps(fittingsFolder, False, own)
            parts.Components.GetFolderComps(fittingsFolder, True, all)
            Assert.Empty(own)
            Assert.Contains("UNION_PEX_CRIMP_1/2""", all.Select(Function(c) c.ID))
            Assert.True(parts.AllFolders.Contains("Fittings/Repair couplings"))
        End Sub

        <Fact>
        Public Sub FiniteVolumeModelMatchesOneDimensionalConduction()
            ' 50 mm of k = 1 W/m·K over water held at 40 °C, room at 20 °C above:
            ' q = 20 / (0.05 / 1 + 1 / 10.8) = 140.3 W/m², surface 20 + 140.3 / 10.8 = 33.0 °C.
            Dim areas As New MaterialAreasCollection(New ModelGridSettings) With {
                .WaterTemperature = 40 * UnitTemperature.Celcius, .RoomTemperature = 20 * UnitTemperature.Celcius}
            areas.Add(New MaterialArea("Water", 0, -10, 100, 10, 1000000.0, Color.Blue) With {.FixedTemp = 40})
            areas.Add(New MaterialArea("Slab", 0, 0, 100, 50, 1.0, Color.Gray))
            Dim m As FVMModel = areas.FVMModel
            m.Initialize()
            For i As Integer = 1 To 2000
                m.DoInteration()
            Next
            Assert.True(m.GetMaxDiff() < 0.000001)
            Assert.Equal(140.3, m.q_Up_Avg(), 1)
            Assert.Equal(33.0, m.AverageTopTemp(), 1)
        End Sub

    End Class

End Namespace
