Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.RadiantRun

Namespace BarFluid

    ''' <summary>A fluid picked in the Properties bar for a manifold.</summary>
    <Collection("Workspace")>
    Public Class BarFluidTests

        ''' <summary>
        ''' Two rooms on a manifold, worked out, the manifold clicked in System Design: another fluid
        ''' picked with the mouse in the bar's Fluid Type (its box is a drop-down list, whose text a
        ''' pick leaves unchanged, and which Mono may make active without the focus, so that no Enter
        ''' or leaving follows) is one undo step at once, Manifold Properties, the bar's boxes still
        ''' standing while the list closes, and the manifold's flow follows it; Edit > Undo brings
        ''' back the old fluid and flow, Redo the new ones.
        ''' </summary>
        <Fact>
        Public Sub A_fluid_picked_in_the_properties_bar_applies()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim designStep = form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))
                    Assert.True(form.ShowView(designStep))
                    Dim manifold = doc.CurrentFloorplan.Manifolds.Single()
                    ' Its box (x 234-246 about the shared wall at y 0), off its leaders and the wall.
                    Click(designStep, 245, -5)
                    Assert.Same(manifold, Assert.Single(App.AW.SelectedEntities))
                    Dim flow = manifold.FlowRate
                    Dim bar = BarControl(Of ManifoldQuickDesignControl)(designStep)
                    Dim box = bar.FluidTypeComboBox
                    Dim glycol = box.Items.Cast(Of Belderio.Radiant.Fluid)().First(Function(f) Not f.IsEqualTo(manifold.Fluid))
                    box.SelectedItem = glycol
                    ' Mono's drop-down list sets the item clicked, then raises the pick committed, then closes.
                    GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {EventArgs.Empty})
                    Assert.False(bar.HeightInputTextBox.IsDisposed)
                    Assert.Equal("Manifold Properties", doc.UndoManager.UndoName)
                    Assert.True(glycol.IsEqualTo(manifold.Fluid))
                    Dim glycolFlow = manifold.FlowRate
                    Assert.NotEqual(flow, glycolFlow)
                    Assert.True(form.Undo())
                    Assert.False(glycol.IsEqualTo(manifold.Fluid))
                    Assert.Equal(flow, manifold.FlowRate)
                    Assert.True(form.Redo())
                    Assert.True(glycol.IsEqualTo(manifold.Fluid))
                    Assert.Equal(glycolFlow, manifold.FlowRate)
                End Sub)
        End Sub

    End Class

End Namespace
