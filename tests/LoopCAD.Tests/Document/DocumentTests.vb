' Exercises the in-memory project document without the desktop. It covers values derived from room
' outlines, walls and levels, circuit length and editing, undo and redo, saving and reopening a
' file, and copying defaults, layers and settings. Most tests start from SampleProject and read
' results back in feet, inches or Btu/h. Undoable edits sit between BeginTransaction and
' CommitTransaction or CancelTransaction, with OpenForWrite called on an entity before its
' properties change. File tests write into the temp folder and delete the file in Finally.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Document

    ''' <summary>The project document: values from geometry, undo and redo, save and open.</summary>
    Public Class DocumentTests

        ' A 120 x 96 inch (10 x 8 ft) rectangle at (x, y).
        Private Shared Function Rect(x As Double, y As Double, w As Double, h As Double) As Polygon
            ' Width and height are used as given, so callers pass other sizes too, such as 240 by
            ' 120 in for a 200 ft² floor.
            Return New RectangleG(x, y, w, h).Polygon
        End Function

        ' A project with one floorplan holding a room, a manifold and a circuit connected to it.
        Private Shared Function SampleProject() As CADDocument
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            fp.Entities.Add(New Room("Kitchen", Rect(0, 0, 120, 96)))
            ' The manifold stands just right of the kitchen, which spans x from 0 to 120.
            Dim m As New Manifold("M1", New PointG(130, 10))
            fp.Entities.Add(m)
            ' Path: 100 in right, 10 in up and 100 in back left, all inside the kitchen, 210 in in
            ' all.
            Dim c As New Circuit({New PointG(10, 10), New PointG(110, 10), New PointG(110, 20), New PointG(10, 20)})
            ' Manifold, Number and LeaderLength give the circuit its full number M1-1 and add 2 ×
            ' 30 in of leaders to its length.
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
            ' 120 × 96 in = 11520 in² = 80 ft²; the perimeter is 2 × (120 + 96) = 432 in = 36 ft.
            Assert.Equal(80.0, room.InteriorArea.ConvertTo(UnitArea.Feet2), 6)
            Assert.Equal(36.0, room.Perimeter.ConvertTo(UnitLength.Feet), 6)
            ' The panel's required output is its unit output over the room's floor until a heat transfer area is worked out.
            room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput = 20 * UnitPowerFlux.Btu_per_Hour_per_ft2
            ' 20 Btu/h·ft² × 80 ft² = 1600 Btu/h.
            Assert.Equal(1600.0, room.FloorRadiantPanel.Heating_RequiredPanelOutput.ConvertTo(UnitPower.Btu_per_Hour), 3)
            room.FloorRadiantPanel.ActiveHeatTransferArea = 60 * UnitArea.Feet2
            ' A room's heat loss is its conduction plus the sensible part of its infiltration; typed-in cooling spreads over its floor.
            room.ConductiveHeatloss = 3000 * UnitPower.Btu_per_Hour
            room.InfiltrationHeatloss.SensibleHeatloss = 500 * UnitPower.Btu_per_Hour
            ' 3000 conduction + 500 sensible infiltration = 3500 Btu/h.
            Assert.Equal(3500.0, room.HeatLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
            room.ManualUnitCoolingLoss = 10 * UnitPowerFlux.Btu_per_Hour_per_ft2
            ' 10 Btu/h·ft² × 80 ft² = 800 Btu/h.
            Assert.Equal(800.0, room.ManualCoolingLossTotal.ConvertTo(UnitPower.Btu_per_Hour), 3)
            ' The 60 ft² set earlier now governs: 20 × 60 = 1200 Btu/h instead of 1600.
            Assert.Equal(1200.0, room.FloorRadiantPanel.Heating_RequiredPanelOutput.ConvertTo(UnitPower.Btu_per_Hour), 3)
            ' A wall along the room's bottom edge has the room on its left only: it is exposed.
            Dim outside = fp.AddWall(New PointG(0, 0), New PointG(120, 0))
            Assert.Same(room, outside.LeftRoom)
            Assert.Null(outside.RightRoom)
            Assert.True(outside.IsExposed)
            ' A wall between the kitchen and an unheated garage is a cold partition, not exposed.
            Dim garage As New Room("Garage", Rect(120, 0, 120, 96)) With {.IsHeated = False}
            fp.Entities.Add(garage)
            ' Drawn upward along x = 120, the wall has the kitchen on its left and the garage on
            ' its right.
            Dim partition = fp.AddWall(New PointG(120, 0), New PointG(120, 96))
            Assert.Same(room, partition.LeftRoom)
            Assert.Same(garage, partition.RightRoom)
            Assert.False(partition.IsExposed)
            ' The partition has no exposed length, while the outside wall keeps its full 120 in.
            Assert.Equal(0.0, partition.ExposedLength.ConvertTo(UnitLength.Feet), 6)
            Assert.True(partition.IsColdPartition)
            Assert.Same(garage, partition.ColdSideRoom)
            Assert.Equal(120.0, outside.ExposedLength.ConvertTo(UnitLength.Inches), 6)
            ' Both new walls border the kitchen.
            Assert.Equal(2, room.Walls.Count)
            ' FindAreaAtPoint returns the room holding the point, the unheated garage included,
            ' and Nothing outside every outline.
            Assert.Same(room, fp.RadiantAreas.FindAreaAtPoint(New PointG(50, 50)))
            Assert.Same(garage, fp.RadiantAreas.FindAreaAtPoint(New PointG(150, 50)))
            Assert.Null(fp.RadiantAreas.FindAreaAtPoint(New PointG(500, 50)))
            ' Reshaping the outline changes the area.
            room.Polygon = Rect(0, 0, 60, 96)
            ' 60 × 96 in = 5760 in² = 40 ft².
            Assert.Equal(40.0, room.InteriorArea.ConvertTo(UnitArea.Feet2), 6)
            ' Turning it a quarter turn about the origin keeps its area and swings it to x < 0.
            Using quarter As New Drawing2D.Matrix
                quarter.Rotate(90)
                ' Rotating by 90° maps (x, y) to (−y, x), so the 60 by 96 outline spans x from −96
                ' to 0 and y from 0 to 60. The Using block disposes the matrix.
                room.Transform(quarter)
            End Using
            ' Four digits of precision allow for rounding in the single-precision matrix.
            Assert.Equal(40.0, room.InteriorArea.ConvertTo(UnitArea.Feet2), 4)
            Assert.Equal(-96.0, room.Polygon.BoundingRectangle.LeftX, 4)
            Assert.Equal(60.0, room.Polygon.BoundingRectangle.TopY, 4)
        End Sub

        <Fact>
        Public Sub BuildingTotalsComeFromItsLevelsAndRooms()
            Dim doc As New CADDocument
            Dim basement = doc.Floorplans.CreateFloorplan("Basement", Belderio.HeatLoss.FloorplanStructureType.Basement)
            basement.Entities.Add(New Room("Rec", Rect(0, 0, 240, 120)))
            Dim main = doc.Floorplans.CreateFloorplan("Main", Belderio.HeatLoss.FloorplanStructureType.AboveGrade)
            Dim upper = doc.Floorplans.CreateFloorplan("Upper", Belderio.HeatLoss.FloorplanStructureType.AboveGrade)
            main.Entities.Add(New Room("Living", Rect(0, 0, 120, 120)))
            Dim closet As New Room("Closet", Rect(0, 0, 36, 24))
            closet.IsHeated = False
            upper.Entities.Add(closet)
            ' Rooms are 8 ft high: 200 + 100 + 6 ft2 of floor.
            Assert.Equal(2448.0, doc.CalculateTotalVolume().ConvertTo(UnitVolume.Feet3), 6)
            ' The unheated closet still counts toward volume; above grade only main and upper
            ' count: (100 + 6) × 8 = 848 ft³.
            Assert.Equal(848.0, doc.CalculateVolumeAboveGrade().ConvertTo(UnitVolume.Feet3), 6)
            ' Conditioned space is 300 ft²; the unheated closet's 6 ft² is left out.
            Assert.Equal(300.0, doc.CalculateConditionedSpace().ConvertTo(UnitArea.Feet2), 6)
            ' Two levels above grade: 2 x 96 in walls and the upper level's 12 in floor.
            Assert.Equal(204.0, doc.StackHeightAboveGrade.ConvertTo(UnitLength.Inches), 6)
            ' The upper level sits 96 in of wall plus 12 in of floor above main, 108 in.
            Assert.Equal(108.0, upper.ElevationWorld - main.ElevationWorld, 6)

            ' A snow melt area's load is its unit load over its outline plus its back loss; the user's unit load wins when chosen.
            Dim drive As New SnowMeltArea(Rect(0, 200, 120, 120)) With {.CalculatedUnitLoad = 100 * UnitPowerFlux.Btu_per_Hour_per_ft2, .Backloss = 500 * UnitPower.Btu_per_Hour}
            main.Entities.Add(drive)
            ' 120 × 120 in is 100 ft²: 100 Btu/h·ft² × 100 + 500 back loss = 10500 Btu/h.
            Assert.Equal(10500.0, drive.TotalLoad.ConvertTo(UnitPower.Btu_per_Hour), 2)
            drive.UserUnitLoad = 150 * UnitPowerFlux.Btu_per_Hour_per_ft2
            ' The user's value is stored but unused while IsUserUnitLoad is False.
            Assert.Equal(10500.0, drive.TotalLoad.ConvertTo(UnitPower.Btu_per_Hour), 2)
            drive.IsUserUnitLoad = True
            ' 150 × 100 + 500 = 15500 Btu/h.
            Assert.Equal(15500.0, drive.TotalLoad.ConvertTo(UnitPower.Btu_per_Hour), 2)

            ' Rooms are heated to the project's temperature for their level unless given their own.
            Dim rec = basement.Rooms(0), living = main.Rooms(0)
            ' Basement rooms follow RoomTempBasement; the main floor room, with no value of its
            ' own, reads 70 °F.
            doc.DesignSettings.RoomTempBasement = New Measure(Of UnitTemperature)(64, UnitTemperature.Fahernheit)
            Assert.Equal(64.0, rec.HeatingDesignTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            Assert.Equal(70.0, living.HeatingDesignTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' The room's own value overrides its level's: 22 °C × 1.8 + 32 = 71.6 °F.
            living.HeatingDesignTemperature = New Measure(Of UnitTemperature)(22, UnitTemperature.Celcius)
            Assert.Equal(71.6, living.HeatingDesignTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)

            ' Resetting the supplies puts every manifold on one supply and unlocks the mapping.
            Dim supplies = doc.RadiantHeatingSystem.WaterTempSupplies
            supplies.Add(New WaterTemperatureSupply("Hot"))
            supplies.Add(New WaterTemperatureSupply("Warm"))
            ' The manifold starts on the second supply, Warm.
            Dim m1 As New Manifold("M1", New PointG(0, 0)) With {.WaterTemperatureSupply = supplies(1)}
            main.Entities.Add(m1)
            supplies.IsLocked = True
            ' Here Reset leaves only Hot and moves m1 from Warm onto it, so Hot lists m1 as its
            ' only manifold.
            supplies.Reset()
            Assert.False(supplies.IsLocked)
            Assert.Equal({"Hot"}, supplies.Select(Function(w) w.Name))
            Assert.Same(supplies(0), m1.WaterTemperatureSupply)
            Assert.Same(m1, supplies(0).Manifolds.Single())
        End Sub

        <Fact>
        Public Sub CircuitLengthIsItsPathPlusLeadersAndItsRoomsAndManifoldFollow()
            Dim doc = SampleProject()
            Dim c = doc.CircuitsAll(0)
            ' Path 100 + 10 + 100 = 210 in, leaders 2 x 30 in.
            Assert.Equal(270.0, c.Length.ConvertTo(UnitLength.Inches), 6)
            ' LengthInPanel leaves out the 60 in of leaders.
            Assert.Equal(210.0, c.LengthInPanel.ConvertTo(UnitLength.Inches), 6)
            Assert.Equal("Kitchen", c.RoomsServed.Single().Name)
            ' FullNumber joins the manifold's name and the circuit number.
            Assert.Equal("M1-1", c.FullNumber)
            Assert.Equal(1, c.Manifold.NumberOfCircuits)
            ' Dragging the middle segment sideways with legs kept at its ends lengthens the path by the two legs.
            Dim middle As New CircuitVector(c.Polyline.Vectors(1), c)
            ' The wrapped vector is the 10 in middle segment; only the first segment is at a loop
            ' end.
            Assert.False(middle.IsLoopEnd)
            Assert.True(middle.PreviousVector.IsLoopEnd)
            ' Copies of the middle segment's own end points are inserted around it, so the move
            ' below adds short legs instead of slanting its neighbours.
            middle.InsertPointBefore(middle.Vector.Point1.Clone())
            middle.InsertPointAfter(middle.Vector.Point2.Clone())
            ' Moving 15 in right adds two 15 in legs: 210 + 30 = 240 in over 4 + 2 = 6 points, and
            ' the middle now starts at x = 125.
            middle.Translate(15, 0)
            Assert.Equal(6, c.Polyline.Points.Count)
            Assert.Equal(240.0, c.LengthInPanel.ConvertTo(UnitLength.Inches), 6)
            Assert.Equal(125.0, middle.Vector.X1, 6)
            ' Disconnecting leaves the manifold with no circuits and the circuit in the
            ' unconnected list.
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

            ' The TransactionComplete handler records each committed transaction's name, so one
            ' commit gives one entry.
            doc.BeginTransaction("Edit")
            ' OpenForWrite comes before the room's changes inside the transaction; undo later
            ' restores both its name and its position.
            room.OpenForWrite()
            room.Name = "Den"
            room.Translate(500, 0)
            fp.Circuits(0).Delete()
            fp.Entities.Add(New Room("Bath", Rect(200, 0, 60, 60)))
            doc.CommitTransaction()
            Assert.Equal({"Edit"}, completed)
            Assert.True(doc.IsDirty)
            Assert.Empty(fp.Circuits)

            ' One Undo reverses the whole transaction: the rename, the move, the delete and the
            ' add.
            Assert.True(doc.Undo())
            Assert.Equal("Kitchen", room.Name)
            Assert.Equal(0.0, room.Polygon.BoundingRectangle.LeftX, 6)
            Assert.Single(fp.Rooms)
            Assert.Single(fp.Circuits)
            ' The restored circuit is again owned by the floorplan.
            Assert.Same(fp, fp.Circuits(0).ParentDrawing)

            Assert.True(doc.Redo())
            Assert.Equal("Den", room.Name)
            Assert.Equal(500.0, room.Polygon.BoundingRectangle.LeftX, 6)
            Assert.Equal(2, fp.Rooms.Count)
            Assert.Empty(fp.Circuits)
            ' After redoing the only transaction there is nothing left to redo.
            Assert.False(doc.Redo())

            ' A cancelled transaction leaves nothing changed and nothing to undo.
            doc.BeginTransaction("Cancelled")
            room.OpenForWrite()
            room.Name = "Gone"
            fp.Entities.Clear()
            ' Cancelling reverts the rename and the Clear.
            doc.CancelTransaction()
            Assert.Equal("Den", room.Name)
            Assert.Equal(2, fp.Rooms.Count)
            ' Only the Edit transaction is on the undo stack, so a second Undo returns False.
            Assert.True(doc.Undo())
            Assert.False(doc.Undo())
        End Sub

        <Fact>
        Public Sub SavedThenOpenedProjectHasTheSameRoomsAndCircuits()
            Dim doc = SampleProject()
            doc.Header.Name = "House"
            doc.CreatedUsing = "Tests 1.0"
            ' GenericStorage keeps a string under a section and a key.
            doc.GenericStorage("ReportSettings.Drawing", "ScaleName") = "1/4 in = 1 ft"
            doc.Floorplans.CreateFloorplan("Upper").Entities.Add(New Room("Bed", Rect(0, 0, 144, 120)))
            doc.RadiantDesignDefaults.DrawCircuitSpacing = 9 * UnitLength.Inches
            doc.ConstructionDefaults.Wall = New Belderio.HeatLoss.BuildingConstruction("2x6", 21 * UnitRValue.R)
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".prj")
            Try
                doc.Save(file)
                Assert.False(doc.IsDirty)
                ' ReadFileHeader returns the header's entries, looked up by the keys used below.
                Dim header = CADDocument.ReadFileHeader(file)
                Assert.Equal("Tests 1.0", header("CREATED USING"))
                Assert.Equal("House", header("Project Name"))

                Dim opened = CADDocument.Open(file)
                Assert.Equal(file, opened.Filename)
                Assert.Equal("House", opened.Header.Name)
                ' Section and key lookups ignore case, and the three-argument form returns its
                ' default when the key is absent.
                Assert.Equal("1/4 in = 1 ft", opened.GenericStorage("reportsettings.drawing", "SCALENAME", ""))
                Assert.Equal("none", opened.GenericStorage("ReportSettings.Drawing", "Missing", "none"))
                Assert.Equal({"Main", "Upper"}, opened.Floorplans.Select(Function(f) f.Name))
                Assert.Equal({"Kitchen", "Bed"}, opened.AllRooms.Select(Function(r) r.Name))
                ' Room IDs survive the round trip in the same order.
                Assert.Equal(doc.AllRooms.Select(Function(r) r.ID), opened.AllRooms.Select(Function(r) r.ID))
                Assert.Equal(80.0, opened.AllRooms(0).InteriorArea.ConvertTo(UnitArea.Feet2), 6)
                Dim c = opened.CircuitsAll.Single()
                Assert.Equal(270.0, c.Length.ConvertTo(UnitLength.Inches), 6)
                ' The circuit points at the reopened manifold and document, and the first
                ' floorplan links to the second as its FloorplanAbove.
                Assert.Same(opened.ManifoldsAll(0), c.Manifold)
                Assert.Same(opened, c.Document)
                Assert.Same(opened.Floorplans(1), opened.Floorplans(0).FloorplanAbove)
                Assert.Equal(9.0, opened.RadiantDesignDefaults.DrawCircuitSpacing.ConvertTo(UnitLength.Inches), 6)
                Assert.Equal("2x6", opened.ConstructionDefaults.Wall.Name)
                Assert.Equal(21.0, opened.ConstructionDefaults.Wall.Rv.ConvertTo(UnitRValue.R), 6)

                ' Loading into an existing document makes everything read belong to it.
                Dim loaded As New CADDocument
                Dim changes = 0
                ' The handler counts commits: only the rename's commit is counted, so the load
                ' itself raised none.
                AddHandler loaded.TransactionComplete, Sub(sender, e) changes += 1
                loaded.Load(file)
                Assert.Equal({"Kitchen", "Bed"}, loaded.AllRooms.Select(Function(r) r.Name))
                Assert.Same(loaded, loaded.CircuitsAll(0).Document)
                Assert.Same(loaded, loaded.RadiantDesignDefaults.Document)
                Assert.Same(loaded.ManifoldsAll(0), loaded.CircuitsAll(0).Manifold)
                loaded.BeginTransaction("Rename")
                loaded.AllRooms(0).OpenForWrite()
                loaded.AllRooms(0).Name = "Den"
                loaded.CommitTransaction()
                Assert.Equal(1, changes)

                ' The opened project records undo like a new one.
                opened.BeginTransaction("Delete")
                c.Delete()
                opened.CommitTransaction()
                ' Undo after the delete restores the circuit in the reopened document.
                Assert.True(opened.Undo())
                Assert.Single(opened.CircuitsAll)
            Finally
                ' The Exists check covers a failure before the file was written.
                If IO.File.Exists(file) Then IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub DefaultsStateRoundTripsIntoAnotherObjectAndClonesAreIndependent()
            Dim doc As New CADDocument
            Dim raised = 0
            ' The change event fires only on a real change: setting 6 in twice raises it once.
            AddHandler doc.RadiantDesignDefaults.CircuitDrawSpacingChanged, Sub(s, e) raised += 1
            doc.RadiantDesignDefaults.DrawCircuitSpacing = 6 * UnitLength.Inches
            doc.RadiantDesignDefaults.DrawCircuitSpacing = 6 * UnitLength.Inches
            Assert.Equal(1, raised)
            doc.RadiantDesignDefaults.IsCoolingEnabled = True
            doc.RadiantDesignDefaults.SupplyReturnDefaults.SRTubeFamilyID = "PEX"
            doc.DesignSettings.RoomTempAboveGrade = New Measure(Of UnitTemperature)(21, UnitTemperature.Celcius)

            Dim copy As New RadiantDesignDefaults
            ' Save gives the defaults' stored form and Load reads it into a separate object, whose
            ' SaveState then equals the original's.
            copy.Load(doc.RadiantDesignDefaults.Save())
            Assert.True(copy.IsCoolingEnabled)
            Assert.Equal("PEX", copy.SupplyReturnDefaults.SRTubeFamilyID)
            Assert.Equal(6.0, copy.DrawCircuitSpacing.ConvertTo(UnitLength.Inches), 6)
            Assert.True(copy.SaveState().IsEqualTo(doc.RadiantDesignDefaults.SaveState()))

            ' Changing the clone's nested tube family leaves the original's PEX as it was.
            Dim clone = doc.RadiantDesignDefaults.Clone()
            clone.SupplyReturnDefaults.SRTubeFamilyID = "Copper"
            Assert.Equal("PEX", doc.RadiantDesignDefaults.SupplyReturnDefaults.SRTubeFamilyID)
            ' 21 °C × 1.8 + 32 = 69.8 °F.
            Assert.Equal(69.8, doc.DesignSettings.RoomTempAboveGrade.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' HasCooling reads true after IsCoolingEnabled was set above.
            Assert.True(doc.HasCooling)

            ' A window without its own construction has the document's default one.
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim wall = fp.AddWall(New PointG(0, 0), New PointG(120, 0))
            Dim win As New Window(wall, 36 * UnitLength.Inches, 48 * UnitLength.Inches)
            fp.Entities.Add(win)
            Assert.Same(doc.ConstructionDefaults.Window, win.Construction)
            Dim triple As New Belderio.HeatLoss.BuildingConstruction("Triple", 4 * UnitRValue.R)
            win.Construction = triple
            Assert.Same(triple, win.Construction)
            ' 36 × 48 in = 1728 in² = 12 ft².
            Assert.Equal(12.0, win.Area.ConvertTo(UnitArea.Feet2), 6)
            ' A quick design room's constructions follow the project's until given its own.
            Dim qda As New QuickDesignArea With {.Area = 200 * UnitArea.Feet2}
            qda.SetFloorplan(fp)
            Assert.Same(doc.ConstructionDefaults.Window, qda.Constructions.Window)
            qda.Constructions.Window = triple
            Assert.Same(triple, qda.Constructions.Window)
            ' Setting Nothing puts the quick design area back on the project's window
            ' construction.
            qda.Constructions.Window = Nothing
            Assert.Same(doc.ConstructionDefaults.Window, qda.Constructions.Window)
            ' The wall holds the one window added to the floorplan.
            Assert.Single(wall.Windows)

            ' A view hides every layer, then shows its groups: a group takes in the layers named after it.
            doc.Layers.SetDefaultRenderOrder()
            doc.Layers.EnableLayerGroup(LayerIDs.RADIANT)
            ' The labels layer turns visible with the RADIANT group, while the building layer
            ' stays hidden.
            Assert.True(doc.Layers.SafeGetLayer(LayerIDs.RADIANT_CIRCUITS_LABELS).Visible)
            Assert.False(doc.Layers.SafeGetLayer(LayerIDs.BUILDING).Visible)
            ' The deep clone's layers are separate, so hiding one in the copy leaves the
            ' document's layer visible.
            Dim copy2 = doc.Layers.DeepClone()
            copy2.SafeGetLayer(LayerIDs.RADIANT).Visible = False
            Assert.True(doc.Layers.SafeGetLayer(LayerIDs.RADIANT).Visible)

            ' Undo brings a pushed settings object back.
            doc.BeginTransaction("Settings")
            ' Pushing the settings object before the change records its state, so Undo brings
            ' DrawingOnly back to False.
            doc.UndoManager.PushObjectToUndoStack(doc.DesignSettings)
            doc.DesignSettings.DrawingOnly = True
            doc.CommitTransaction()
            doc.Undo()
            Assert.False(doc.DesignSettings.DrawingOnly)
        End Sub

    End Class

End Namespace
