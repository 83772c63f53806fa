Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace PropertiesBar

    ''' <summary>
    ''' The Properties bar following circuits and committing what is typed in it, the grill and snow
    ''' melt area property controls, Move Room with its walls and label, and popups listing each
    ''' command once, through the program's start.
    ''' </summary>
    <Collection("Workspace")>
    Public Class PropertiesBarTests

        ' The program started on a new project with two rooms sharing a wall (0-240 and 240-400 by
        ' 0-120) drawn in its floor plan step.
        Friend Shared Sub WithTwoRooms(body As Action(Of Desktop, FloorplanStep, CADDocument))
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        DrawRoom(floorplanStep, {New PointF(240, 0), New PointF(400, 0), New PointF(400, 120), New PointF(240, 120)})
                        body(form, floorplanStep, App.AW.CurrentDocument)
                    End Using
                End Sub)
        End Sub

        ' The Floorplan palette's Draw Room, the corners and the first again clicked.
        Private Shared Sub DrawRoom(floorplanStep As FloorplanStep, corners As PointF())
            floorplanStep.ToolPalettes.OfType(Of FloorplanTools)().Single().Control.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Draw Room").PerformClick()
            For Each corner In corners.Concat({corners(0)})
                floorplanStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
            Next
        End Sub

        Friend Shared Sub Click(view As DrawingViewBase, x As Double, y As Double, Optional button As MouseButtons = MouseButtons.Left)
            view.CADTool.InputHandler.MouseDown(button, 0, 0, x, y)
            view.CADTool.InputHandler.MouseUp(button, 0, 0, x, y)
        End Sub

        ' Places an entity through its editor at x, y as the palettes' buttons do.
        Friend Shared Sub Place(view As DrawingViewBase, editor As EntityEditor, x As Double, y As Double)
            view.StartDrawingOperation(New DragEntityBase(editor, Nothing))
            view.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, x, y)
            Click(view, x, y)
        End Sub

        ' The Circuits step shown with a manifold in the first room and a circuit entry laying out
        ' circuits in the second; a circuit's segment clicked, one away from the walls. Returns the
        ' step.
        Friend Shared Function ClickGeneratedCircuit(form As Desktop, doc As CADDocument) As CircuitStep
            Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
            Assert.True(form.ShowView(circuitStep))
            Place(circuitStep, New ManifoldEditor(New Manifold), 120, 100)
            Place(circuitStep, New RoomEntryEditor(New CircuitEntry), 300, 120)
            Click(circuitStep, 600, 600)
            Dim segment = doc.CurrentFloorplan.Circuits.Cast(Of Circuit)().SelectMany(Function(c) c.Polyline.SequentialVectorization.Cast(Of Vector)()).First(Function(v) v.Length > 10 AndAlso v.GetMidPoint().X > 250 AndAlso Math.Abs(v.GetMidPoint().Y - 60) < 50)
            Click(circuitStep, segment.GetMidPoint().X, segment.GetMidPoint().Y)
            Assert.IsType(Of CircuitVector)(Assert.Single(App.AW.SelectedEntities))
            Return circuitStep
        End Function

        ' The one control the step's Properties bar shows, once the input that changed it is handled.
        Friend Shared Function BarControl(Of T As Control)(view As DrawingViewBase) As T
            System.Windows.Forms.Application.DoEvents()
            Return Assert.IsType(Of T)(view.PropertiesDockContainer.Controls.Cast(Of Control)().Single())
        End Function

        ' The selected circuit renumbered with Edit > Properties... OK. Returns the circuit.
        Friend Shared Function RenumberSelectedCircuit(form As Desktop, number As Integer) As Circuit
            Dim circuit = CType(App.AW.SelectedEntities(0), CircuitVector).Circuit
            WhenShown(Of EntityPropertiesDialog)(
                Sub() form.PropertiesMenuItem.RaiseClick(),
                Sub(dialog)
                    AllControls(dialog).OfType(Of CircuitProperties)().Single().CircuitNameTextBox.Text = CStr(number)
                    dialog.DialogResult = DialogResult.OK
                End Sub)
            Return circuit
        End Function

        ''' <summary>
        ''' A clicked circuit (a segment, not itself drawn) is renumbered with Edit > Properties... OK:
        ''' the Properties bar shows the new number.
        ''' </summary>
        <Fact>
        Public Sub The_properties_bar_shows_a_clicked_circuits_committed_change()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ClickGeneratedCircuit(form, doc)
                    Dim circuit = RenumberSelectedCircuit(form, 5)
                    Assert.Equal(5, circuit.Number)
                    Assert.Equal("5", BarControl(Of CircuitProperties)(circuitStep).CircuitNameTextBox.Text)
                End Sub)
        End Sub

        ''' <summary>
        ''' A circuit renumbered 5: "abc" typed in the Properties bar's Number (filled by its text)
        ''' and taken with Enter is refused, and the circuit keeps its own number.
        ''' </summary>
        <Fact>
        Public Sub Text_typed_in_the_properties_bars_circuit_number_is_refused()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ClickGeneratedCircuit(form, doc)
                    Dim circuit = RenumberSelectedCircuit(form, 5)
                    Dim box = BarControl(Of CircuitProperties)(circuitStep).CircuitNameTextBox
                    box.SelectAll()
                    box.Paste("abc")
                    GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Enter)})
                    Assert.Equal(5, circuit.Number)
                    Assert.Equal("5", box.Text)
                End Sub)
        End Sub

        ''' <summary>
        ''' A height typed in the Properties bar's Building Source control and taken (Enter) is
        ''' committed as Building Source, which Edit > Properties... then shows.
        ''' </summary>
        <Fact>
        Public Sub A_value_typed_in_the_properties_bar_is_committed()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
                    Assert.True(form.ShowView(circuitStep))
                    circuitStep.ToolPalettes.OfType(Of SupplyReturnToolsPalette)().Single().AddSourceButton.RaiseClick()
                    circuitStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, 100, 300)
                    Click(circuitStep, 100, 300)
                    Click(circuitStep, 600, 600)
                    Click(circuitStep, 104, 296)
                    Dim source = Assert.IsType(Of PlumbingHydronicSourceEntity)(Assert.Single(App.AW.SelectedEntities))
                    Dim bar = BarControl(Of PlumbingHydronicSourceControl)(circuitStep)
                    bar.HeightAboveFloorMeasureInputTextBox.Text = "3"
                    bar.HeightAboveFloorMeasureInputTextBox.CommitEntry()
                    Assert.Equal("Building Source", doc.UndoManager.UndoName)
                    Assert.True(source.FloorOffset > Belderio.Units.UnitLength.Zero)
                    WhenShown(Of EntityPropertiesDialog)(
                        Sub() form.PropertiesMenuItem.RaiseClick(),
                        Sub(dialog) Assert.Equal(source.FloorOffset, AllControls(dialog).OfType(Of PlumbingHydronicSourceControl)().Single().HeightAboveFloorMeasureInputTextBox.Value))
                End Sub)
        End Sub

        ''' <summary>
        ''' In a snow melt project a clicked snow melt area shows its property control in the bar; a
        ''' unit load typed there is one undo step, and Update keeps it for the area's load.
        ''' </summary>
        <Fact>
        Public Sub A_snow_melt_areas_unit_load_typed_in_its_control_is_used_by_Update()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim doc = App.AW.CurrentDocument
                    doc.RadiantDesignDefaults.IsSnowMeltProject = True
                    Call New NewProject.SnowMeltProjectInitializer().InitializeProject(doc)
                    Dim snowMeltStep = form.Views.OfType(Of SnowMeltStep)().Single()
                    Assert.True(form.ShowView(snowMeltStep))
                    App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Polygon({New PointG(0, 0), New PointG(120, 0), New PointG(120, 120), New PointG(0, 120)}), PointG.Origin))
                    snowMeltStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, 0, 0)
                    Click(snowMeltStep, 0, 0)
                    Click(snowMeltStep, 60, 60)
                    Dim area = Assert.IsType(Of SnowMeltArea)(Assert.Single(App.AW.SelectedEntities))
                    Dim grid = AllControls(BarControl(Of SnowMeltPropertyControl)(snowMeltStep)).OfType(Of PropertyGrid)().First()
                    Dim view = Assert.IsType(Of PropertyViews.SnowMeltPropertyView)(grid.SelectedObject)
                    ComponentModel.TypeDescriptor.GetProperties(view)("UnitLoad").SetValue(view, "150")
                    Assert.Equal("Edit Snow Melt Area", doc.UndoManager.UndoName)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Assert.Equal(150.0, area.UnitLoad.ConvertTo(Belderio.Units.UnitPowerFlux.Btu_per_Hour_per_ft2), 3)
                    Assert.Equal(150.0 * area.Area.ConvertTo(Belderio.Units.UnitArea.Feet2), area.SnowMeltLoad.ConvertTo(Belderio.Units.UnitPower.Btu_per_Hour), 3)
                End Sub)
        End Sub

        ''' <summary>A supply air grill placed in the Duct Design step and clicked shows its property control in the bar.</summary>
        <Fact>
        Public Sub A_clicked_air_grill_shows_its_property_control()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim ductStep = form.Views.OfType(Of DuctStep)().First()
                    Assert.True(form.ShowView(ductStep))
                    Place(ductStep, New AirGrillEditor(New SupplyAirGrill), 100, 60)
                    Click(ductStep, 600, 600)
                    Click(ductStep, 100, 60)
                    Assert.IsType(Of SupplyAirGrill)(Assert.Single(App.AW.SelectedEntities))
                    Assert.Equal("Air Grill (Supply)", CType(BarControl(Of SupplyAirGrillPropertiesControl)(ductStep), IEntityPropertyControl).Title)
                End Sub)
        End Sub

        ''' <summary>
        ''' Move Room on a room standing alone moves it with its walls and label, keeping its heat
        ''' loss; Undo puts the room, its walls and its label back.
        ''' </summary>
        <Fact>
        Public Sub Move_Room_moves_the_room_with_its_walls_and_label_and_Undo_puts_them_back()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim doc = App.AW.CurrentDocument
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        Click(floorplanStep, 100, 60)
                        Dim room = Assert.IsType(Of Room)(Assert.Single(App.AW.SelectedEntities))
                        Dim load = room.Heatloss
                        Dim label = room.Label.Location.Clone()
                        Assert.True(load > Belderio.Units.UnitPower.Zero)
                        floorplanStep.ContextMenuItems(App.AW.SelectedEntities).OfType(Of CommandMenuItem)().First(Function(i) i.Command.Text = "Move Room").Command.Execute()
                        For Each p In {New PointF(0, 0), New PointF(600, 0)}
                            floorplanStep.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, p.X, p.Y)
                            floorplanStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, p.X, p.Y)
                        Next
                        Assert.Equal("Move Room", doc.UndoManager.UndoName)
                        Assert.Equal(600.0, room.Polygon.Points.Min(Function(pt) pt.X), 6)
                        Assert.Equal(4, room.Walls.Count)
                        Assert.All(doc.CurrentFloorplan.Walls, Sub(w) Assert.True(w.Vector.X1 >= 600 AndAlso w.Vector.X2 >= 600))
                        Assert.Equal(label.X + 600, room.Label.Location.X, 6)
                        Assert.Equal(load.RawValue, room.Heatloss.RawValue, 6)
                        Assert.True(form.Undo())
                        Assert.Equal(0.0, room.Polygon.Points.Min(Function(pt) pt.X), 6)
                        Assert.Equal(label.X, room.Label.Location.X, 6)
                        Assert.Equal(4, room.Walls.Count)
                        Assert.All(doc.CurrentFloorplan.Walls, Sub(w) Assert.True(w.Vector.X1 <= 240 AndAlso w.Vector.X2 <= 240))
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' A right click on a circuit laid out by a circuit entry shows its popup (the segment's, its
        ''' entry's and the step's commands) with Select Manifold once.
        ''' </summary>
        <Fact>
        Public Sub A_circuits_popup_lists_Select_Manifold_once()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ClickGeneratedCircuit(form, doc)
                    Dim segment = CType(App.AW.SelectedEntities(0), CircuitVector).Vector
                    Click(circuitStep, segment.GetMidPoint().X, segment.GetMidPoint().Y, MouseButtons.Right)
                    Try
                        Dim popup = CType(GetType(ApplicationWorkspaceClass).GetField("m_Popup", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(App.AW), DevComponents.DotNetBar.ButtonItem)
                        Dim texts = popup.SubItems.Cast(Of DevComponents.DotNetBar.BaseItem)().Select(Function(i) i.Text).ToList()
                        Assert.Single(texts, "Select Manifold")
                        Assert.Equal(texts.Count, texts.Distinct().Count())
                    Finally
                        App.AW.HidePopup()
                    End Try
                End Sub)
        End Sub

    End Class

End Namespace
