' Builds a fresh document with one floorplan and two 100 x 100 rooms 4 units apart, selects both
' and runs Merge Rooms. Only the first room is left, grown to cover both. One Undo brings back
' both rooms and the first room's old area.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD

Namespace Tools

    <Collection("Workspace")>
    Public Class MergeRoomsCommandTests

        <Fact>
        Public Sub Rooms_a_wall_apart_merge_into_the_first_in_one_undo_step()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New Application.TestAddOn)
            Dim doc = aw.NewDocument()
            doc.CurrentFloorplan = doc.Floorplans.CreateFloorplan("Main")
            Dim a As New Room("A", New RectangleG(0, 0, 100, 100).Polygon)
            Dim b As New Room("B", New RectangleG(104, 0, 100, 100).Polygon)
            doc.CurrentFloorplan.Entities.Add(a)
            doc.CurrentFloorplan.Entities.Add(b)
            Dim cmd As New MergeRoomsCommand
            doc.SelectedObjects.Add(a)
            ' The command needs at least two selected rooms, so one alone is refused.
            Assert.False(cmd.CanExecute())
            doc.SelectedObjects.Add(b)
            Assert.True(cmd.CanExecute())
            cmd.Execute()
            Assert.Equal({"A"}, doc.CurrentFloorplan.Rooms.Select(Function(r) r.Name))
            ' 20400 = 204 x 100: the two 100-wide rooms plus the 4-unit gap between them.
            Assert.Equal(204 * 100, a.Polygon.Area, 0)
            Assert.True(doc.Undo())
            Assert.Equal(2, doc.CurrentFloorplan.Rooms.Count)
            Assert.Equal(100 * 100, a.Polygon.Area, 0)
            aw.CloseDocument()
        End Sub

    End Class

End Namespace
