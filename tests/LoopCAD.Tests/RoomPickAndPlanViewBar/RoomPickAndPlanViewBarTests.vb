Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.RadiantRun

Namespace RoomPickAndPlanViewBar

    ''' <summary>Picking a room under its circuits in Draw Floorplan, and the Properties bar in Plan View, through the program's start.</summary>
    <Collection("Workspace")>
    Public Class RoomPickAndPlanViewBarTests

        ''' <summary>
        ''' Draw Floorplan disables the radiant layers: a click on a circuit's tube inside its room
        ''' selects the room there, and the same click in Circuits the circuit's segment.
        ''' </summary>
        <Fact>
        Public Sub A_click_on_a_circuit_in_Draw_Floorplan_selects_its_room()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim circuit = doc.CurrentFloorplan.Circuits.Cast(Of Circuit)().First()
                    ' A point of its tube well inside its room, off the walls: the middle of a segment.
                    Dim pts = circuit.Polyline.Points
                    Dim p = Enumerable.Range(0, pts.Count - 1).Select(Function(i) New Belderio.CAD.Geometry.PointG((pts(i).X + pts(i + 1).X) / 2, (pts(i).Y + pts(i + 1).Y) / 2)).First(Function(q) q.Y > 20 AndAlso q.Y < 100 AndAlso Math.Abs(q.X - 240) > 20 AndAlso q.X > 20 AndAlso q.X < 460)
                    Dim floorplanStep = form.Views.OfType(Of FloorplanStep)().First()
                    Assert.True(form.ShowView(floorplanStep))
                    Click(floorplanStep, p.X, p.Y)
                    Dim room = Assert.IsType(Of Room)(Assert.Single(App.AW.SelectedEntities))
                    Assert.True(room.Polygon.IsPointInside(p))
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
                    Assert.True(form.ShowView(circuitStep))
                    Click(circuitStep, p.X, p.Y)
                    Assert.Same(circuit, Assert.IsType(Of CircuitVector)(Assert.Single(App.AW.SelectedEntities)).Circuit)
                End Sub)
        End Sub

        ''' <summary>
        ''' In Plan View a clicked room shows in the Properties bar while the 3D view stays hidden;
        ''' a click on nothing hides the bar.
        ''' </summary>
        <Fact>
        Public Sub The_properties_bar_shows_in_Plan_View()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        form.Show()
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        form.PlanViewButton.RaiseClick()
                        Click(floorplanStep, 100, 60)
                        Assert.True(floorplanStep.PropertiesBar.Visible)
                        Assert.False(floorplanStep.View3DBar.Visible)
                        Click(floorplanStep, 600, 600)
                        Assert.False(floorplanStep.PropertiesBar.Visible)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
