Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports LoopCAD.Tests.RadiantRun

Namespace UndoMoveRoom

    ''' <summary>Move Room undone and redone on a room with circuits.</summary>
    <Collection("Workspace")>
    Public Class UndoMoveRoomTests

        ''' <summary>
        ''' Two rooms, each with its circuit on the manifold: Move Room takes the first room off its
        ''' circuit; Edit > Undo puts it back over it and Redo moves it off again, each with the
        ''' tubing areas and circuit loads of the room as it then lies, as after the commit.
        ''' </summary>
        <Fact>
        Public Sub Undo_and_Redo_of_Move_Room_give_the_room_its_circuits_as_it_then_lies()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim fp = doc.CurrentFloorplan
                    Dim room = fp.Rooms.Cast(Of Room)().OrderBy(Function(r) r.Polygon.Points.Min(Function(p) p.X)).First()
                    Dim state = Function() String.Join(" ", fp.Rooms.Cast(Of Room)().Select(Function(r) r.FloorRadiantPanel.RadiantTubingAreas.Count)) & " / " &
                                    String.Join(" ", fp.Circuits.Select(Function(c) c.Heating_TotalRequiredPower.RawValue.ToString("F1")))
                    App.AW.UpdateDocumentDesign()
                    Dim before = state()
                    Dim op As New MoveCopyRoomOperation(room)
                    op.Start()
                    op.MouseDown(MouseButtons.Left, 0, 0, 0, 0)
                    op.MouseDown(MouseButtons.Left, 0, 0, 0, 200)
                    Dim moved = state()
                    Assert.NotEqual(before, moved)
                    Assert.True(form.Undo())
                    Assert.Equal(before, state())
                    Assert.True(form.Redo())
                    Assert.Equal(moved, state())
                End Sub)
        End Sub

    End Class

End Namespace
