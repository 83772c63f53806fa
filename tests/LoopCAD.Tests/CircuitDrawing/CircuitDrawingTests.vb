' Tests for the Circuits step. Most tests run inside a started program with a NoSaveDesktop:
' ShowCircuitStep makes a new document, draws its room through the floorplan step and shows the
' Circuits step, and the test then drives the step's input handler with Click, which feeds a move,
' press and release at one point. The room has to exist before the step is shown, and manifolds or
' circuits are added to the floorplan before the operation that uses them starts. Two tests skip
' the started program: they load a TestAddOn into App.AW, build a document by hand, and in Finally
' close it and put the earlier add-on back so later tests in the shared "Workspace" collection
' find it as it was.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace CircuitDrawing

    ''' <summary>The Circuits step's palette on a project made as the program makes it.</summary>
    <Collection("Workspace")>
    Public Class CircuitDrawingTests

        ' The project's room drawn, the Circuits step shown; returns its drawing control's input.
        Private Shared Function ShowCircuitStep(form As Desktop, host As Form) As IViewInputHandler
            ' NewDocument must succeed first, because the room drawing and the step lookup both
            ' work on App.AW's current document.
            Assert.True(form.NewDocument())
            DrawRoomInFloorplanStep(form, host)
            ' OfType would also match subclasses of CircuitStep, so the exact-type check picks the
            ' plain Circuits step.
            Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
            Assert.True(form.ShowView(circuitStep))
            Return circuitStep.CADTool.InputHandler
        End Function

        ''' <summary>
        ''' The move comes before the press so the operation sees the cursor at the point before the
        ''' button goes down, as a real click would.
        ''' </summary>
        Private Shared Sub Click(input As IViewInputHandler, x As Double, y As Double)
            input.MouseMove(MouseButtons.None, 0, 0, x, y)
            input.MouseDown(MouseButtons.Left, 0, 0, x, y)
            input.MouseUp(MouseButtons.Left, 0, 0, x, y)
        End Sub

        ''' <summary>
        ''' A circuit entry placed with the palette's tool on the room's edge is the room's entry,
        ''' and Refresh regenerates the room's circuits in place of the old ones.
        ''' </summary>
        <Fact>
        Public Sub A_placed_entry_is_its_rooms_and_Refresh_replaces_the_rooms_circuits()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim input = ShowCircuitStep(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        ' Starts the drag that places a new CircuitEntry through a
                        ' RoomEntryEditor. The palette is not used, so no click on a palette
                        ' button is needed.
                        form.StartDrawingOperation(New DragEntityBase(New RoomEntryEditor(New CircuitEntry()), Nothing))
                        ' Hovering at x = 110 gives the drag a position before the click at x =
                        ' 120, which drops the entry on y = 0.
                        input.MouseMove(MouseButtons.None, 0, 0, 110, 0)
                        Click(input, 120, 0)
                        Dim entry = fp.Entities.OfType(Of CircuitEntry)().Single()
                        ' Placement links the entry to the room: the room's CircuitEntry is the
                        ' same object that was added to the entities.
                        Assert.Same(entry, fp.Rooms.Cast(Of Room)().Single().CircuitEntry)
                        Dim before = fp.Circuits.Cast(Of Circuit)().ToList()
                        Assert.NotEmpty(before)
                        Call New CircuitsRefreshCommand().Execute()
                        Dim after = fp.Circuits.Cast(Of Circuit)().ToList()
                        Assert.NotEmpty(after)
                        ' The old first circuit is no longer in the list, so Refresh replaced the
                        ' circuits with new objects rather than changing the existing ones.
                        Assert.DoesNotContain(before(0), after)
                        ' Every circuit in the floorplan after the refresh belongs to this entry,
                        ' so the count matches the entry's generated list.
                        Assert.Equal(after.Count, entry.GeneratedCircuits.Count)
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' An entry placed in a room whose panel has its own default spacing takes that spacing, not
        ''' the project's below-grade default.
        ''' </summary>
        <Fact>
        Public Sub A_placed_entry_takes_its_rooms_panel_spacing()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim input = ShowCircuitStep(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        ' The spacing is set before the entry is placed, so placement has to read
                        ' it from the room's panel. The value of 7 inches is checked to six
                        ' decimal places at the end.
                        fp.Rooms.Cast(Of Room)().Single().RadiantPanelSettings.DefaultSpacing = 7 * Belderio.Units.UnitLength.Inches
                        form.StartDrawingOperation(New DragEntityBase(New RoomEntryEditor(New CircuitEntry()), Nothing))
                        input.MouseMove(MouseButtons.None, 0, 0, 110, 0)
                        Click(input, 120, 0)
                        Assert.Equal(7.0, fp.Entities.OfType(Of CircuitEntry)().Single().LayoutSpacing.ConvertTo(Belderio.Units.UnitLength.Inches), 6)
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' A layout of the room's circuits that fails after the old circuits were cleared (here
        ''' given no list of old leaders) ends in the error, its transaction cancelled: the room keeps
        ''' its circuits.
        ''' </summary>
        <Fact>
        Public Sub A_failed_layout_ends_in_its_error_and_the_room_keeps_its_circuits()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim input = ShowCircuitStep(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        form.StartDrawingOperation(New DragEntityBase(New RoomEntryEditor(New CircuitEntry()), Nothing))
                        input.MouseMove(MouseButtons.None, 0, 0, 110, 0)
                        Click(input, 120, 0)
                        Dim entry = fp.Entities.OfType(Of CircuitEntry)().Single()
                        Dim before = fp.Circuits.Cast(Of Circuit)().ToList()
                        ' The transaction is opened by hand, as a refresh would open it, so the
                        ' test can check that the failure closes it.
                        App.AW.BeginTransaction("Refresh Circuits")
                        ' Passing Nothing for the first argument makes the layout throw
                        ' NullReferenceException partway through.
                        Assert.Throws(Of NullReferenceException)(Sub() CircuitLayoutFunctions.GenerateCircuits(Nothing, entry))
                        ' No transaction is left open after the exception, so the failure
                        ' cancelled it instead of leaving it pending.
                        Assert.False(App.AW.CurrentDocument.IsTransactionOpen)
                        ' The list comparison checks the same circuit objects in the same order,
                        ' which shows the cancel restored the circuits that were cleared.
                        Assert.Equal(before, fp.Circuits.Cast(Of Circuit)().ToList())
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' The manifold's Auto Connect with a circle that holds the whole room (its entry of two
        ''' circuits far from the manifold) joins the entry's circuits to the manifold and keeps their
        ''' tubing.
        ''' </summary>
        <Fact>
        Public Sub Auto_connect_joins_a_far_entrys_circuits_to_the_manifold()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim input = ShowCircuitStep(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        ' The manifold stands at (0, 60), and the entry is later placed at x =
                        ' 200, far from it.
                        Dim manifold As New Manifold("M1", New PointG(0, 60))
                        fp.Entities.Add(manifold)
                        ' Turning off the automatic count fixes the layout at two circuits, so the
                        ' count checks below do not depend on the room's size.
                        With fp.Rooms.Cast(Of Room)().Single().LayoutSettings
                            .AutoCalculateNumCircuits = False
                            .NumCircuits = 2
                        End With
                        form.StartDrawingOperation(New DragEntityBase(New RoomEntryEditor(New CircuitEntry()), Nothing))
                        input.MouseMove(MouseButtons.None, 0, 0, 190, 0)
                        Click(input, 200, 0)
                        Dim circuits = fp.Circuits.Cast(Of Circuit)().ToList()
                        ' The total tubing length is recorded before connecting, so the last check
                        ' can compare it with the length afterwards.
                        Dim tubing = circuits.Sum(Function(c) c.Polyline.Length)
                        Assert.Equal(2, circuits.Count)
                        form.StartDrawingOperation(New ManifoldAutoConnectOperation(manifold))
                        ' The click at (240, 120) is about 247 units from the manifold, since 240²
                        ' + 60² = 61200, which reaches past the entry at x = 200.
                        Click(input, 240, 120)
                        ' Sorting the manifold's circuits by their index in the first list makes
                        ' the check independent of the manifold's own order. The test passes only
                        ' if exactly the same two circuit objects are joined.
                        Assert.Equal(circuits, manifold.Circuits.Cast(Of Circuit)().OrderBy(Function(c) circuits.IndexOf(c)))
                        ' The total must be strictly larger: joining added leader tubing while
                        ' each circuit kept its polyline.
                        Assert.True(circuits.Sum(Function(c) c.Polyline.Length) > tubing)
                    End Using
                End Sub)
        End Sub

        ''' <summary>Freehand Circuit draws a circuit from clicks, ended on a manifold.</summary>
        <Fact>
        Public Sub Freehand_circuit_draws_a_circuit_from_clicks()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim input = ShowCircuitStep(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        ' The manifold is placed at the end point of the clicked path so that the
                        ' path ends on it.
                        fp.Entities.Add(New Manifold("M1", New PointG(400, 200)))
                        Call New FreehandDrawCommand().Execute()
                        ' The four clicks trace three sides of a 100 by 100 square, starting at
                        ' (300, 200) and returning to (400, 200), the manifold's point.
                        For Each p In {New PointG(300, 200), New PointG(300, 300), New PointG(400, 300), New PointG(400, 200)}
                            Click(input, p.X, p.Y)
                        Next
                        Dim circuit = fp.Circuits.Cast(Of Circuit)().Single()
                        Assert.True(circuit.Polyline.StartPoint.IsEqualTo(New PointG(300, 200)))
                        Assert.True(circuit.Polyline.EndPoint.IsEqualTo(New PointG(400, 200)))
                    End Using
                End Sub)
        End Sub

        ''' <summary>A group of two circuits drawn along a path lies one circuit spacing apart.</summary>
        <Fact>
        Public Sub A_circuit_group_is_drawn_one_spacing_apart()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim input = ShowCircuitStep(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        ' The spacing is a length setting, so it is converted to world units to
                        ' match polyline distances.
                        Dim spacing = fp.ConvertToWorld(App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)
                        form.StartDrawingOperation(New DrawCircuitGroupOperation(2))
                        Click(input, 60, 60)
                        Click(input, 180, 60)
                        ' Enter ends the path drawn by the two clicks. The two circuits' start
                        ' points should then lie exactly one spacing apart.
                        input.KeyDown(Keys.Enter, 0)
                        Dim circuits = fp.Circuits.Cast(Of Circuit)().ToList()
                        Assert.Equal(2, circuits.Count)
                        Assert.Equal(spacing, circuits(0).Polyline.StartPoint.DistancePointToPoint(circuits(1).Polyline.StartPoint), 6)
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' Circuit areas, reserves and entries are drawn; Fill Rooms and Fillet Circuits change the
        ''' drawing.
        ''' </summary>
        <Fact>
        Public Sub Areas_reserves_and_entries_are_drawn_and_the_rendering_options_change_the_drawing()
            Dim aw = App.AW
            Dim previous = aw.MainAddOn
            ' The earlier add-on is saved so Finally can reload it. If it was Nothing, a new
            ' TestAddOn is loaded instead.
            aw.LoadMainAddon(New Global.LoopCAD.Tests.Application.TestAddOn)
            Dim doc = aw.NewDocument()
            Try
                Dim fp = doc.Floorplans.CreateFloorplan("Main")
                ' square(x) is a 50 by 50 square whose lower-left corner is at (x, 0). The room
                ' goes at 0, the circuit area at 100 and the reserve at 200, so each can be found
                ' by its first point.
                Dim square = Function(x As Double) New Polygon({New PointG(x, 0), New PointG(x + 50, 0), New PointG(x + 50, 50), New PointG(x, 50)})
                fp.Entities.Add(New Room("Kitchen", square(0)))
                fp.Entities.Add(New CircuitArea(square(100)))
                fp.Entities.Add(New RoomObject(square(200)) With {.ObjectType = RoomObjectType.CircuitReserve})
                fp.Entities.Add(New CircuitEntry With {.Vector = New Vector(300, 0, 312, 0)})
                fp.Entities.Add(New Circuit({New PointG(10, 10), New PointG(40, 10), New PointG(40, 40)}))
                ' Nothing is passed for the views, so the list holds what the floorplan draws with
                ' no extra view.
                Dim list = DrawingRenderList.Build(fp, Nothing)
                ' The circuit area and the reserve should each appear as a four-point outline
                ' starting at their own corner.
                For Each x In {100, 200}
                    Assert.Contains(list, Function(e) TypeOf e Is CADPolygon AndAlso e.Points.Length = 4 AndAlso e.Points(0) = New PointF(x, 0))
                Next
                ' The entry's vector from (300, 0) to (312, 0) should appear as a line from its
                ' start.
                Assert.Contains(list, Function(e) TypeOf e Is CADLine AndAlso e.Points(0) = New PointF(300, 0))
                ' The filled polygon and the arc come from the room fill and the rounded bend of
                ' the circuit at (40, 10). Turning off the two options below removes both, which
                ' shows where they come from.
                Assert.Contains(list, Function(e) TypeOf e Is CADFilledPolygon)
                Assert.Contains(list, Function(e) TypeOf e Is CADArc)
                doc.RenderingSettings.FillRooms = False
                doc.RenderingSettings.FilletCircuits = False
                list = DrawingRenderList.Build(fp, Nothing)
                Assert.DoesNotContain(list, Function(e) TypeOf e Is CADFilledPolygon OrElse TypeOf e Is CADArc)
            Finally
                aw.CloseDocument()
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

        ''' <summary>
        ''' Auto Set Flow Direction starts a circuit along the exterior walls: one drawn from beside
        ''' the wall its room shares with another (not exterior) to its outer wall is reversed.
        ''' </summary>
        <Fact>
        Public Sub Auto_flow_starts_a_circuit_along_the_exterior_walls()
            Dim aw = App.AW
            Dim previous = aw.MainAddOn
            aw.LoadMainAddon(New Global.LoopCAD.Tests.Application.TestAddOn)
            Dim doc = aw.NewDocument()
            Try
                Dim fp = doc.Floorplans.CreateFloorplan("Main")
                doc.CurrentFloorplan = fp
                ' Rooms A and B share the wall at x = 120. The outer walls at x = 0 and x = 240
                ' are not shared.
                fp.Entities.Add(New Room("A", New Polygon({New PointG(0, 0), New PointG(120, 0), New PointG(120, 120), New PointG(0, 120)})))
                fp.Entities.Add(New Room("B", New Polygon({New PointG(120, 0), New PointG(240, 0), New PointG(240, 120), New PointG(120, 120)})))
                ' The circuit starts 5 units from the shared wall and ends 10 units from A's outer
                ' wall. The command should reverse it so it starts at (10, 60).
                Dim circuit As New Circuit({New PointG(115, 60), New PointG(60, 60), New PointG(10, 60)})
                fp.Entities.Add(circuit)
                Call New CircuitAutoFlowDirectionCommand().Execute()
                Assert.True(circuit.Polyline.StartPoint.IsEqualTo(New PointG(10, 60)))
            Finally
                aw.CloseDocument()
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

        ''' <summary>
        ''' At the window's default size System Design's side bar takes at most half the side area
        ''' (its palette keeps the rest), and the Circuit Drawing palette's Update Calculations is on its strip
        ''' (scrolled to), not in an overflow.
        ''' </summary>
        <Fact>
        Public Sub Palettes_are_usable_at_the_default_window_size()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    ' The host is kept narrow and tall so that strip items are likely to be pushed
                    ' into the overflow.
                    Using host As New Form With {.Size = New Size(220, 500)}
                        ShowCircuitStep(form, host)
                        Dim palette = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep)).ToolPalettes.OfType(Of CircuitDrawingTools)().Single()
                        ' The palette is docked into the host and DoEvents lets it lay out before
                        ' the strip is checked.
                        host.Controls.Add(palette)
                        palette.Dock = DockStyle.Fill
                        System.Windows.Forms.Application.DoEvents()
                        Dim strip = palette.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().Single().Controls.OfType(Of ToolStrip)().Single()
                        Dim calculate = strip.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Update Calculations")
                        Assert.False(calculate.IsOnOverflow)
                        form.Show()
                        ' Showing System Design in the main form gives the properties side bar its
                        ' real size before it is measured.
                        Assert.True(form.ShowView(form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))))
                        Dim sideBar = form.PropertiesSideBar
                        ' Integer division halves the parent's client height. The failure message
                        ' gives both numbers.
                        Assert.True(sideBar.Height <= sideBar.Parent.ClientSize.Height \ 2, $"{sideBar.Height} of {sideBar.Parent.ClientSize.Height}")
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' Insert Gap picked too near a bend for the gap to fit on the segment leaves the circuit in
        ''' the drawing.
        ''' </summary>
        <Fact>
        Public Sub Insert_gap_that_does_not_fit_on_its_segment_keeps_the_circuit()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim input = ShowCircuitStep(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        ' The first segment runs 100 units to a bend at (400, 200).
                        Dim circuit As New Circuit({New PointG(300, 200), New PointG(400, 200), New PointG(400, 300)})
                        fp.Entities.Add(circuit)
                        form.StartDrawingOperation(New CircuitInsertGapOperation())
                        ' The pick is 1 unit before that bend, too near it for the gap to fit on
                        ' the segment.
                        Click(input, 399, 200)
                        Assert.Contains(circuit, fp.Circuits.Cast(Of Circuit)())
                    End Using
                End Sub)
        End Sub

        ''' <summary>The Radiant Zones - Circuits view draws a room whose zone was deleted.</summary>
        <Fact>
        Public Sub The_zones_view_draws_a_room_whose_zone_was_deleted()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        ShowCircuitStep(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        Dim room = fp.Rooms.Cast(Of Room)().Single()
                        ' The zone is removed directly and then validated, which leaves the room
                        ' with no zone, as the next check confirms.
                        App.AW.CurrentDocument.Zones.Remove(room.Zone)
                        App.AW.CurrentDocument.Zones.ValidateZones()
                        Assert.Null(room.Zone)
                        Dim list = DrawingRenderList.Build(fp, {New CircuitZoneView()})
                        ' A room without a zone should still be drawn, with a Beige fill.
                        Assert.Contains(list, Function(e) TypeOf e Is CADFilledPolygon AndAlso CType(e, CADFilledPolygon).FillColor = Color.Beige)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
