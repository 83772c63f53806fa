' Checks the shipped catalogue held by the shared LoopCADData.Instance: tube, manifold, panel
' structure and attachment method look-ups, the component coils, the supply tube queries and the
' manifold selection dialog's starting choice. Every test reads the same singleton, so the
' expected IDs, counts and sizes are tied to the catalogue's contents and must change with it.
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units

Namespace Radiant

    ''' <summary>The shipped catalogue: what it reads, its look-ups and fall-backs.</summary>
    Public Class LoopCADDataTests

        <Fact>
        Public Sub CatalogueReadsTubesManifoldsAndPanels()
            ' Nothing is built here, so every assertion below depends on the shipped catalogue.
            Dim data As LoopCADData = LoopCADData.Instance
            Dim t As TubeType = data.SafeGetTubeType("PEX_5_8")
            ' Precision 3 rounds both values to three decimals, so the bore must round to 0.584
            ' inch.
            Assert.Equal(0.584, t.SizeID.ConvertTo(UnitLength.Inches), 3)
            Assert.Equal("5/8"" PEX", t.Text)
            ' Unknown IDs fall back to the first entry instead of failing.
            Assert.Same(data.TubeTypes(0), data.SafeGetTubeType("NO_SUCH_TUBE"))
            ' Radiant and snow melt projects have separate default manifold types.
            Assert.Equal("MANBRASS", data.GetDefaultRadiantManifoldType().ID)
            Assert.Equal("MANHIFLOW", data.GetDefaultSnowMeltManifoldType().ID)
            Assert.Equal(14.0, data.ManifoldTypes("MANBRASS").MaxFlowrate.ConvertTo(UnitVolumetricFlowRate.USGPM), 6)
            ' Commercial lengths where given, residential ones otherwise; none for supply tubing.
            Assert.Equal(500.0, data.MaxRecommendedCircuitLength(Nothing, t, ProjectCategoryEnum.Commercial).MaxLength.ConvertTo(UnitLength.Feet), 6)
            ' For supply copper the result exists but its MaxLength is Nothing, so callers must
            ' check for Nothing before converting it.
            Assert.Null(data.MaxRecommendedCircuitLength(Nothing, data.SafeGetSRTubeType("CUL_2"), ProjectCategoryEnum.Residential).MaxLength)
            Dim slab As RadiantPanelStructure = data.SafeGetPanelStructure("SLAB_ON_GRADE")
            Assert.Equal(2.0, slab.TubingLayer.TubeDepth.ConvertTo(UnitLength.Inches), 6)
            ' FilterSnowMelt and FilterAboveGrade each return a subset of PanelStructures, and
            ' these counts pin how many catalogue structures are of each kind.
            Assert.Equal(1, data.PanelStructures.FilterSnowMelt().Count)
            Assert.Equal(2, data.PanelStructures.FilterAboveGrade().Count)
            ' Attachment methods: spacing limits and the default tube by kind of project.
            Dim embedded As AttachmentMethod = data.SafeGetAttachmentMethod("ID_EMBEDDED")
            ' The embedded method's upper spacing limit lies somewhere from 18 up to 20 inches,
            ' and both ends of that gap are checked.
            Assert.True(embedded.IsSpacingValid(18 * UnitLength.Inches))
            Assert.False(embedded.IsSpacingValid(20 * UnitLength.Inches))
            Assert.Equal("PEX_1_2", embedded.GetDefaultTubeType(ProjectCategoryEnum.Residential).ID)
            Assert.Equal("PEX_3_4", embedded.GetDefaultTubeType(ProjectCategoryEnum.Commercial).ID)
            ' Fasteners follow the structure's attachment method; each structure names one of them (Building Data shows it).
            Assert.Equal("FAST_TIES", data.GetDefaultFastenerID(slab))
            ' For the staple-up structure the default fastener is the structure's own
            ' FastenerTypeID, while the slab case above is pinned to a fixed ID.
            Assert.Equal(data.SafeGetPanelStructure("STAPLE_UP").FastenerTypeID, data.GetDefaultFastenerID(data.SafeGetPanelStructure("STAPLE_UP")))
        End Sub

        <Fact>
        Public Sub CoilsOfATubeTypeByLength()
            Dim parts = LoopCADData.Instance.ComponentsData
            ' QueryByTubeType narrows the coils to one tube ID and SortByLength puts the longest
            ' first; lengths are rounded to whole feet before they are compared.
            Dim coils = parts.TubeCoils.QueryByTubeType("PEX_1_2").SortByLength(SortOrder.Descending)
            Assert.Equal({1000.0, 500.0, 300.0}, coils.Select(Function(c) Math.Round(c.Length.ConvertTo(UnitLength.Feet))).ToArray())
            Assert.True(parts.HasStraightLengths)
            ' Copper has no coils in TubeCoils but one entry in TubeCoilsWithStraightLengths, so
            ' its straight lengths are only found in the latter collection.
            Assert.Empty(parts.TubeCoils.QueryByTubeType("CUL_1"))
            Assert.Single(parts.TubeCoilsWithStraightLengths.QueryByTubeType("CUL_1"))
            Assert.True(parts.Components.Contains("PEX_1_2_C500"))
        End Sub

        <Fact>
        Public Sub ManifoldDialogOpensOnTheCurrentOrDefaultType()
            Dim types As ManifoldTypeCollection = LoopCADData.Instance.ManifoldTypes
            ' The dialog opens on the type named by the settings it is given.
            Using dlg As New ManifoldSelectionDialog(types, types("MANCOPPER_2").ManifoldSettings, False)
                Assert.Equal("MANCOPPER_2", dlg.SelectedManifoldType.ID)
            End Using
            ' An unknown TypeID with True as the last argument opens on MANHIFLOW, the same ID
            ' that GetDefaultSnowMeltManifoldType returns above.
            Using dlg As New ManifoldSelectionDialog(types, New ManifoldSettings With {.TypeID = "GONE"}, True)
                Assert.Equal("MANHIFLOW", dlg.SelectedManifoldType.ID)
            End Using
        End Sub

        <Fact>
        Public Sub SupplyTubesQueriedByFamilyAndSizeInOrder()
            ' The family filter and the 1.1 inch lower size limit leave out CUL_1, so the list
            ' starts at CUL_1_1_4.
            Dim found As TubeTypeCollection = LoopCADData.Instance.SupplyReturnTubeTypes(Nothing).Query("COPPERL").QueryBySizeLowerLimit(1.1 * UnitLength.Inches)
            Dim sr As New TubeTypeCollection
            ' Adding the items in reverse makes Sort do the ordering: the assertion shows it puts
            ' the collection back in ascending size.
            For Each t As TubeType In found.Reverse()
                sr.Add(t)
            Next
            sr.Sort()
            Assert.Equal({"CUL_1_1_4", "CUL_1_1_2", "CUL_2", "CUL_2_1_2", "CUL_3"}, sr.Select(Function(x) x.ID).ToArray())
            ' A 1" copper tube at 10 US gpm: 10 gpm / (π/4 · 1.025²) in² = 3.89 ft/s.
            Dim v = LoopCADData.Instance.SafeGetSRTubeType("CUL_1").AverageVelocity(10 * UnitVolumetricFlowRate.USGPM)
            Assert.Equal(3.89, v.ConvertTo(UnitVelocity.Feet_Per_Second), 2)
        End Sub

    End Class

End Namespace
