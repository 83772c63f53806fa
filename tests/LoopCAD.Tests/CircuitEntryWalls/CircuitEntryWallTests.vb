Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.CircuitTools
Imports LoopCAD.Tests.LoopCAD

Namespace CircuitEntryWalls

    ''' <summary>Circuit entries placed on any wall of a room, and the entry's Entry Spacing.</summary>
    <Collection("Workspace")>
    Public Class CircuitEntryWallTests

        ''' <summary>
        ''' Four rooms (240 x 120 in) drawn anticlockwise and four drawn clockwise, and a Circuit
        ''' Entry placed with the palette on each four's first one's left wall, the second's right,
        ''' the third's top and the fourth's bottom wall: each entry lies along its wall with the
        ''' room on its left (its arrow, drawn on its right, points out of the room), and each of
        ''' its circuits starts and ends on it and runs from it straight into the room (its first
        ''' and last run near the wall), inside the room.
        ''' </summary>
        <Fact>
        Public Sub An_entry_on_any_wall_lies_along_it_and_lays_the_circuits_out_from_it()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        ' The rooms above y = 400 are drawn the other way round (clockwise).
                        For Each origin In {New PointF(300, 0), New PointF(0, 200), New PointF(300, 200), New PointF(0, 400), New PointF(300, 400), New PointF(0, 600), New PointF(300, 600)}
                            host.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).Single(Function(b) b.Text = "Draw Room").PerformClick()
                            Dim corners = {New PointF(0, 0), New PointF(240, 0), New PointF(240, 120), New PointF(0, 120), New PointF(0, 0)}
                            If origin.Y >= 400 Then Array.Reverse(corners)
                            For Each corner In corners
                                floorplanStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, origin.X + corner.X, origin.Y + corner.Y)
                            Next
                        Next
                        Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                        Assert.True(form.ShowView(circuitStep))
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        ' The point clicked on each wall, and whether the wall runs up and down.
                        For Each wall In {(New PointG(0, 60), True), (New PointG(540, 60), True), (New PointG(120, 320), False), (New PointG(420, 200), False),
                                          (New PointG(0, 460), True), (New PointG(540, 460), True), (New PointG(120, 720), False), (New PointG(420, 600), False)}
                            Dim at = wall.Item1, upright = wall.Item2
                            CircuitToolsTests.PlaceWithPalette(circuitStep, "Circuit Entry", at.X, at.Y)
                            Dim fromWall = Function(p As PointG) If(upright, Math.Abs(p.X - at.X), Math.Abs(p.Y - at.Y))
                            Dim entry = fp.Entities.OfType(Of CircuitEntry)().Single(Function(e) e.Vector.GetMidPoint().DistancePointToPoint(at) < 30)
                            Assert.True(fromWall(entry.Vector.Point1) < 1 AndAlso fromWall(entry.Vector.Point2) < 1, $"entry at {at.X},{at.Y} off its wall")
                            Dim circuits = entry.GeneratedCircuits.Cast(Of Circuit)().ToList()
                            Assert.NotEmpty(circuits)
                            Dim room = fp.Rooms.FindRoomAtPoint(entry.Vector.GetMidPoint())
                            Assert.True(entry.Vector.IsLeftTurn(room.Polygon.Centroid), $"entry at {at.X},{at.Y} points into the room")
                            For Each c In circuits
                                Dim pts = c.Polyline.Points
                                Assert.True(fromWall(pts(0)) < 1 AndAlso fromWall(pts(pts.Count - 1)) < 1)
                                Assert.True(fromWall(pts(1)) < 30 AndAlso fromWall(pts(pts.Count - 2)) < 30, $"circuit from the entry at {at.X},{at.Y} runs across the room")
                                Assert.All(pts.Cast(Of PointG)(), Sub(p) Assert.True(room.Polygon.InflatePolygon(1).IsPointInside(p)))
                            Next
                        Next
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' A room of two circuits and its entry's popup: Entry Spacing shows the entry's spacing
        ''' (2 in); 12 picked from its list is one undo step, the circuits then end on the entry 12 in
        ''' apart and the popup shows the box, captioned Entry Spacing, with 12.
        ''' </summary>
        <Fact>
        Public Sub Entry_spacing_picked_in_the_popup_spaces_the_circuits_ends()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim circuitStep = CircuitToolsTests.ShowCircuitStep(form, host, 0)
                        Dim settings = App.AW.CurrentDocument.CurrentFloorplan.Rooms.Cast(Of Room)().Single().LayoutSettings
                        settings.AutoCalculateNumCircuits = False
                        settings.NumCircuits = 2
                        CircuitToolsTests.PlaceWithPalette(circuitStep, "Circuit Entry", 180)
                        Dim entry = App.AW.CurrentDocument.CurrentFloorplan.Entities.OfType(Of CircuitEntry)().Single()
                        Dim menu = New RoomEntryEditor(entry).PopupMenuItems().OfType(Of RoomEntrySpacingMenu)().Single()
                        Dim combo = Assert.IsType(Of DevComponents.DotNetBar.ComboBoxItem)(menu.Control)
                        Assert.Equal("2", combo.ComboBoxEx.Text)
                        combo.SelectedItem = "12"
                        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo.ComboBoxEx, {EventArgs.Empty})
                        Assert.Equal("Change Circuit Spacing", App.AW.CurrentDocument.UndoManager.UndoName)
                        Dim ends = entry.GeneratedCircuits.Cast(Of Circuit)().SelectMany(Function(c) {c.Polyline.StartPoint.X, c.Polyline.EndPoint.X}).OrderBy(Function(x) x).ToList()
                        Assert.Equal(4, ends.Count)
                        For i = 1 To ends.Count - 1
                            Assert.Equal(12.0, ends(i) - ends(i - 1), 3)
                        Next
                        ' The popup again shows the box, with 12, beside the room's spacing (12 too).
                        Dim again = New RoomEntryEditor(entry).PopupMenuItems()
                        Dim shown = Assert.IsType(Of DevComponents.DotNetBar.ComboBoxItem)(again.OfType(Of RoomEntrySpacingMenu)().Single().Control)
                        Assert.Equal("12", shown.ComboBoxEx.Text)
                        Assert.Contains(shown, again.CreateItems())
                        ' Popped up as a right-click shows it, the box has its caption beside it.
                        App.AW.ShowPopup(again, New Point(10, 10))
                        Try
                            Assert.Contains("Entry Spacing(in):", shown.ComboBoxEx.Parent.Controls.OfType(Of Label)().Select(Function(l) l.Text))
                        Finally
                            App.AW.HidePopup()
                        End Try
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
