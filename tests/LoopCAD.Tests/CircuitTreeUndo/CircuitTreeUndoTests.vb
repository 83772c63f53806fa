Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.RadiantRun

Namespace CircuitTreeUndo

    ''' <summary>Undo and Redo while Manifolds/Circuits is shown, of a change that took circuits out.</summary>
    <Collection("Workspace")>
    Public Class CircuitTreeUndoTests

        ''' <summary>
        ''' Two rooms on a manifold, a circuit segment deleted with the Delete key in Circuits, then
        ''' Manifolds/Circuits shown: Edit > Undo and Redo leave the manifold's circuit rows those the
        ''' manifold then holds.
        ''' </summary>
        <Fact>
        Public Sub Undo_and_Redo_of_a_segment_deleted_list_the_manifolds_circuits()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                    Dim manifold = doc.CurrentFloorplan.Manifolds.Cast(Of Manifold)().Single()
                    Dim segment = manifold.Circuits.SelectMany(Function(c) c.Polyline.SequentialVectorization.Cast(Of Vector)()).First(Function(v) v.Length > 10 AndAlso v.GetMidPoint().X > 300)
                    Click(circuitStep, segment.GetMidPoint().X, segment.GetMidPoint().Y)
                    Assert.IsType(Of CircuitVector)(Assert.Single(App.AW.SelectedEntities))
                    circuitStep.CADTool.InputHandler.KeyDown(Keys.Delete, 0)
                    Dim gridStep = ShowManifoldsCircuits(form)
                    Dim rows = Function() gridStep.CircuitTree.Nodes(0).Nodes(0).Nodes.Cast(Of DevComponents.AdvTree.Node)().Select(Function(n) n.Tag)
                    Assert.Equal(manifold.Circuits, rows())
                    Assert.True(form.Undo())
                    Assert.Equal(manifold.Circuits, rows())
                    Assert.True(form.Redo())
                    Assert.Equal(manifold.Circuits, rows())
                End Sub)
        End Sub

        ''' <summary>A second manifold placed in Circuits, then Manifolds/Circuits shown: Edit > Undo lists the manifolds left.</summary>
        <Fact>
        Public Sub Undo_of_a_manifold_placed_lists_the_manifolds_left()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                    CircuitTools.CircuitToolsTests.PlaceWithPalette(circuitStep, "Manifold", 400)
                    Assert.Equal(2, doc.CurrentFloorplan.Manifolds.Count)
                    Dim gridStep = ShowManifoldsCircuits(form)
                    Assert.True(form.Undo())
                    Dim rows = gridStep.CircuitTree.Nodes.Cast(Of DevComponents.AdvTree.Node)().SelectMany(Function(s) s.Nodes.Cast(Of DevComponents.AdvTree.Node)()).Select(Function(n) n.Tag).OfType(Of Manifold)()
                    Assert.Equal(doc.CurrentFloorplan.Manifolds.Cast(Of Manifold)(), rows)
                End Sub)
        End Sub

        ' The Manifolds/Circuits step shown.
        Private Shared Function ShowManifoldsCircuits(form As Desktop) As CircuitGridStep
            Dim gridStep = form.Views.OfType(Of CircuitGridStep)().First(Function(v) v.GetType() Is GetType(CircuitGridStep))
            Assert.True(form.ShowView(gridStep))
            Return gridStep
        End Function

    End Class

End Namespace
