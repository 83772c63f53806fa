' Builds a room with 11 circuits on one manifold through the Circuits step's palette and an
' auto-connect operation, then shows the radiant design step at a set window size, runs the update
' command and scrolls the water temperature panel. The last circuit counts as shown only if no
' container between the supply's tree and the panel's bar clips it.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.CircuitTools
Imports LoopCAD.Tests.LoopCAD

Namespace WaterTempPanelScroll

    ''' <summary>System Design's Water Temperature panel reaches every circuit of its supply.</summary>
    <Collection("Workspace")>
    Public Class WaterTempPanelScrollTests

        ''' <summary>
        ''' A room of 11 circuits on one manifold, Update, System Design in the program's window size:
        ''' the panel's bar scrolled to its end shows the tree's last circuit whole.
        ''' </summary>
        <Fact>
        Public Sub The_last_of_eleven_circuits_is_reached_by_scrolling_the_panel()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim circuitStep = CircuitToolsTests.ShowCircuitStep(form, host, 0)
                        Dim room = App.AW.CurrentDocument.CurrentFloorplan.Rooms.Cast(Of Room)().Single()
                        ' With automatic counting off, the room keeps the fixed count of 11 that
                        ' the circuit count assertion after auto-connect relies on.
                        room.LayoutSettings.AutoCalculateNumCircuits = False
                        room.LayoutSettings.NumCircuits = 11
                        CircuitToolsTests.PlaceWithPalette(circuitStep, "Manifold", 120)
                        CircuitToolsTests.PlaceWithPalette(circuitStep, "Circuit Entry", 180)
                        Dim manifold = App.AW.CurrentDocument.CurrentFloorplan.Manifolds.Single()
                        form.StartDrawingOperation(New ManifoldAutoConnectOperation(manifold))
                        Dim input = circuitStep.CADTool.InputHandler
                        ' A move and then a left release at 120, 80 are fed straight to the step's
                        ' input handler to finish the auto-connect operation.
                        input.MouseMove(MouseButtons.None, 0, 0, 120, 80)
                        input.MouseUp(MouseButtons.Left, 0, 0, 120, 80)
                        Assert.Equal(11, manifold.Circuits.Count)
                        ' The exact type check skips any view whose class derives from
                        ' RadiantDesignStep.
                        Dim designStep = form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))
                        Assert.True(form.ShowView(designStep))
                        ' Shown in the program's window size, and visited again after another view.
                        form.Size = New Size(1378, 660)
                        form.Show()
                        ' Going to the zone grid and back shows the design step a second time, so
                        ' the panel is checked as laid out on a revisit.
                        Assert.True(form.ShowView(form.Views.OfType(Of ZoneGridView)().First()) AndAlso form.ShowView(designStep))
                        Call New UpdateRadiantCalculationsCommand().Execute()
                        Dim bar = AllControls(form).OfType(Of WaterTempPalette)().Single().ExplorerBar1
                        Dim node = AllControls(bar).OfType(Of WaterTempNodeControl)().FirstOrDefault(Function(n) n.WaterTemp IsNot Nothing)
                        Assert.True(node IsNot Nothing, "the supply's list is not in the panel")
                        Dim tree = node.TreeView1
                        ' Asking for a position as large as the whole scrollable height scrolls
                        ' the bar to its end, since Windows Forms clamps it to the furthest
                        ' reachable position.
                        bar.AutoScrollPosition = New Point(0, bar.DisplayRectangle.Height)
                        Dim last = tree.Nodes(0).LastNode
                        ' The visible area starts as the tree's client area on screen and shrinks
                        ' by each ancestor's client area, the bar's included, because the
                        ' intersection runs before the loop test.
                        Dim shown = tree.RectangleToScreen(tree.ClientRectangle)
                        Dim c As Control = tree
                        Do
                            c = c.Parent
                            shown.Intersect(c.RectangleToScreen(c.ClientRectangle))
                        Loop Until c Is bar
                        ' The last child of the first root node is the last circuit, and its
                        ' bounds are mapped from tree coordinates to the screen before the check.
                        Assert.True(shown.Contains(tree.RectangleToScreen(last.Bounds)), $"the last circuit ({last.Text}) is not shown whole")
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
