Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD
Imports Belderio.Radiant
Imports Belderio.Units
Imports LoopCAD.Tests.RadiantRun

Namespace DefaultPanels

    ''' <summary>The project's default panels, tubing and design ΔT reaching the drawn rooms and circuits.</summary>
    <Collection("Workspace")>
    Public Class DefaultPanelsTests

        ''' <summary>
        ''' On a floor above the main floor (a Floating level, as the new-project wizard makes it),
        ''' another above grade panel with 3/8" PEX on Radiant Settings shows (Apply To All), which
        ''' gives both rooms and their circuits the new panel and tube; then a room given another
        ''' panel and 9 in spacing is put back to the default panel by Reset Panel Settings.
        ''' </summary>
        <Fact>
        Public Sub Apply_to_all_and_reset_panel_settings_give_above_grade_rooms_the_default_panel()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim fp = doc.CurrentFloorplan
                    fp.StructureType = FloorplanStructureType.Floating
                    Dim panel = doc.RadiantDesignDefaults.DefaultPanelAboveGrade
                    Dim first = panel.PanelStructure
                    Assert.False(ResetPanelAndCircuitsToDefaultsCommand.DoCustomizationsExist(FloorplanStructureType.SuspendedPanel))
                    panel.PanelStructure = LoopCADAddOnBase.RadiantProvider.PanelStructures.FilterAboveGrade.Cast(Of RadiantPanelStructure)().First(Function(s) s.Name <> first.Name).Clone()
                    panel.TubeTypeID = "PEX_3_8"
                    Assert.True(ResetPanelAndCircuitsToDefaultsCommand.DoCustomizationsExist(FloorplanStructureType.SuspendedPanel))
                    Call New ResetPanelAndCircuitsToDefaultsCommand(FloorplanStructureType.SuspendedPanel).Execute()
                    Dim rooms = fp.Rooms.Cast(Of Room)().ToList()
                    Assert.All(rooms, Sub(r) Assert.Equal({panel.PanelStructure.Name, "PEX_3_8"}, {r.FloorRadiantPanel.RadiantPanel.PanelStructure.Name, r.FloorRadiantPanel.RadiantPanel.TubeTypeID}))
                    Assert.All(fp.Circuits, Sub(c) Assert.Equal("PEX_3_8", c.TubeTypeID))
                    Assert.False(ResetPanelAndCircuitsToDefaultsCommand.DoCustomizationsExist(FloorplanStructureType.SuspendedPanel))

                    rooms(0).FloorRadiantPanel.RadiantPanel = New RadiantPanel With {.PanelStructure = first.Clone(), .TubeTypeID = "PEX_1_2"}
                    rooms(0).LayoutSettings.Spacing = 9 * UnitLength.Inches
                    Call New ResetPanelsCommand().Execute()
                    Assert.Equal({panel.PanelStructure.Name, "PEX_3_8"}, {rooms(0).FloorRadiantPanel.RadiantPanel.PanelStructure.Name, rooms(0).FloorRadiantPanel.RadiantPanel.TubeTypeID})
                    Assert.Equal(panel.DefaultSpacing.ConvertTo(UnitLength.Inches), rooms(0).LayoutSettings.Spacing.ConvertTo(UnitLength.Inches), 6)
                End Sub)
        End Sub

        ''' <summary>
        ''' The rooms' circuits are laid with the default panel's tube (1/2" PEX), which Update
        ''' keeps: Building Data's tube of each room and the Materials List's coils are 1/2" PEX.
        ''' </summary>
        <Fact>
        Public Sub Rooms_and_circuits_are_laid_with_the_default_panels_tube()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim tube = doc.CurrentFloorplan.DefaultRadiantPanel.TubeTypeID
                    Assert.Equal("PEX_1_2", tube)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Assert.All(doc.CurrentFloorplan.Circuits, Sub(c) Assert.Equal(tube, c.TubeTypeID))
                    Assert.All(doc.CurrentFloorplan.Rooms.Cast(Of Room)(), Sub(r) Assert.Equal(tube, r.FloorRadiantPanel.ActualTubeTypeID))
                    Dim materialsStep = form.Views.OfType(Of Global.Belderio.CAD.Application.MaterialsListStep)().Single()
                    Assert.True(form.ShowView(materialsStep))
                    form.Show()
                    materialsStep.RefreshMaterialsButtonItem.RaiseClick()
                    Dim coils = materialsStep.ShownItems.Where(Function(q) q.Component IsNot Nothing AndAlso q.SourceComponentID.StartsWith("PEX_")).Select(Function(q) q.SourceComponentID).ToList()
                    Assert.NotEmpty(coils)
                    Assert.All(coils, Sub(id) Assert.StartsWith(tube & "_", id))
                End Sub)
        End Sub

        ''' <summary>
        ''' A Heating Design ΔT of 15 °F on the level's default panel (Radiant Settings) gives the
        ''' circuits a design ΔT of 15 and, for the circuit that sets the supply temperature, a flow of
        ''' its output / (500 × 15) gpm, and the Water Supply Summary's Temp Drop prints 15; the
        ''' manifold given its own ΔT of 10 gives its circuits 10.
        ''' </summary>
        <Fact>
        Public Sub The_design_delta_T_of_the_default_panel_and_the_manifold_reaches_the_circuits()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim fp = doc.CurrentFloorplan
                    fp.DefaultRadiantPanel.Heating_DeltaT = 15 * UnitTemperatureDiff.Fahernheit
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Assert.All(fp.Circuits, Sub(c) Assert.Equal(15.0, c.Heating_DesignDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit), 6))
                    Dim critical = fp.Circuits.Cast(Of Circuit)().First(Function(c) c.Heating_SupplyTemperature.ApproxEqualTo(c.Heating_SupplyTempRequired, 0.01 * UnitTemperatureDiff.Fahernheit))
                    Dim byHand = critical.TubingAreas.Heating_TotalActualPower.ConvertTo(UnitPower.Btu_per_Hour) / (500 * 15)
                    Assert.InRange(critical.FlowRate.ConvertTo(UnitVolumetricFlowRate.USGPM), byHand * 0.99, byHand * 1.01)
                    Dim runs = Global.Belderio.CAD.Application.ReportOutput.Run(Global.Belderio.CAD.Application.App.AW.PrintReports().EnabledReports().First(Function(r) r.Name = "Water Supply Summary")).Document.Pages(0).Items.OfType(Of DataDynamics.ActiveReports.Document.TextItem)().ToList()
                    Dim drop = runs.Single(Function(t) t.Text = "Drop²")
                    Dim drops = runs.Where(Function(t) t.Y > drop.Y AndAlso Math.Abs(t.X - drop.X) < 0.3).Select(Function(t) t.Text).Take(fp.Circuits.Count).ToList()
                    Assert.Equal(Enumerable.Repeat("15", fp.Circuits.Count), drops)

                    fp.Manifolds.Single().Heating_DesignDeltaT = 10 * UnitTemperatureDiff.Fahernheit
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Assert.All(fp.Circuits, Sub(c) Assert.Equal(10.0, c.Heating_DesignDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit), 6))
                End Sub)
        End Sub

    End Class

End Namespace
