Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.CircuitTools.CircuitToolsTests
Imports LoopCAD.Tests.LoopCAD

Namespace CircuitCommands

    ''' <summary>
    ''' The Circuits palette's Circuit Settings on the selected entry's room, Count Circuit Bends after
    ''' Connect To Manifold and Split Manifold's names, on two rooms sharing a wall with a manifold on
    ''' it and an entry of two circuits in each, from the program's start.
    ''' </summary>
    <Collection("Workspace")>
    Public Class CircuitCommandsTests

        ' The two rooms with their manifold and entries; body gets the step, the floorplan and the
        ' manifold.
        Private Shared Sub WithTwoEntries(body As Action(Of CircuitStep, FloorplanDrawing, Manifold, Form))
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Dim circuitStep = ShowTwoRoomsWithManifold(form, host)
                        PlaceWithPalette(circuitStep, "Circuit Entry", 120)
                        PlaceWithPalette(circuitStep, "Circuit Entry", 360)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        body(circuitStep, fp, fp.Manifolds.Single(), host)
                    End Using
                End Sub)
        End Sub

        ' The entry of the room at x clicked.
        Private Shared Function ClickEntry(circuitStep As CircuitStep, fp As FloorplanDrawing, x As Double) As CircuitEntry
            Dim entry = fp.Entities.OfType(Of CircuitEntry)().Single(Function(e) Math.Abs(e.Vector.GetMidPoint().X - x) < 20)
            Dim mid = entry.Vector.GetMidPoint()
            Click(circuitStep.CADTool.InputHandler, mid.X, mid.Y)
            Return entry
        End Function

        ''' <summary>
        ''' The second room's entry selected, the palette's Circuit Settings shows that room's
        ''' settings, and OK with three circuits lays out that room again; the first keeps its two.
        ''' </summary>
        <Fact>
        Public Sub The_palettes_Circuit_Settings_acts_on_the_selected_entrys_room()
            WithTwoEntries(
                Sub(circuitStep, fp, manifold, host)
                    Dim first = fp.Entities.OfType(Of CircuitEntry)().Single(Function(e) e.Vector.GetMidPoint().X < 240)
                    Dim second = ClickEntry(circuitStep, fp, 360)
                    WhenShown(Of CircuitLayoutSettingsDialog)(
                        Sub() PaletteButton(circuitStep, "Circuit Settings").RaiseClick(),
                        Sub(dialog)
                            Assert.Equal("Circuit Settings - " & CType(second.Room, Room).Name, dialog.Text)
                            dialog.NewSettings.NumCircuits = 3
                            dialog.DialogResult = DialogResult.OK
                        End Sub)
                    Assert.Equal(3, second.GeneratedCircuits.Count)
                    Assert.Equal(2, first.GeneratedCircuits.Count)
                End Sub)
        End Sub

        ''' <summary>
        ''' The second room's entry joined with Connect To Manifold: Count Circuit Bends' report
        ''' counts the bends of the project's circuits.
        ''' </summary>
        <Fact>
        Public Sub Count_Circuit_Bends_counts_circuits_joined_by_Connect_To_Manifold()
            WithTwoEntries(
                Sub(circuitStep, fp, manifold, host)
                    ClickEntry(circuitStep, fp, 360)
                    PaletteButton(circuitStep, "Connect To Manifold").RaiseClick()
                    For Each p In {New PointG(360, -100), New PointG(240, -100), manifold.Point.OffsetPoint(1, 1)}
                        Click(circuitStep.CADTool.InputHandler, p.X, p.Y)
                    Next
                    Assert.Equal(2, manifold.Circuits.Count)
                    Dim report = CircuitTurnCounter.TableReport(App.AW.CurrentDocument)
                    Assert.True(CInt(report.Cell(1, 2).Text) > 0)
                End Sub)
        End Sub

        ''' <summary>
        ''' Both rooms joined by the manifold's Auto Connect (four circuits), the manifold selected
        ''' and Split Manifold with at most two circuits: two manifolds, each with a name of its own.
        ''' </summary>
        <Fact>
        Public Sub Split_Manifold_gives_each_manifold_a_name_of_its_own()
            WithTwoEntries(
                Sub(circuitStep, fp, manifold, host)
                    Dim input = circuitStep.CADTool.InputHandler
                    App.AW.MainForm.StartDrawingOperation(New ManifoldAutoConnectOperation(manifold))
                    input.MouseUp(MouseButtons.Left, 0, 0, manifold.Point.X, manifold.Point.Y - 150)
                    Assert.Equal(4, manifold.Circuits.Count)
                    ' A click on the symbol's inner line, off the wall it stands on.
                    Dim c = Math.Cos(manifold.Rotation), sn = Math.Sin(manifold.Rotation)
                    Click(input, manifold.Point.X - 3 * c - 3 * sn, manifold.Point.Y - 3 * sn + 3 * c)
                    Assert.Same(manifold, Assert.Single(App.AW.SelectedEntities))
                    host.Hide()
                    WhenShown(Of Form)(
                        Sub() Call New SplitManifoldCommand().Execute(),
                        Sub(box)
                            AllControls(box).OfType(Of TextBox)().Single().Text = "2"
                            box.DialogResult = DialogResult.OK
                        End Sub)
                    Dim names = fp.Manifolds.Cast(Of Manifold)().Select(Function(m) m.Name).ToList()
                    Assert.Equal(2, names.Count)
                    Assert.Equal(2, names.Distinct().Count())
                End Sub)
        End Sub

    End Class

End Namespace
