Imports System.Reflection
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports DevComponents.AdvTree
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace SupplyPanelUndo

    ''' <summary>System Design's supply panel after Undo and Redo of a manifold moved between supplies.</summary>
    <Collection("Workspace")>
    Public Class SupplyPanelUndoTests

        ''' <summary>
        ''' Two rooms on a manifold, worked out; in Manifolds/Circuits Add Temperature and the manifold
        ''' dropped on the new supply; then System Design: Edit > Undo lists the manifold under its
        ''' first supply at once, and Redo under the new one.
        ''' </summary>
        <Fact>
        Public Sub Undo_and_Redo_of_a_manifold_move_list_it_under_its_supply()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim manifold = doc.CurrentFloorplan.Manifolds.Cast(Of Manifold)().Single()
                    Dim first = manifold.WaterTemperatureSupply
                    DropOnNewSupply(form, AddTemperature(form), manifold)
                    Dim target = manifold.WaterTemperatureSupply
                    Assert.NotSame(first, target)
                    Dim palette = AllControls(form).OfType(Of WaterTempPalette)().First()
                    ' The supplies whose panel lists the manifold.
                    Dim listing = Function() palette.ExplorerBar1.Groups.Cast(Of DevComponents.DotNetBar.ExplorerBarGroupItem)().Where(Function(g) CType(CType(g.SubItems(0), DevComponents.DotNetBar.ControlContainerItem).Control, WaterTempNodeControl).TreeView1.Nodes.Cast(Of TreeNode)().Any(Function(n) n.Tag Is manifold)).Select(Function(g) g.Tag).ToList()
                    Assert.Equal({CObj(target)}, listing())
                    ' The first Undo takes back the Update that entering System Design ran.
                    Assert.True(form.Undo())
                    Assert.True(form.Undo())
                    Windows.Forms.Application.DoEvents()
                    Assert.Equal({CObj(first)}, listing())
                    Assert.True(form.Redo())
                    Windows.Forms.Application.DoEvents()
                    Assert.Equal({CObj(target)}, listing())
                End Sub)
        End Sub

        ''' <summary>The window shown, the design worked out, then Manifolds/Circuits' Add Temperature clicked; gives that step.</summary>
        Friend Shared Function AddTemperature(form As LoopCADDesktop) As CircuitGridStep
            form.Size = New Size(1600, 1000)
            form.Show()
            LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            Dim gridStep = form.Views.OfType(Of CircuitGridStep)().First(Function(v) v.GetType() Is GetType(CircuitGridStep))
            Assert.True(form.ShowView(gridStep))
            GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(gridStep.AddTemperatureButton, {EventArgs.Empty})
            Return gridStep
        End Function

        ''' <summary>The manifold's node dropped on the new supply's node, as the tree's drop moves it; then System Design.</summary>
        Friend Shared Sub DropOnNewSupply(form As LoopCADDesktop, gridStep As CircuitGridStep, manifold As Manifold)
            Dim manNode = gridStep.CircuitTree.Nodes(0).Nodes.Cast(Of Node)().Single(Function(n) n.Tag Is manifold)
            Dim target = gridStep.CircuitTree.Nodes(1)
            manNode.Remove()
            target.Nodes.Add(manNode)
            GetType(CircuitGridStep).GetMethod("CircuitTree_AfterNodeDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(gridStep, {gridStep.CircuitTree, New TreeDragDropEventArgs(eTreeAction.Mouse, {manNode}, gridStep.CircuitTree.Nodes(0), target, target.Nodes.Count)})
            Assert.Same(target.Tag, manifold.WaterTemperatureSupply)
            Assert.True(form.ShowView(form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))))
        End Sub

    End Class

End Namespace
