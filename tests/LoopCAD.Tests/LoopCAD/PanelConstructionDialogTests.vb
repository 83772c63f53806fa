' Checks the panel construction dialog's rules against the panel structures in the shared
' LoopCADData instance. StructuresFor filters that list by floor plan structure type, and
' DetailsText builds a panel's details text differently for manual and calculated heat loss
' projects.
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD
Imports Belderio.Radiant
Imports Xunit

Namespace LoopCAD

    ''' <summary>
    ''' The panel construction dialog's rules: the structures offered per kind of level, and the
    ''' insulation shown in manual heat loss projects in place of the R-value below the tubing.
    ''' </summary>
    Public Class PanelConstructionDialogTests

        <Fact>
        Public Sub StructuresOfferedFollowTheKindOfLevel()
            Dim all = Belderio.Radiant.GenericMaterials.LoopCADData.Instance.PanelStructures
            Dim slabs = PanelConstructionDialogController.StructuresFor(all, FloorplanStructureType.BasementSlab)
            Dim floors = PanelConstructionDialogController.StructuresFor(all, FloorplanStructureType.AboveGrade)
            Dim snow = PanelConstructionDialogController.StructuresFor(all, FloorplanStructureType.SnowMelt)
            Assert.NotEmpty(slabs)
            Assert.NotEmpty(floors)
            Assert.NotEmpty(snow)
            ' Basement slab levels offer only Slab or InFloorSlab panel types.
            Assert.All(slabs, Sub(p) Assert.True(p.PanelType = RadiantPanelStructure.RadiantPanelType.Slab OrElse p.PanelType = RadiantPanelStructure.RadiantPanelType.InFloorSlab))
            ' No structure offered for above-grade levels is also offered for basement slabs.
            Assert.All(floors, Sub(p) Assert.DoesNotContain(p, slabs))
            ' Snow melt structures are picked by category, matched case-insensitively through
            ' ToLower.
            Assert.All(snow, Sub(p) Assert.Contains("snow", p.Category.ToLower()))
            ' A generic level filters nothing out and offers every structure.
            Assert.Equal(all.Count, PanelConstructionDialogController.StructuresFor(all, FloorplanStructureType.Generic).Count)
        End Sub

        <Fact>
        Public Sub ManualHeatlossProjectsShowThePanelInsulation()
            Dim panel = Belderio.Radiant.GenericMaterials.LoopCADData.Instance.PanelStructures(0)
            ' The third argument selects a manual heat loss project. Each of the two details texts
            ' must carry exactly one of the two labels.
            Dim manual = PanelConstructionDialog.DetailsText(panel, Nothing, True, PanelConstructionDialog.PanelDialogCoolingMode.Standard)
            Dim calculated = PanelConstructionDialog.DetailsText(panel, Nothing, False, PanelConstructionDialog.PanelDialogCoolingMode.Standard)
            Assert.Contains("Panel insulation:", manual)
            Assert.DoesNotContain("R below tubing:", manual)
            Assert.Contains("R below tubing:", calculated)
            Assert.DoesNotContain("Panel insulation:", calculated)
        End Sub

    End Class

End Namespace
