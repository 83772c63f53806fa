' Checks how a room on a basement floorplan works out its below-grade wall lengths and depth from
' the walls drawn around it, and how its basement construction falls back to the document's
' default. The room is never handed its walls: it finds them only through the floorplan both were
' added to. The figures are read live, so changing the floorplan's structure type afterwards
' changes the results. The foundation test shows that an assigned basement overrides the default,
' and that assigning Nothing brings the default back.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Document

    ''' <summary>A basement room's walls below grade and the foundation it sits on.</summary>
    Public Class RoomFoundationTests

        <Fact>
        Public Sub BasementRoomAveragesItsWallsAndSplitsOffTheWalkOut()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Lower", FloorplanStructureType.Basement)
            ' 20 ft x 10 ft; the south wall (20 ft) is a walk-out at grade, the other three are
            ' 8 ft below grade all the way up.
            Dim room As New Room("Rec", New RectangleG(0, 0, 240, 120).Polygon)
            fp.Entities.Add(room)
            Dim corners = {New PointG(0, 0), New PointG(240, 0), New PointG(240, 120), New PointG(0, 120)}
            Dim walls As New List(Of Wall)
            For i = 0 To 3
                ' Drawing units are inches (240 by 120 is the 20 ft by 10 ft room), so 96 is 8 ft;
                ' the Mod 4 index closes the loop, with the last wall ending back at (0,0).
                Dim w As New Wall(New Vector(corners(i), corners((i + 1) Mod 4))) With {.Height = 96 * UnitLength.Inches}
                fp.Entities.Add(w)
                walls.Add(w)
            Next
            ' Wall 0 runs (0,0) to (240,0), the 20 ft south side, so a zero depth makes it the
            ' walk-out; the other three get no depth and count as their full 96 in below grade.
            walls(0).DepthBelowGrade = UnitLength.Zero

            Assert.Equal(4, room.ExposedBasementWalls.Count)
            ' All four sides are exposed: 20 + 10 + 20 + 10 = 60 ft, of which the 20 ft walk-out
            ' is the slab-on-grade share.
            Assert.Equal(60.0, room.TotalSlabExposedLength.ConvertTo(UnitLength.Feet), 6)
            Assert.Equal(20.0, room.SlabOnGradeExposedLength.ConvertTo(UnitLength.Feet), 6)
            ' (20 ft x 0 + 40 ft x 8 ft) / 60 ft
            Assert.Equal(64.0, room.AverageDepthBelowGrade.ConvertTo(UnitLength.Inches), 6)

            ' The room reads the floorplan's type on each call, so with no basement left the
            ' walk-out length drops to zero.
            fp.StructureType = FloorplanStructureType.SlabOnGrade
            Assert.Equal(0.0, room.SlabOnGradeExposedLength.ConvertTo(UnitLength.Feet), 6)
        End Sub

        <Fact>
        Public Sub RoomFoundationFollowsTheDocumentUntilSetAndBackOnNothing()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Lower", FloorplanStructureType.Basement)
            Dim room As New Room("Rec", New RectangleG(0, 0, 240, 120).Polygon)
            fp.Entities.Add(room)

            ' With no basement of its own, the room returns the very instance held in the
            ' document's construction defaults, not a copy.
            Assert.True(room.IsDefaultBasement)
            Assert.Same(doc.ConstructionDefaults.CSABasement, room.Basement)
            Dim own As New CSA.CSABasement With {.WallInsulation = 12 * UnitRValue.R}
            room.Basement = own
            Assert.False(room.IsDefaultBasement)
            Assert.Same(own, room.Basement)
            ' Assigning Nothing clears the override rather than storing a null, so reads go back
            ' to the document default.
            room.Basement = Nothing
            Assert.True(room.IsDefaultBasement)
            Assert.Same(doc.ConstructionDefaults.CSABasement, room.Basement)
        End Sub

    End Class

End Namespace
