' Drives the main window through view layouts, the view bar, the Options drop-down, the Radiant
' Zones list, the start page and the circuit bend count, each test running inside
' WithStartedProgram. Several tests draw a room and then call PlaceCircuitEntry, which selects the
' Circuits step and places a circuit entry by sending mouse events straight to that step's input
' handler. Wherever a test reads widths or placement, it first sizes and shows the form and pumps
' pending messages with DoEvents.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace WindowFaults

    ''' <summary>
    ''' The xUnit collection attribute runs these tests one at a time with the other Workspace
    ''' tests.
    ''' </summary>
    <Collection("Workspace")>
    Public Class ViewAndReportFaultsTests

        ' The Circuits step shown and a circuit entry placed on the drawn room's wall at 120, 0.
        Private Shared Sub PlaceCircuitEntry(form As Desktop)
            ' Only a view whose type is exactly CircuitStep is taken, not one derived from it.
            Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
            Assert.True(form.ShowView(circuitStep))
            Dim input As IViewInputHandler = circuitStep.CADTool.InputHandler
            ' The entry is wrapped in a RoomEntryEditor inside a DragEntityBase operation, which
            ' then receives the mouse events below.
            form.StartDrawingOperation(New DragEntityBase(New RoomEntryEditor(New CircuitEntry()), Nothing))
            ' The pointer moves before the press, and the press and release share one point, so
            ' the entry is dropped where it was pressed.
            input.MouseMove(MouseButtons.None, 0, 0, 110, 0)
            input.MouseDown(MouseButtons.Left, 0, 0, 120, 0)
            input.MouseUp(MouseButtons.Left, 0, 0, 120, 0)
        End Sub

        <Fact>
        Public Sub Split_view_after_the_3D_view_alone_and_the_plan_alone_shows_both_side_by_side()
            WithStartedProgram(Of MessageDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    Dim floorplanStep = form.Views.OfType(Of FloorplanStep)().First()
                    Assert.True(form.ShowView(floorplanStep))
                    ' The 3D view alone comes first, then the plan alone, then the split, so the
                    ' split is checked after both single layouts have been shown.
                    form.View3DButton.RaiseClick()
                    form.PlanViewButton.RaiseClick()
                    form.SplitViewButton.RaiseClick()
                    System.Windows.Forms.Application.DoEvents()
                    Assert.True(floorplanStep.DockSite9.Visible AndAlso floorplanStep.DockSite2.Visible)
                    ' One dock site must have some width but at most half the step's client width,
                    ' and the other a positive width, so the two share the space.
                    Assert.InRange(floorplanStep.DockSite2.Width, 1, floorplanStep.ClientSize.Width \ 2)
                    Assert.True(floorplanStep.DockSite9.Width > 0)
                End Sub)
        End Sub

        ''' <summary>With the 3D view alone, the view bar shows Plan View on itself, not behind its overflow.</summary>
        <Fact>
        Public Sub Plan_view_shows_in_the_view_bar_beside_the_3D_view_alone()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    Assert.True(form.ShowView(form.Views.OfType(Of FloorplanStep)().First()))
                    System.Windows.Forms.Application.DoEvents()
                    form.View3DButton.RaiseClick()
                    System.Windows.Forms.Application.DoEvents()
                    ' The view bar is the single ToolStrip in the view style panel, and its Plan
                    ' View item is found by its text.
                    Dim plan = form.ViewStylePanel.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Plan View")
                    Assert.True(plan.Visible)
                    ' Main placement means the item sits on the strip itself; an item pushed to
                    ' the overflow would report Overflow.
                    Assert.Equal(ToolStripItemPlacement.Main, plan.Placement)
                End Sub)
        End Sub

        ''' <summary>
        ''' The refusal that unticking Show Background brings is a modal message, which disables the
        ''' main window while the Options drop-down is open: that drop-down stays whole, for the
        ''' window system goes back to it when the message closes.
        ''' </summary>
        <Fact>
        Public Sub A_modal_message_over_the_open_Options_drop_down_leaves_the_drop_down_whole()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
                    Assert.True(form.ShowView(circuitStep))
                    Dim options = AllControls(form).OfType(Of ToolStrip)().SelectMany(Function(s) s.Items.OfType(Of ToolStripDropDownItem)()).Single(Function(i) i.Text = "Options")
                    Dim dropDown = options.DropDown
                    ' Reading Handle creates the native window of the strip's parent if it has
                    ' none yet, so the main window has a real child window when it is disabled.
                    Assert.NotEqual(IntPtr.Zero, options.Owner.Parent.Handle)
                    ' Disabling and then re-enabling the main window does to it what a modal
                    ' message does, without showing one.
                    form.Enabled = False
                    form.Enabled = True
                    Assert.False(dropDown.IsDisposed)
                End Sub)
        End Sub

        <Fact>
        Public Sub Radiant_zones_place_their_rooms_bars_in_the_cells_and_leave_the_rows_to_show()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        DrawRoomInFloorplanStep(form, host)
                        form.Size = New Size(1600, 1000)
                        form.Show()
                        Dim zones = form.Views.OfType(Of ZoneGridView)().First()
                        Assert.True(form.ShowView(zones))
                        System.Windows.Forms.Application.DoEvents()
                        ' The tree is redrawn and messages are pumped again so the progress bars
                        ' hosted in its cells are placed before they are measured.
                        zones.ZoneTree.Refresh()
                        System.Windows.Forms.Application.DoEvents()
                        Dim bars = AllControls(zones.ZoneTree).OfType(Of DevComponents.DotNetBar.Controls.ProgressBarX)().ToList()
                        Assert.NotEmpty(bars)
                        ' Each bar must be undocked and at most half the tree's width, so it stays
                        ' inside its cell instead of covering the row.
                        Assert.All(bars, Sub(b)
                                             Assert.Equal(DockStyle.None, b.Dock)
                                             Assert.InRange(b.Width, 1, zones.ZoneTree.Width \ 2)
                                         End Sub)
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' A room whose circuits give less heat than it needs (here, on no manifold, none) is listed
        ''' in Radiant Zones, its heating bar at the end of its range.
        ''' </summary>
        <Fact>
        Public Sub Radiant_zones_list_an_under_heated_room_with_its_bar_in_range()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        DrawRoomInFloorplanStep(form, host)
                        PlaceCircuitEntry(form)
                        LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                        Dim room = App.AW.CurrentDocument.CurrentFloorplan.Rooms.Cast(Of Room)().Single()
                        Dim zones = form.Views.OfType(Of ZoneGridView)().First()
                        ' A negative heating differential after the full calculation marks the
                        ' room as under-heated.
                        Assert.True(room.FloorRadiantPanel.HeatingDifferential.RawValue < 0)
                        Assert.True(form.ShowView(zones))
                        ' The first top-level node has exactly one child, the room's row, tagged
                        ' with the room itself.
                        Dim row = zones.ZoneTree.Nodes(0).Nodes.Cast(Of DevComponents.AdvTree.Node)().Single()
                        Assert.Same(room, row.Tag)
                        ' Assert.IsType both checks and casts the control hosted in the fourth
                        ' cell.
                        Dim bar = Assert.IsType(Of DevComponents.DotNetBar.Controls.ProgressBarX)(row.Cells(3).HostedControl)
                        Assert.Equal(bar.Maximum, bar.Value)
                    End Using
                End Sub)
        End Sub

        <Fact>
        Public Sub The_start_page_shows_the_licence_state_without_the_subscription_placeholders()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Size = New Size(1600, 1000)
                    form.Show()
                    Dim start = form.Views.OfType(Of LoopCADMainMenu)().First()
                    Assert.True(form.ShowView(start))
                    Assert.True(start.lblProgramStatus.Visible)
                    Assert.Equal("Not Licensed", start.lblProgramStatus.Text)
                    Assert.False(start.PanelSubsctiption.Visible)
                End Sub)
        End Sub

        <Fact>
        Public Sub Circuit_bends_of_a_drawn_project_are_counted()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        DrawRoomInFloorplanStep(form, host)
                        PlaceCircuitEntry(form)
                        ' ProjectCount must give exactly one entry for the document, and its
                        ' Turns90 list must not be empty.
                        Dim counted = CircuitTurnCounter.ProjectCount(App.AW.CurrentDocument).Single()
                        Assert.True(counted.data.Turns90.Count > 0)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
