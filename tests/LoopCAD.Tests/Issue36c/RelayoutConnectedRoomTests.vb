Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace Issue36c

    ''' <summary>Laying out again a room whose circuits are joined to a manifold (issue 36).</summary>
    <Collection("Workspace")>
    Public Class RelayoutConnectedRoomTests

        Private Shared Function PaletteButton(circuitStep As CircuitStep, name As String) As DevComponents.DotNetBar.ButtonItem
            Dim palette As IToolPalette = circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single()
            Return palette.Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)()).Single(Function(b) b.Text = name)
        End Function

        Private Shared Sub Click(input As IViewInputHandler, x As Double, y As Double)
            input.MouseMove(MouseButtons.None, 0, 0, x, y)
            input.MouseDown(MouseButtons.Left, 0, 0, x, y)
            input.MouseUp(MouseButtons.Left, 0, 0, x, y)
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
                        Assert.True(form.NewDocument())
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        host.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).Single(Function(b) b.Text = "Draw Room").PerformClick()
                        For Each corner In {New PointF(240, 0), New PointF(480, 0), New PointF(480, 120), New PointF(240, 120), New PointF(240, 0)}
                            floorplanStep.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                        Next
                        Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                        Assert.True(form.ShowView(circuitStep))
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        For Each room As Room In fp.Rooms
                            room.LayoutSettings.AutoCalculateNumCircuits = False
                            room.LayoutSettings.NumCircuits = 2
                        Next
                        Dim input = circuitStep.CADTool.InputHandler
                        For Each item In {"Manifold", "Circuit Entry", "Circuit Entry"}.Zip({240, 120, 360}, Function(n, x) Tuple.Create(n, x))
                            PaletteButton(circuitStep, item.Item1).RaiseClick()
                            input.MouseMove(MouseButtons.None, 0, 0, item.Item2 - 1, 1)
                            Click(input, item.Item2, 0)
                        Next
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
                        Dim circuits = fp.Circuits.Cast(Of Circuit)().ToList()
                        Assert.Equal(4, circuits.Count)
                        Assert.All(circuits, Sub(c)
                                                 Assert.Same(manifold, c.Manifold)
                                                 Assert.True(c.Polyline.StartPoint.IsEqualTo(manifold.Point) AndAlso c.Polyline.EndPoint.IsEqualTo(manifold.Point))
                                             End Sub)
                        LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                        Assert.All(circuits, Sub(c) Assert.True(c.FlowRate.RawValue > 0))
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
