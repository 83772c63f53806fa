Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace CircuitTools

    ''' <summary>The Circuits step's Connect To Manifold, Counterflow Spiral and Draw Circuit Area on a project made as the program makes it.</summary>
    <Collection("Workspace")>
    Public Class CircuitToolsTests

        ' File > New, a room drawn (0..240 by 0..120), the Circuits step shown with its palette in
        ' host; a Circuit Entry placed with the palette at (180, 0) unless entryX is 0. Returns the
        ' step.
        Friend Shared Function ShowCircuitStep(form As Desktop, host As Form, Optional entryX As Double = 180) As CircuitStep
            Assert.True(form.NewDocument())
            DrawRoomInFloorplanStep(form, host)
            Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
            Assert.True(form.ShowView(circuitStep))
            If entryX <> 0 Then PlaceWithPalette(circuitStep, "Circuit Entry", entryX)
            Return circuitStep
        End Function

        ' The palette button named clicked and the pointer clicked at x, y (on the room's bottom
        ' wall unless y is given).
        Friend Shared Sub PlaceWithPalette(circuitStep As CircuitStep, name As String, x As Double, Optional y As Double = 0)
            PaletteButton(circuitStep, name).RaiseClick()
            Dim input = circuitStep.CADTool.InputHandler
            input.MouseMove(MouseButtons.None, 0, 0, x - 1, y + 1)
            Click(input, x, y)
        End Sub

        Friend Shared Function PaletteButton(circuitStep As CircuitStep, name As String) As DevComponents.DotNetBar.ButtonItem
            Dim palette As IToolPalette = circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single()
            Return palette.Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)()).Single(Function(b) b.Text = name)
        End Function

        Friend Shared Sub Click(input As IViewInputHandler, x As Double, y As Double)
            input.MouseMove(MouseButtons.None, 0, 0, x, y)
            input.MouseDown(MouseButtons.Left, 0, 0, x, y)
            input.MouseUp(MouseButtons.Left, 0, 0, x, y)
        End Sub

        ' File > New, two rooms drawn (0..240 and 240..480 by 0..120) of two circuits each, the
        ' Circuits step shown and a manifold placed on their shared wall. Returns the step.
        Friend Shared Function ShowTwoRoomsWithManifold(form As Desktop, host As Form) As CircuitStep
            Assert.True(form.NewDocument())
            Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
            host.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).Single(Function(b) b.Text = "Draw Room").PerformClick()
            For Each corner In {New PointF(240, 0), New PointF(480, 0), New PointF(480, 120), New PointF(240, 120), New PointF(240, 0)}
                floorplanStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
            Next
            Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
            Assert.True(form.ShowView(circuitStep))
            For Each room As Room In App.AW.CurrentDocument.CurrentFloorplan.Rooms
                room.LayoutSettings.AutoCalculateNumCircuits = False
                room.LayoutSettings.NumCircuits = 2
            Next
            PlaceWithPalette(circuitStep, "Manifold", 240)
            Return circuitStep
        End Function

        ' The floorplan holds four circuits, each the manifold's and running from it and back to
        ' it, and a full calculation gives each a flow.
        Private Shared Sub AssertFourCircuitsOnManifoldWithFlows(fp As FloorplanDrawing, manifold As Manifold)
            Dim circuits = fp.Circuits.Cast(Of Circuit)().ToList()
            Assert.Equal(4, circuits.Count)
            Assert.All(circuits, Sub(c)
                                     Assert.Same(manifold, c.Manifold)
                                     Assert.True(c.Polyline.StartPoint.IsEqualTo(manifold.Point) AndAlso c.Polyline.EndPoint.IsEqualTo(manifold.Point))
                                 End Sub)
            LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            Assert.All(circuits, Sub(c) Assert.True(c.FlowRate.RawValue > 0))
        End Sub

        ''' <summary>
        ''' A second room beside the first (240..480), a manifold on their shared wall and an entry
        ''' of two circuits in each room; each entry selected and Connect To Manifold drawn below the
        ''' rooms to the manifold (the second ending beside the first one's leaders): each room's
        ''' circuits run from the manifold back to it, are the manifold's, and Update gives them flows.
        ''' </summary>
        <Fact>
        Public Sub Connect_to_manifold_leaves_the_rooms_circuits_on_the_manifold()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim circuitStep = ShowTwoRoomsWithManifold(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        Dim manifold = fp.Manifolds.Single()
                        Dim input = circuitStep.CADTool.InputHandler
                        For Each x In {120, 360}
                            PlaceWithPalette(circuitStep, "Circuit Entry", x)
                            Dim mid = fp.Entities.OfType(Of CircuitEntry)().Select(Function(e) e.Vector.GetMidPoint()).Single(Function(p) Math.Abs(p.X - x) < 20)
                            Click(input, mid.X, mid.Y)
                            PaletteButton(circuitStep, "Connect To Manifold").RaiseClick()
                            For Each p In {New PointG(x, -40 - x / 6), New PointG(240, -40 - x / 6), manifold.Point.OffsetPoint(1, 1)}
                                Click(input, p.X, p.Y)
                            Next
                            Assert.Equal(If(x = 120, 2, 4), manifold.Circuits.Count)
                        Next
                        AssertFourCircuitsOnManifoldWithFlows(fp, manifold)
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' Two rooms sharing a wall, a manifold on it, an entry of two circuits in each room, the
        ''' manifold's Auto Connect; then the first room's pattern set to Counterflow Spiral and the
        ''' palette's Refresh: the room has new circuits, the manifold still has four circuits that
        ''' run from it and back, no loose circuit is left and Update gives every circuit a flow.
        ''' </summary>
        <Fact>
        Public Sub Counterflow_spiral_on_a_connected_room_keeps_its_circuits_on_the_manifold()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim circuitStep = ShowTwoRoomsWithManifold(form, host)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        Dim input = circuitStep.CADTool.InputHandler
                        PlaceWithPalette(circuitStep, "Circuit Entry", 120)
                        PlaceWithPalette(circuitStep, "Circuit Entry", 360)
                        Dim manifold = fp.Manifolds.Single()
                        App.AW.MainForm.StartDrawingOperation(New ManifoldAutoConnectOperation(manifold))
                        input.MouseUp(MouseButtons.Left, 0, 0, manifold.Point.X, manifold.Point.Y - 150)
                        Assert.Equal(4, manifold.Circuits.Count)

                        Dim entry = fp.Entities.OfType(Of CircuitEntry)().Single(Function(e) e.Vector.GetMidPoint().X < 240)
                        Dim before = entry.GeneratedCircuits.Cast(Of Circuit)().ToList()
                        Dim mid = entry.Vector.GetMidPoint()
                        Click(input, mid.X, mid.Y)
                        entry.Room.LayoutSettings.LayoutPatternID = LoopLayout.SpiralPattern.PatternID
                        PaletteButton(circuitStep, "Refresh").RaiseClick()

                        Dim after = entry.GeneratedCircuits.Cast(Of Circuit)().ToList()
                        Assert.Equal(2, after.Count)
                        Assert.Empty(after.Intersect(before))
                        AssertFourCircuitsOnManifoldWithFlows(fp, manifold)
                    End Using
                End Sub)
        End Sub

        ''' <summary>Draw Circuit Area's command, corners clicked in the room and the first again: a circuit area of that outline.</summary>
        <Fact>
        Public Sub Draw_circuit_area_command_draws_a_circuit_area()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim circuitStep = ShowCircuitStep(form, host, 0)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        Call New DrawCircuitAreaCommand().Execute()
                        For Each p In {New PointG(0, 0), New PointG(120, 0), New PointG(120, 120), New PointG(0, 120), New PointG(0, 0)}
                            Click(circuitStep.CADTool.InputHandler, p.X, p.Y)
                        Next
                        Dim area = fp.Entities.OfType(Of CircuitArea)().Single()
                        Assert.Equal(120 * 120, Math.Abs(area.Polygon.Area), 3)
                        Assert.Same(area, CircuitEntry.FindCircuitArea(fp, New PointG(60, 60)))
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
