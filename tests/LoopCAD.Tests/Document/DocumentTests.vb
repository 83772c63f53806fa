Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Document

    ''' <summary>The project document: values from geometry, undo and redo, save and open.</summary>
    Public Class DocumentTests

        ' A 120 x 96 inch (10 x 8 ft) rectangle at (x, y).
        Private Shared Function Rect(x As Double, y As Double, w As Double, h As Double) As Polygon
            Return New RectangleG(x, y, w, h).Polygon
        End Function

        ' A project with one floorplan holding a room, a manifold and a circuit connected to it.
        Private Shared Function SampleProject() As CADDocument
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            fp.Entities.Add(New Room("Kitchen", Rect(0, 0, 120, 96)))
            Dim m As New Manifold("M1", New PointG(130, 10))
            fp.Entities.Add(m)
            Dim c As New Circuit({New PointG(10, 10), New PointG(110, 10), New PointG(110, 20), New PointG(10, 20)})
            c.Manifold = m
            c.Number = 1
            c.LeaderLength = 30
            fp.Entities.Add(c)
            Return doc
        End Function

        <Fact>
        Public Sub RoomAreaPerimeterAndWallsComeFromItsOutline()
            Dim doc = SampleProject()
            Dim fp = doc.CurrentFloorplan
            Dim room = fp.Rooms(0)
            Assert.Equal(80.0, room.InteriorArea.ConvertTo(UnitArea.Feet2), 6)
            Assert.Equal(36.0, room.Perimeter.ConvertTo(UnitLength.Feet), 6)
            ' A wall along the room's bottom edge has the room on its left only: it is exposed.
            Dim outside = fp.AddWall(New PointG(0, 0), New PointG(120, 0))
            Assert.Same(room, outside.LeftRoom)
            Assert.Null(outside.RightRoom)
            Assert.True(outside.IsExposed)
            ' Reshaping the outline changes the area.
            room.Polygon = Rect(0, 0, 60, 96)
            Assert.Equal(40.0, room.InteriorArea.ConvertTo(UnitArea.Feet2), 6)
        End Sub

        <Fact>
        Public Sub CircuitLengthIsItsPathPlusLeadersAndItsRoomsAndManifoldFollow()
            Dim doc = SampleProject()
            Dim c = doc.CircuitsAll(0)
            ' Path 100 + 10 + 100 = 210 in, leaders 2 x 30 in.
            Assert.Equal(270.0, c.Length.ConvertTo(UnitLength.Inches), 6)
            Assert.Equal(210.0, c.LengthInPanel.ConvertTo(UnitLength.Inches), 6)
            Assert.Equal("Kitchen", c.RoomsServed.Single().Name)
            Assert.Equal("M1-1", c.FullNumber)
            Assert.Equal(1, c.Manifold.NumberOfCircuits)
            c.DisconnectManifold()
            Assert.Equal(0, doc.ManifoldsAll(0).NumberOfCircuits)
            Assert.Single(doc.CircuitsAll.UnConnectedCircuits)
        End Sub

        <Fact>
        Public Sub UndoRestoresChangesAddsAndDeletesAndRedoRepeatsThem()
            Dim doc = SampleProject()
            Dim fp = doc.CurrentFloorplan
            Dim room = fp.Rooms(0)
            Dim completed As New List(Of String)
            AddHandler doc.TransactionComplete, Sub(s, e) completed.Add(e.Name)

            doc.BeginTransaction("Edit")
            room.OpenForWrite()
            room.Name = "Den"
            room.Translate(500, 0)
            fp.Circuits(0).Delete()
            fp.Entities.Add(New Room("Bath", Rect(200, 0, 60, 60)))
            doc.CommitTransaction()
            Assert.Equal({"Edit"}, completed)
            Assert.True(doc.IsDirty)
            Assert.Empty(fp.Circuits)

            Assert.True(doc.Undo())
            Assert.Equal("Kitchen", room.Name)
            Assert.Equal(0.0, room.Polygon.BoundingRectangle.LeftX, 6)
            Assert.Single(fp.Rooms)
            Assert.Single(fp.Circuits)
            Assert.Same(fp, fp.Circuits(0).ParentDrawing)

            Assert.True(doc.Redo())
            Assert.Equal("Den", room.Name)
            Assert.Equal(500.0, room.Polygon.BoundingRectangle.LeftX, 6)
            Assert.Equal(2, fp.Rooms.Count)
            Assert.Empty(fp.Circuits)
            Assert.False(doc.Redo())

            ' A cancelled transaction leaves nothing changed and nothing to undo.
            doc.BeginTransaction("Cancelled")
            room.OpenForWrite()
            room.Name = "Gone"
            fp.Entities.Clear()
            doc.CancelTransaction()
            Assert.Equal("Den", room.Name)
            Assert.Equal(2, fp.Rooms.Count)
            Assert.True(doc.Undo())
            Assert.False(doc.Undo())
        End Sub

        <Fact>
        Public Sub SavedThenOpenedProjectHasTheSameRoomsAndCircuits()
            Dim doc = SampleProject()
            doc.Header.Name = "House"
            doc.CreatedUsing = "Tests 1.0"
            doc.Floorplans.CreateFloorplan("Upper").Entities.Add(New Room("Bed", Rect(0, 0, 144, 120)))
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".prj")
            Try
                doc.Save(file)
                Assert.False(doc.IsDirty)
                Dim header = CADDocument.ReadFileHeader(file)
                Assert.Equal("Tests 1.0", header("CREATED USING"))
                Assert.Equal("House", header("Project Name"))

                Dim opened = CADDocument.Open(file)
                Assert.Equal(file, opened.Filename)
                Assert.Equal("House", opened.Header.Name)
                Assert.Equal({"Main", "Upper"}, opened.Floorplans.Select(Function(f) f.Name))
                Assert.Equal({"Kitchen", "Bed"}, opened.AllRooms.Select(Function(r) r.Name))
                Assert.Equal(doc.AllRooms.Select(Function(r) r.ID), opened.AllRooms.Select(Function(r) r.ID))
                Assert.Equal(80.0, opened.AllRooms(0).InteriorArea.ConvertTo(UnitArea.Feet2), 6)
                Dim c = opened.CircuitsAll.Single()
                Assert.Equal(270.0, c.Length.ConvertTo(UnitLength.Inches), 6)
                Assert.Same(opened.ManifoldsAll(0), c.Manifold)
                Assert.Same(opened, c.Document)
                Assert.Same(opened.Floorplans(1), opened.Floorplans(0).FloorplanAbove)

                ' The opened project records undo like a new one.
                opened.BeginTransaction("Delete")
                c.Delete()
                opened.CommitTransaction()
                Assert.True(opened.Undo())
                Assert.Single(opened.CircuitsAll)
            Finally
                If IO.File.Exists(file) Then IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
