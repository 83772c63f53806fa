Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.CircuitTools.CircuitToolsTests
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace SupplyPanelLayout

    ''' <summary>System Design's supply panels laid out after Undo and Redo of a manifold moved between supplies.</summary>
    <Collection("Workspace")>
    Public Class SupplyPanelLayoutTests

        ''' <summary>
        ''' Two rooms, each on a manifold of its own, worked out; in Manifolds/Circuits Add Temperature
        ''' and the second manifold dropped on the new supply; then System Design: after Edit > Undo
        ''' and Redo each supply's panel lies inside its place in the bar, below its header.
        ''' </summary>
        <Fact>
        Public Sub Each_supply_panel_stays_below_its_header_after_Undo_and_Redo()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim circuitStep = CType(form.CurrentView, CircuitStep)
                    PlaceWithPalette(circuitStep, "Manifold", 470)
                    Dim first = doc.CurrentFloorplan.Manifolds.Cast(Of Manifold)().First()
                    Dim second = doc.CurrentFloorplan.Manifolds.Cast(Of Manifold)().Last()
                    ' The first manifold's Auto Connect takes both entries; the second's then takes the one beside it.
                    For Each pick In {New With {.Manifold = first, .Radius = 45.0}, New With {.Manifold = second, .Radius = 210.0}}
                        form.StartDrawingOperation(New ManifoldAutoConnectOperation(pick.Manifold))
                        circuitStep.CADTool.InputHandler.MouseUp(MouseButtons.Left, 0, 0, pick.Manifold.Point.X - pick.Radius, pick.Manifold.Point.Y)
                    Next
                    Assert.Equal({1, 1}, {first.Circuits.Count, second.Circuits.Count})
                    SupplyPanelUndo.SupplyPanelUndoTests.DropOnNewSupply(form, SupplyPanelUndo.SupplyPanelUndoTests.AddTemperature(form), second)
                    Dim strip = AllControls(form).OfType(Of WaterTempPalette)().First().ExplorerBar1.Controls.OfType(Of ToolStrip)().Single()
                    ' Each panel within its item of the bar, once the window system's replies are in.
                    Dim laidOut = Sub()
                                      For i = 1 To 10
                                          Windows.Forms.Application.DoEvents()
                                          Threading.Thread.Sleep(20)
                                      Next
                                      Assert.All(strip.Items.OfType(Of ToolStripControlHost)(), Sub(h) Assert.True(h.Bounds.Contains(h.Control.Bounds), $"panel {h.Control.Bounds} outside its place {h.Bounds}"))
                                  End Sub
                    laidOut()
                    ' The first Undo takes back the Update that entering System Design ran.
                    Assert.True(form.Undo() AndAlso form.Undo())
                    laidOut()
                    Assert.True(form.Redo())
                    laidOut()
                End Sub, connect:=False)
        End Sub

    End Class

End Namespace
