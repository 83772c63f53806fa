Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.RadiantRun

Namespace SupplyUndo

    ''' <summary>Undo and Redo of a change that adds a water temperature supply.</summary>
    <Collection("Workspace")>
    Public Class SupplyUndoTests

        ''' <summary>
        ''' Two rooms on a manifold, worked out, Manifolds/Circuits shown: Add Temperature adds a supply
        ''' to the list and the tree; Edit > Undo takes it out of both and Redo brings it back.
        ''' </summary>
        <Fact>
        Public Sub Undo_of_Add_Temperature_takes_the_new_supply_out()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim gridStep = form.Views.OfType(Of CircuitGridStep)().First(Function(v) v.GetType() Is GetType(CircuitGridStep))
                    Assert.True(form.ShowView(gridStep))
                    Dim shown = Function() doc.RadiantHeatingSystem.WaterTempSupplies.Count & " " & gridStep.CircuitTree.Nodes.Count
                    Dim before = shown()
                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(gridStep.AddTemperatureButton, {EventArgs.Empty})
                    Dim added = shown()
                    Assert.NotEqual(before, added)
                    Assert.True(form.Undo())
                    Assert.Equal(before, shown())
                    Assert.True(form.Redo())
                    Assert.Equal(added, shown())
                End Sub)
        End Sub

        ''' <summary>
        ''' A second manifold on the first one's supply: another fluid picked in the Properties bar for
        ''' the first moves it to a new supply of that fluid, its flow following in the same undo step;
        ''' Edit > Undo leaves no empty supply behind.
        ''' </summary>
        <Fact>
        Public Sub Undo_of_a_fluid_pick_that_moved_a_manifold_leaves_no_empty_supply()
            WithManifoldOnSharedSupply(
                Sub(form, doc, designStep, manifold)
                    Dim flow = manifold.FlowRate
                    PickFluid(designStep, LoopCADAddOnBase.Instance().FluidTypeList().First(Function(f) Not f.IsEqualTo(manifold.Fluid)))
                    Assert.Equal(2, doc.RadiantHeatingSystem.WaterTempSupplies.Count)
                    Assert.NotEqual(flow, manifold.FlowRate)
                    Assert.True(form.Undo())
                    Assert.Equal(1, doc.RadiantHeatingSystem.WaterTempSupplies.Count)
                    Assert.Equal(flow, manifold.FlowRate)
                End Sub)
        End Sub

        ''' <summary>
        ''' The two rooms' manifold and a second one placed on its supply, worked out, the first
        ''' selected in the System Design step.
        ''' </summary>
        Friend Shared Sub WithManifoldOnSharedSupply(check As Action(Of LoopCADDesktop, CADDocument, RadiantDesignStep, Manifold))
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                    Dim palette As IToolPalette = circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single()
                    Dim input = circuitStep.CADTool.InputHandler
                    palette.Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)()).Single(Function(b) b.Text = "Manifold").RaiseClick()
                    input.MouseMove(MouseButtons.None, 0, 0, 59, 1)
                    input.MouseMove(MouseButtons.None, 0, 0, 60, 0)
                    input.MouseDown(MouseButtons.Left, 0, 0, 60, 0)
                    input.MouseUp(MouseButtons.Left, 0, 0, 60, 0)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim supplies = doc.RadiantHeatingSystem.WaterTempSupplies
                    Assert.Equal(1, supplies.Count)
                    Assert.Equal(2, supplies(0).Manifolds.Count)
                    Dim designStep = form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))
                    Assert.True(form.ShowView(designStep))
                    Dim manifold = doc.CurrentFloorplan.Manifolds.Cast(Of Manifold)().Single(Function(m) m.Circuits.Count = 2)
                    Click(designStep, 245, -5)
                    Assert.Same(manifold, Assert.Single(App.AW.SelectedEntities))
                    check(form, doc, designStep, manifold)
                End Sub)
        End Sub

        ''' <summary>Picks the fluid in the Properties bar's Fluid Type box, as a mouse pick in its list does.</summary>
        Friend Shared Sub PickFluid(designStep As RadiantDesignStep, fluid As Belderio.Radiant.Fluid)
            Dim box = BarControl(Of ManifoldQuickDesignControl)(designStep).FluidTypeComboBox
            box.SelectedItem = box.Items.Cast(Of Belderio.Radiant.Fluid)().First(Function(f) f.IsEqualTo(fluid))
            GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {EventArgs.Empty})
        End Sub

    End Class

End Namespace
