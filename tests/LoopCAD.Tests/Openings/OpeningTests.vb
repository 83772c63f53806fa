Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace Openings

    <Collection("Workspace")>
    Public Class OpeningTests

        ' The program started on a new project with the helper's 240 x 120 in room drawn in its
        ' floor plan step, a window placed by the Floorplan palette's Add Window on the room's
        ' bottom (exterior) wall at x 100 and a door by Add Door on its top wall at x 60, as the
        ' user does: the button, the pointer moved to the wall, a click.
        Private Shared Sub WithWindowAndDoor(body As Action(Of Desktop, FloorplanStep, CADDocument))
            ' The program starts with no project open (a test before may have left one current).
            ApplicationWorkspaceClass.Instance().CurrentDocument = Nothing
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        App.AW.NewDocument()
                        Dim doc = App.AW.CurrentDocument
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        Dim palette = floorplanStep.ToolPalettes.OfType(Of FloorplanTools)().Single()
                        For Each place In {Tuple.Create("Add Window", 100.0, 0.0), Tuple.Create("Add Door", 60.0, 120.0)}
                            palette.Control.Controls.OfType(Of Button)().Single(Function(b) b.Text = place.Item1).PerformClick()
                            floorplanStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, place.Item2, place.Item3 + 5)
                            Click(floorplanStep, place.Item2, place.Item3)
                        Next
                        body(form, floorplanStep, doc)
                    End Using
                End Sub)
        End Sub

        Private Shared Sub Click(view As DrawingViewBase, x As Double, y As Double)
            view.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, x, y)
            view.CADTool.InputHandler.MouseUp(MouseButtons.Left, 0, 0, x, y)
        End Sub

        ''' <summary>
        ''' A window and a door placed on the room's exterior walls go into them where clicked, and
        ''' the design brought up to date gives the room their losses, U x A x dT each (16 ft² both).
        ''' </summary>
        <Fact>
        Public Sub Placed_window_and_door_add_their_losses_to_the_room()
            WithWindowAndDoor(
                Sub(form, floorplanStep, doc)
                    Dim window = Assert.Single(doc.CurrentFloorplan.Entities.OfType(Of Window)())
                    Dim door = Assert.Single(doc.CurrentFloorplan.Entities.OfType(Of Door)())
                    Assert.Equal("Add Door", doc.UndoManager.UndoName)
                    Assert.True(window.ParentWall.IsExposed)
                    Assert.Equal(100.0, window.Vector.GetMidPoint().X, 6)
                    Assert.Equal(120.0, door.Vector.GetMidPoint().Y, 6)
                    Dim room = CType(doc.CurrentFloorplan.Rooms(0), Room)
                    Dim dT = room.HeatingDesignTemperature.ConvertTo(UnitTemperature.Fahernheit) - doc.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp.ConvertTo(UnitTemperature.Fahernheit)
                    Assert.Equal(16.0 / window.Construction.Rv.ConvertTo(UnitRValue.R) * dT, room.WindowLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
                    Assert.Equal(16.0 / door.Construction.Rv.ConvertTo(UnitRValue.R) * dT, room.DoorLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
                End Sub)
        End Sub

        ''' <summary>
        ''' A click on a placed window selects it and the Properties bar shows the window's
        ''' property control; Edit > Properties... shows it too; dragged to the room's left wall it
        ''' moves there as Move Window. A clicked door shows the door's.
        ''' </summary>
        <Fact>
        Public Sub Clicked_window_and_door_show_their_property_controls()
            WithWindowAndDoor(
                Sub(form, floorplanStep, doc)
                    Click(floorplanStep, 110, 0)
                    Assert.IsType(Of Window)(Assert.Single(App.AW.SelectedEntities))
                    Assert.IsType(Of MJWindowPropertyControl)(floorplanStep.PropertiesDockContainer.Controls.Cast(Of Control)().Single())
                    Dim shown As MJWindowPropertyControl = Nothing
                    WhenShown(Of EntityPropertiesDialog)(
                        Sub() form.PropertiesMenuItem.RaiseClick(),
                        Sub(dialog) shown = AllControls(dialog).OfType(Of MJWindowPropertyControl)().FirstOrDefault())
                    Assert.NotNull(shown)
                    Dim window = CType(App.AW.SelectedEntities(0), Window)
                    floorplanStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, 110, 0)
                    floorplanStep.CADTool.InputHandler.MouseMove(MouseButtons.Left, 0, 0, 2, 60)
                    floorplanStep.CADTool.InputHandler.MouseUp(MouseButtons.Left, 0, 0, 2, 60)
                    Assert.Equal("Move Window", doc.UndoManager.UndoName)
                    Assert.Equal(0.0, window.Vector.GetMidPoint().X, 6)
                    Click(floorplanStep, 60, 120)
                    Assert.IsType(Of Door)(Assert.Single(App.AW.SelectedEntities))
                    Assert.IsType(Of MJDoorPropertyControl)(floorplanStep.PropertiesDockContainer.Controls.Cast(Of Control)().Single())
                End Sub)
        End Sub

        ''' <summary>
        ''' The Glazing step lists the placed window (the door, not glass, stays out); the row's
        ''' Edit shows the window's property control, whose width typed and OK'd is the window's.
        ''' </summary>
        <Fact>
        Public Sub The_glazing_step_lists_the_placed_window()
            WithWindowAndDoor(
                Sub(form, floorplanStep, doc)
                    Dim glazing = form.Views.OfType(Of MJFenestrationStep)().Single()
                    Assert.True(form.ShowView(glazing))
                    Dim row = Assert.Single(glazing.GlazingGridView.Rows.Cast(Of DataGridViewRow)())
                    Dim window = doc.CurrentFloorplan.Entities.OfType(Of Window)().Single()
                    Assert.Same(window, CType(row.DataBoundItem, MJFenestrationStep.GlazingView).Source)
                    row.Selected = True
                    Dim cellClick = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    WhenShown(Of EntityPropertiesDialog)(
                        Sub() cellClick.Invoke(glazing.GlazingGridView, {New DataGridViewCellEventArgs(glazing.EditColumn.Index, 0)}),
                        Sub(dialog)
                            Dim box = AllControls(dialog).OfType(Of MJWindowPropertyControl)().Single().WidthTextBox
                            box.Controls.OfType(Of TextBox)().First().Text = "60"
                            Assert.True(box.CommitEntry())
                            dialog.DialogResult = DialogResult.OK
                        End Sub)
                    Assert.Equal(60.0, window.Width.ConvertTo(UnitLength.Inches), 6)
                End Sub)
        End Sub

    End Class

End Namespace
