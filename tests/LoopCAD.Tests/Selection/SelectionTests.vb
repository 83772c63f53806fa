Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace Selection

    <Collection("Workspace")>
    Public Class SelectionTests

        ' The program started on a new project with two rooms side by side drawn in its floor
        ' plan step; body gets the step and the document.
        Private Shared Sub WithTwoRooms(body As Action(Of Desktop, FloorplanStep, CADDocument))
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        App.AW.NewDocument()
                        Dim doc = App.AW.CurrentDocument
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        Dim palette = floorplanStep.ToolPalettes.OfType(Of FloorplanTools)().Single()
                        palette.Control.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Draw Room").PerformClick()
                        For Each corner In {New PointF(240, 0), New PointF(400, 0), New PointF(400, 120), New PointF(240, 120), New PointF(240, 0)}
                            floorplanStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                        Next
                        body(form, floorplanStep, doc)
                    End Using
                End Sub)
        End Sub

        Private Shared Sub Click(view As DrawingViewBase, x As Double, y As Double, Optional button As MouseButtons = MouseButtons.Left)
            view.CADTool.InputHandler.MouseDown(button, 0, 0, x, y)
            view.CADTool.InputHandler.MouseUp(button, 0, 0, x, y)
        End Sub

        ' The texts of the popup's command items.
        Private Shared Function Texts(items As MenuItemCollection) As List(Of String)
            Return items.OfType(Of CommandMenuItem)().Select(Function(i) i.Command.Text).ToList()
        End Function

        ' The program's Circuits step (not a step derived from it), shown.
        Private Shared Function ShowCircuitStep(form As Desktop) As CircuitStep
            Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
            Assert.True(form.ShowView(circuitStep))
            Return circuitStep
        End Function

        Private Shared Function Item(items As MenuItemCollection, text As String) As ICommand
            Return items.OfType(Of CommandMenuItem)().First(Function(i) i.Command.Text = text).Command
        End Function

        ''' <summary>
        ''' Rooms: a click in a room selects it and starts the polygon editor on it, a click on
        ''' nothing clears the selection; two rooms selected offer Merge Rooms, which merges them as
        ''' one undo step; one room offers Move Room (the add-on's room operation), and Delete
        ''' removes it.
        ''' </summary>
        <Fact>
        Public Sub Clicked_rooms_are_selected_edited_merged_moved_and_deleted()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Click(floorplanStep, 100, 60)
                    Dim room = Assert.IsType(Of Room)(Assert.Single(App.AW.SelectedEntities))
                    Assert.IsType(Of PolygonObjectEditor)(floorplanStep.CurrentEditor)
                    Item(floorplanStep.ContextMenuItems(App.AW.SelectedEntities), "Move Room").Execute()
                    Assert.IsType(Of CopyMoveLoopCADRoomOperation)(floorplanStep.CurrentOperation)
                    floorplanStep.CancelDrawingOperation()
                    Click(floorplanStep, 600, 600)
                    Assert.Empty(App.AW.SelectedEntities)
                    Assert.Null(floorplanStep.CurrentEditor)
                    Click(floorplanStep, 100, 60)
                    App.AW.SelectedEntities.Add(doc.CurrentFloorplan.Rooms.Cast(Of Room)().Single(Function(r) r IsNot room))
                    Item(floorplanStep.ContextMenuItems(App.AW.SelectedEntities), "Merge Rooms").Execute()
                    Assert.Equal(1, doc.CurrentFloorplan.Rooms.Count)
                    Assert.Equal("Merge Rooms", doc.UndoManager.UndoName)
                    Click(floorplanStep, 300, 60)
                    floorplanStep.CADTool.InputHandler.KeyDown(Keys.Delete, 0)
                    Assert.Equal(0, doc.CurrentFloorplan.Rooms.Count)
                    Assert.Equal("Delete", doc.UndoManager.UndoName)
                End Sub)
        End Sub

        ''' <summary>A clicked room's properties show the room property control registered for rooms, filled from it.</summary>
        <Fact>
        Public Sub A_clicked_room_shows_its_property_control()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Click(floorplanStep, 100, 60)
                    Dim room = Assert.IsType(Of Room)(Assert.Single(App.AW.SelectedEntities))
                    Dim control = Assert.IsType(Of MJLoopCADRoomPropertiesControl)(App.AW.GetEntityPropertiesControl(room))
                    Assert.Equal(room.IsRadiantHeating, control.IsRadiantHeating)
                End Sub)
        End Sub

        ''' <summary>
        ''' Manifolds: in the Circuits step a click on a placed manifold starts the manifold editor,
        ''' whose popup offers Supply/Return Piping..., which shows
        ''' its property control (also before the design and without a water supply) and writes it on OK.
        ''' </summary>
        <Fact>
        Public Sub A_clicked_manifold_starts_its_editor_and_popup()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ShowCircuitStep(form)
                    circuitStep.StartDrawingOperation(New DragEntityBase(New ManifoldEditor(New Manifold), Nothing))
                    circuitStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, 120, 100)
                    Click(circuitStep, 120, 100)
                    Dim manifold = Assert.Single(doc.CurrentFloorplan.Manifolds)
                    Click(circuitStep, 120, 100)
                    Assert.Same(manifold, Assert.Single(App.AW.SelectedEntities))
                    Dim editor = Assert.IsType(Of ManifoldEditor)(circuitStep.CurrentEditor)
                    Dim popup = editor.PopupItems()
                    Assert.Contains("Supply/Return Piping...", Texts(popup))
                    Assert.Single(Texts(popup).Where(Function(t) t = "Delete"))
                    ' Before the design has run, and without a water supply, the popup's piping item
                    ' shows the manifold's property control on its Supply/Return page; OK writes it.
                    CType(manifold, Manifold).WaterTemperatureSupply = Nothing
                    Dim shown As ManifoldQuickDesignControl = Nothing, onSupplyReturnPage = False
                    WhenShown(Of EntityPropertiesDialog)(
                        Sub() Item(popup, "Supply/Return Piping...").Execute(),
                        Sub(dialog)
                            shown = AllControls(dialog).OfType(Of ManifoldQuickDesignControl)().FirstOrDefault()
                            onSupplyReturnPage = shown IsNot Nothing AndAlso shown.TabControl1.SelectedTab Is shown.SupplyReturnPage
                            dialog.DialogResult = DialogResult.OK
                        End Sub)
                    Assert.NotNull(shown)
                    Assert.True(onSupplyReturnPage)
                    Assert.Equal("Manifold Properties", doc.UndoManager.UndoName)
                End Sub)
        End Sub

        ''' <summary>
        ''' Circuits: in the Circuits step a click on a circuit selects the segment under the pointer
        ''' and starts the segment editor; the step's popup offers Move Circuits, Copy Circuits and
        ''' Select Related Circuits, and Move Circuits moves the circuit by two picked points as one
        ''' undo step.
        ''' </summary>
        <Fact>
        Public Sub A_clicked_circuit_is_moved_from_the_steps_popup()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuit As New Circuit({New Belderio.CAD.Geometry.PointG(20, 20), New Belderio.CAD.Geometry.PointG(200, 20), New Belderio.CAD.Geometry.PointG(200, 40), New Belderio.CAD.Geometry.PointG(20, 40)})
                    doc.CurrentFloorplan.Entities.Add(circuit)
                    Dim circuitStep = ShowCircuitStep(form)
                    Click(circuitStep, 100, 21)
                    Dim segment = Assert.IsType(Of CircuitVector)(Assert.Single(App.AW.SelectedEntities))
                    Assert.Same(circuit, segment.Circuit)
                    Assert.Equal(20.0, segment.Vector.Y1, 6)
                    Assert.IsType(Of CircuitVectorEditor)(circuitStep.CurrentEditor)
                    Dim popup = circuitStep.ContextMenuItems(App.AW.SelectedEntities)
                    Assert.Contains("Copy Circuits", Texts(popup))
                    Assert.Contains("Select Related Circuits", Texts(popup))
                    Item(popup, "Move Circuits").Execute()
                    Assert.IsType(Of CopyMoveCircuitOperation)(circuitStep.CurrentOperation)
                    circuitStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, 100, 20)
                    circuitStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, 100, 80)
                    circuitStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, 100, 80)
                    Assert.Equal("Move Circuits", doc.UndoManager.UndoName)
                    Assert.Equal(80.0, circuit.Polyline.Points(0).Y, 6)
                End Sub)
        End Sub

        ' Places entity through its editor at x, y as the palettes' buttons do: the editor is dragged
        ' from the pointer and applied by the click.
        Private Shared Sub Place(view As DrawingViewBase, editor As EntityEditor, x As Double, y As Double)
            view.StartDrawingOperation(New DragEntityBase(editor, Nothing))
            view.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, x, y)
            Click(view, x, y)
        End Sub

        ''' <summary>
        ''' Circuit entries: a clicked entry starts the room entry editor, whose Select Manifold item
        ''' connects the entry's circuits to the manifold chosen; then its leaders menu offers Move
        ''' Room Leaders Below Panel, which runs as one undo step.
        ''' </summary>
        <Fact>
        Public Sub A_clicked_circuit_entry_is_connected_and_its_leaders_moved_from_its_popup()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ShowCircuitStep(form)
                    Place(circuitStep, New ManifoldEditor(New Manifold), 120, 100)
                    Place(circuitStep, New RoomEntryEditor(New CircuitEntry), 300, 120)
                    Click(circuitStep, 600, 600)
                    Click(circuitStep, 303, 119.9)
                    Dim editor = Assert.IsType(Of RoomEntryEditor)(circuitStep.CurrentEditor)
                    Dim entry = Assert.IsType(Of CircuitEntry)(Assert.Single(App.AW.SelectedEntities))
                    Assert.NotEmpty(entry.GeneratedCircuits)
                    Dim manifolds = CType(editor.PopupItems().OfType(Of CircuitManifoldMenu)().Single().Control, DevComponents.DotNetBar.ButtonItem)
                    manifolds.SubItems(0).RaiseClick()
                    Assert.Equal("Set Circuit Manifold", doc.UndoManager.UndoName)
                    Assert.True(entry.HasLeaders)
                    Dim leaders = editor.PopupItems().OfType(Of PopUpMenu)().Single(Function(m) m.SubMenuItems.OfType(Of CommandMenuItem)().Any(Function(i) TypeOf i.Command Is MoveLeadersBelowFloorCommand))
                    Item(leaders.SubMenuItems, "Move Room Leaders Below Panel").Execute()
                    Assert.Equal("Move Leaders Below Panel", doc.UndoManager.UndoName)
                End Sub)
        End Sub

        ''' <summary>
        ''' Circuit areas: in the Edit Circuit Areas step an area drawn in a room is picked over the
        ''' room and starts the circuit area editor, whose popup (no blank properties item) moves it
        ''' by two picked points as one undo step.
        ''' </summary>
        <Fact>
        Public Sub A_clicked_circuit_area_is_moved_from_its_popup()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim areaStep = form.Views.OfType(Of EditCircuitAreasStep)().First()
                    Assert.True(form.ShowView(areaStep))
                    Call New SplitRoomIntoCircuitAreasCommand().Execute()
                    For Each corner In {New PointF(20, 20), New PointF(200, 20), New PointF(200, 100), New PointF(20, 100), New PointF(20, 20)}
                        areaStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                    Next
                    areaStep.CancelDrawingOperation()
                    Click(areaStep, 100, 60)
                    Dim area = Assert.IsType(Of CircuitArea)(Assert.Single(App.AW.SelectedEntities))
                    Dim editor = Assert.IsType(Of CircuitAreaEditor)(areaStep.CurrentEditor)
                    Dim popup = editor.PopupItems()
                    Assert.DoesNotContain("", Texts(popup))
                    Item(popup, "Move Circuit Area").Execute()
                    For Each p In {New PointF(100, 60), New PointF(100, 260)}
                        areaStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, p.X, p.Y)
                        areaStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, p.X, p.Y)
                    Next
                    Assert.Equal("Move Circuit Area", doc.UndoManager.UndoName)
                    Assert.Equal(220.0, area.Polygon.Points.Min(Function(pt) pt.Y), 6)
                End Sub)
        End Sub

        ''' <summary>
        ''' Supply/return piping: a building source lands where it is placed and a pipe drawn from it
        ''' is drawn, so clicks pick them: the source's editor offers one Delete, the pipe's its
        ''' Insert Node; the source's Delete removes it as one undo step.
        ''' </summary>
        <Fact>
        Public Sub Clicked_sources_and_pipes_start_their_editors()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ShowCircuitStep(form)
                    Place(circuitStep, New WaterSourceEditor(New HydronicSource), 100, 300)
                    Dim source = doc.CurrentFloorplan.Entities.OfType(Of WaterSource)().Single()
                    Assert.Equal(300.0, source.Point.Y, 6)
                    circuitStep.StartDrawingOperation(New DrawSnowMeltSupplyReturnPipeOperation(LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies(0).ID, String.Empty))
                    For Each p In {New PointF(100, 300), New PointF(100, 400), New PointF(300, 400), New PointF(300, 400)}
                        circuitStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, p.X, p.Y)
                        circuitStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, p.X, p.Y)
                    Next
                    Assert.Equal("Draw Pipe", doc.UndoManager.UndoName)
                    Click(circuitStep, 200, 401)
                    Assert.IsType(Of Pipe)(Assert.Single(App.AW.SelectedEntities))
                    Assert.Contains("Insert Node", Texts(Assert.IsType(Of SRPipeEditor)(circuitStep.CurrentEditor).PopupItems()))
                    Click(circuitStep, 600, 600)
                    Click(circuitStep, 104, 296)
                    Assert.Same(source, Assert.Single(App.AW.SelectedEntities))
                    Dim popup = Assert.IsType(Of WaterSourceEditor)(circuitStep.CurrentEditor).PopupItems()
                    Assert.Single(Texts(popup).Where(Function(t) t = "Delete"))
                    Item(popup, "Delete").Execute()
                    Assert.Empty(doc.CurrentFloorplan.Entities.OfType(Of WaterSource)())
                End Sub)
        End Sub

        ' Shows the Edit menu's Properties... for the selection, lets edit change the dialog's
        ' property control and closes it with OK; gives the control shown.
        Private Shared Function EditProperties(Of T As Control)(form As Desktop, edit As Action(Of T)) As T
            Dim shown As T = Nothing
            WhenShown(Of EntityPropertiesDialog)(
                Sub() form.PropertiesMenuItem.RaiseClick(),
                Sub(dialog)
                    shown = AllControls(dialog).OfType(Of T)().FirstOrDefault()
                    If shown IsNot Nothing Then edit(shown)
                    dialog.DialogResult = DialogResult.OK
                End Sub)
            Return shown
        End Function

        ''' <summary>
        ''' A supply/return pipe drawn with the S/R tools' tube family button is unsized until the
        ''' design sizes it: clicked, the Properties bar and Edit > Properties... show its property
        ''' control (no velocity without a tube type), and an additional length typed there is
        ''' committed as Pipe Properties and shown again in the bar.
        ''' </summary>
        <Fact>
        Public Sub A_drawn_supply_return_pipe_shows_its_property_control()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ShowCircuitStep(form)
                    Place(circuitStep, New ManifoldEditor(New Manifold), 120, 100)
                    Dim palette = circuitStep.ToolPalettes.OfType(Of SupplyReturnToolsPalette)().Single()
                    palette.PipeToolContainer.SubItems(0).RaiseClick()
                    For Each p In {New PointF(100, 300), New PointF(100, 400), New PointF(300, 400), New PointF(300, 400)}
                        circuitStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, p.X, p.Y)
                        circuitStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, p.X, p.Y)
                    Next
                    Click(circuitStep, 600, 600)
                    Click(circuitStep, 200, 401)
                    Dim pipe = Assert.IsType(Of Pipe)(Assert.Single(App.AW.SelectedEntities))
                    Assert.Equal(String.Empty, pipe.TubeTypeID)
                    Dim bar = Assert.IsType(Of SRPipePropertyControl)(circuitStep.PropertiesDockContainer.Controls.Cast(Of Control)().Single())
                    Dim shown = EditProperties(Of SRPipePropertyControl)(form,
                        Sub(control)
                            control.AdditionalLengthMeasureInputTextBox.Text = "3"
                            control.AdditionalLengthMeasureInputTextBox.CommitEntry()
                        End Sub)
                    Assert.NotNull(shown)
                    Assert.Equal("Pipe Properties", doc.UndoManager.UndoName)
                    Assert.True(pipe.AdditionalLength > Belderio.Units.UnitLength.Zero)
                    bar = Assert.IsType(Of SRPipePropertyControl)(circuitStep.PropertiesDockContainer.Controls.Cast(Of Control)().Single())
                    Assert.Equal(pipe.AdditionalLength, bar.AdditionalLengthMeasureInputTextBox.Value)
                End Sub)
        End Sub

        ''' <summary>
        ''' The S/R tools' Add Building Source places the supply/return piping's building source,
        ''' whose Edit > Properties... shows the building source control; a height typed there is
        ''' committed as Building Source.
        ''' </summary>
        <Fact>
        Public Sub A_placed_building_source_shows_its_property_control()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ShowCircuitStep(form)
                    circuitStep.ToolPalettes.OfType(Of SupplyReturnToolsPalette)().Single().AddSourceButton.RaiseClick()
                    circuitStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, 100, 300)
                    Click(circuitStep, 100, 300)
                    Click(circuitStep, 600, 600)
                    Click(circuitStep, 104, 296)
                    Dim source = Assert.IsType(Of PlumbingHydronicSourceEntity)(Assert.Single(App.AW.SelectedEntities))
                    Dim shown = EditProperties(Of PlumbingHydronicSourceControl)(form,
                        Sub(control)
                            control.HeightAboveFloorMeasureInputTextBox.Text = "12"
                            control.HeightAboveFloorMeasureInputTextBox.CommitEntry()
                        End Sub)
                    Assert.NotNull(shown)
                    Assert.Equal("Building Source", doc.UndoManager.UndoName)
                    Assert.True(source.FloorOffset > Belderio.Units.UnitLength.Zero)
                End Sub)
        End Sub

        ''' <summary>
        ''' Ducts: in the Duct Design step a placed air handler and duct riser land where they are
        ''' placed and are drawn, so clicks pick them and start their editors; the air handler's
        ''' property control fills (its available static pressure label recoloured).
        ''' </summary>
        <Fact>
        Public Sub Clicked_air_handlers_and_risers_start_their_editors()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim ductStep = form.Views.OfType(Of DuctStep)().First()
                    Assert.True(form.ShowView(ductStep))
                    Place(ductStep, New AirHandlerEditor(New AirHandler), 100, 300)
                    Place(ductStep, New AirDuctRiserEditor(New DuctRiser(ConnectorSystemSubType.SupplyAir)), 300, 300)
                    Dim riser = doc.CurrentFloorplan.Entities.OfType(Of DuctRiser)().Single()
                    Assert.Equal(300.0, riser.Point.X, 6)
                    Click(ductStep, 600, 600)
                    Click(ductStep, 300, 300)
                    Assert.Same(riser, Assert.Single(App.AW.SelectedEntities))
                    Assert.IsType(Of AirDuctRiserEditor)(ductStep.CurrentEditor)
                    Click(ductStep, 100, 300)
                    Dim handler = Assert.IsType(Of AirHandler)(Assert.Single(App.AW.SelectedEntities))
                    Assert.IsType(Of AirHandlerEditor)(ductStep.CurrentEditor)
                    Assert.IsType(Of AirHandlerPropertiesControl)(App.AW.GetEntityPropertiesControl(handler))
                End Sub)
        End Sub

        ''' <summary>
        ''' The Properties bar of the drawing shows the property control of the one entity clicked,
        ''' under the control's title, shows it again after a change is committed (a new control: the
        ''' room's fills its bindings once), and is emptied when a click selects nothing.
        ''' </summary>
        <Fact>
        Public Sub The_properties_bar_shows_the_clicked_entitys_control()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Click(floorplanStep, 100, 60)
                    Dim control = Assert.IsType(Of MJLoopCADRoomPropertiesControl)(floorplanStep.PropertiesDockContainer.Controls.Cast(Of Control)().Single())
                    Assert.Equal(CType(control, IEntityPropertyControl).Title, floorplanStep.PropertiesBar.Text)
                    ' A change committed to the room (Edit > Properties... OK) shows in the bar again.
                    Dim room = CType(App.AW.SelectedEntities(0), Room)
                    App.AW.BeginTransaction("Rename")
                    room.OpenForWrite()
                    room.Name = "Kitchen"
                    App.AW.CommitTransaction()
                    Dim shown = Assert.IsType(Of MJLoopCADRoomPropertiesControl)(floorplanStep.PropertiesDockContainer.Controls.Cast(Of Control)().Single())
                    Assert.NotSame(control, shown)
                    Click(floorplanStep, 600, 600)
                    Assert.Empty(floorplanStep.PropertiesDockContainer.Controls)
                End Sub)
        End Sub

    End Class

End Namespace
