' Checks three things about walls: how they split into exposed parts at grade and at the
' foundation top, how their cold side temperature and outward line are found, and the totals that
' wall lists compute. Each test builds its own CADDocument, floorplans, rooms and walls in inches,
' so the tests share no state. Rect and InchesSquared keep the geometry and the expected areas in
' plain inch numbers. Within a test the same wall is changed step by step, so later expected
' values depend on the settings made before them.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Surfaces

    ''' <summary>A wall's parts above and below grade, its cold side and outward line, and the wall lists' totals.</summary>
    Public Class WallSurfaceTests

        ''' <summary>
        ''' Builds a Room outline from a corner (x, y), a width w and a height h.
        ''' </summary>
        Private Shared Function Rect(x As Double, y As Double, w As Double, h As Double) As Polygon
            Return New RectangleG(x, y, w, h).Polygon
        End Function

        ''' <summary>
        ''' Areas are compared in square inches so expected values can be written as products of
        ''' inch lengths.
        ''' </summary>
        Private Shared Function InchesSquared(a As Measure(Of UnitArea)) As Double
            Return a.ConvertTo(UnitArea.Inches2)
        End Function

        <Fact>
        Public Sub ExposedSurfacesSplitAtGradeAndFoundationLessTheOpeningsInEach()
            Dim doc As New CADDocument
            ' A basement-type floorplan is what makes an unset wall count as fully below grade.
            Dim fp = doc.Floorplans.CreateFloorplan("Basement", FloorplanStructureType.Basement)
            fp.Entities.Add(New Room("Rec", Rect(0, 0, 120, 96)))
            ' The wall runs along the room's 120 in bottom edge.
            Dim wall = fp.AddWall(New PointG(0, 0), New PointG(120, 0))
            wall.Height = 96 * UnitLength.Inches
            ' Unset, a basement wall is below grade all the way up.
            Assert.Equal(96.0, wall.DepthBelowGrade.ConvertTo(UnitLength.Inches), 6)
            Assert.False(wall.HasAboveGradePortion)
            ' Setting 60 in below grade and 12 in of foundation above grade leaves 96 - 60 - 12 =
            ' 24 in above grade, as checked below.
            wall.DepthBelowGrade = 60 * UnitLength.Inches
            wall.BasementHeightAboveGrade = 12 * UnitLength.Inches
            ' A 24 x 36 window from 48 to 84 in crosses all three parts, 12 in of it in each.
            Dim win As New Window(wall, 24 * UnitLength.Inches, 36 * UnitLength.Inches) With {.HeightAboveFloor = 48 * UnitLength.Inches}
            fp.Entities.Add(win)
            ' The window is added before UpdateExposedSurfaces, so each part's area already has
            ' the window's share taken out.
            fp.UpdateExposedSurfaces()
            Assert.Equal(24.0, wall.AboveGradeWallHeight.ConvertTo(UnitLength.Inches), 6)
            ' The window has 24 x 12 = 288 sq in in each part, so this one is 7200 - 288 = 6912.
            Assert.Equal(120 * 60 - 288.0, InchesSquared(wall.AreaBelowGrade), 4)
            Assert.Equal(120 * 12 - 288.0, InchesSquared(wall.AreaBasementAboveGrade), 4)
            Assert.Equal(120 * 24 - 288.0, InchesSquared(wall.AboveGradeExposedSurfaces.NonBasementSurfaces.TotalArea), 4)
            ' The plain above-grade part uses the wall's above-grade construction, and the
            ' foundation part uses the basement wall construction.
            Assert.Same(wall.AboveGradeConstruction, wall.AboveGradeExposedSurfaces.NonBasementSurfaces(0).Construction)
            Assert.Same(wall.BasementWallConstruction, wall.AboveGradeExposedSurfaces.BasementSurfaces(0).Construction)
            ' A full height basement wall is foundation wall above grade up to its top.
            wall.FullHeightBasement = True
            ' Foundation above grade now runs from the 60 in depth to the 96 in top, which is 36
            ' in.
            Assert.Equal(36.0, wall.BasementHeightAboveGrade.ConvertTo(UnitLength.Inches), 6)
            Assert.False(wall.HasAboveGradePortion)
            Assert.Equal(0, wall.AboveGradeExposedSurfaces.NonBasementSurfaces.Count)
            ' A depth deeper than the wall is the wall's height.
            wall.DepthBelowGrade = 200 * UnitLength.Inches
            ' The requested 200 in is held to the wall's 96 in height.
            Assert.Equal(96.0, wall.DepthBelowGrade.ConvertTo(UnitLength.Inches), 6)
            ' Walls on other levels start at grade; the lists average depth and height by exposed length.
            Dim main = doc.Floorplans.CreateFloorplan("Main", FloorplanStructureType.AboveGrade)
            main.Entities.Add(New Room("Living", Rect(0, 0, 120, 96)))
            Dim a = main.AddWall(New PointG(0, 0), New PointG(120, 0))
            Dim b = main.AddWall(New PointG(0, 0), New PointG(0, 96))
            a.Height = 96 * UnitLength.Inches
            b.Height = 96 * UnitLength.Inches
            ' On an above-grade floorplan an unset depth is 0.
            Assert.Equal(0.0, a.DepthBelowGrade.ConvertTo(UnitLength.Inches), 6)
            b.DepthBelowGrade = 24 * UnitLength.Inches
            Dim walls As New List(Of Wall) From {a, b}
            ' The average is weighted by length: (0 x 120 + 24 x 96) / 216 is about 10.67 in.
            Assert.Equal(24.0 * 96 / 216, walls.AverageDepthBelowGrade.ConvertTo(UnitLength.Inches), 6)
            ' Heights above grade of 96 in and 72 in are weighted by lengths of 120 in and 96 in.
            Assert.Equal((120 * 96 + 96 * 72) / 216.0, walls.AverageExposedWallHeightAboveGrade.ConvertTo(UnitLength.Inches), 6)
            ' No window sits on this level, so the net area is the full above-grade area.
            Assert.Equal(120 * 96 + 96 * 72.0, InchesSquared(walls.TotalNetExposedAreaAboveGradeLine), 3)
            ' An empty list gives 0 rather than dividing by zero length.
            Assert.Equal(0.0, New List(Of Wall)().AverageDepthBelowGrade.ConvertTo(UnitLength.Inches), 6)
        End Sub

        <Fact>
        Public Sub ColdSideIsHalfwayToOutdoorsUnlessSetAndTheExposedLineHasTheOutsideOnItsRight()
            Dim doc As New CADDocument
            doc.DesignSettings.DesignLocation = New DesignLocation With {.OutdoorHeatingDesignTemp = New Measure(Of UnitTemperature)(-10, UnitTemperature.Fahernheit)}
            doc.DesignSettings.RoomTempAboveGrade = New Measure(Of UnitTemperature)(70, UnitTemperature.Fahernheit)
            Dim fp = doc.Floorplans.CreateFloorplan("Main", FloorplanStructureType.AboveGrade)
            fp.Entities.Add(New Room("Kitchen", Rect(0, 0, 120, 96)) With {.IsHeated = True})
            fp.Entities.Add(New Room("Garage", Rect(120, 0, 120, 96)) With {.IsHeated = False})
            Dim partition = fp.AddWall(New PointG(120, 0), New PointG(120, 96))
            partition.Height = 96 * UnitLength.Inches
            ' The partition borders an unheated garage, so its cold side is halfway between -10 °F
            ' outdoors and 70 °F indoors, which is 30 °F.
            Assert.Equal(30.0, partition.ColdSideTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' A partition has no exposed surfaces; it counts only in the cold partition totals.
            Assert.Equal(0, partition.AboveGradeExposedSurfaces.Count)
            Dim walls As New List(Of Wall) From {partition}
            Assert.Equal(96.0, walls.ColdPartitionLength.ConvertTo(UnitLength.Inches), 6)
            Assert.Equal(96.0 * 96, InchesSquared(walls.ColdPartitionArea), 3)
            ' The override replaces the halfway value.
            partition.OverrideExternalTemps = True
            partition.OutsideWinterTempOverride = New Measure(Of UnitTemperature)(40, UnitTemperature.Fahernheit)
            Assert.Equal(40.0, partition.ColdSideTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            ' Outside below the line's first point: the room is on its left, so the line is kept.
            Dim south = fp.AddWall(New PointG(0, 0), New PointG(120, 0))
            ' An exterior wall's cold side is the outdoor design temperature itself.
            Assert.Equal(-10.0, south.ColdSideTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)
            Assert.Equal(0.0, south.ExposedVector.X1, 6)
            Assert.Equal(120.0, south.ExposedVector.X2, 6)
            Dim north = fp.AddWall(New PointG(0, 96), New PointG(120, 96))
            ' The north wall is drawn with the room on its right, so its exposed line is reversed
            ' to put the outside on the right.
            Assert.Equal(120.0, north.ExposedVector.X1, 6)
            Assert.Equal(0.0, north.ExposedVector.X2, 6)
            ' A partition gets a zero-length exposed line.
            Assert.Equal(0.0, partition.ExposedVector.Length, 6)
        End Sub

        <Fact>
        Public Sub ConstructionListsKeepEverySurfaceAndGiveEachConstructionOnce()
            Dim wall As New BuildingConstruction("Wall", 13 * UnitRValue.R)
            Dim window As New BuildingConstruction("Window", 2 * UnitRValue.R)
            Dim list As New IBuildingConstructionCollection From {wall, window, wall, Nothing}
            Assert.Equal(4, list.Count)
            ' Duplicates and Nothing stay in Count, but the unique list drops the repeated wall
            ' and the Nothing, keeping first-seen order.
            Assert.Equal({CType(wall, IBuildingConstruction), window}, list.GetUniqueConstructions().ToArray())
        End Sub

        <Fact>
        Public Sub MaterialLayerTakesAResistanceAsTheThicknessThatGivesIt()
            Dim layer As BuildingLayerSimple = New BuildingLayerMaterial(New BuildingMaterial("Foam", 0.04 * UnitThermalConductivity.k_SI), 30 * UnitLength.mm)
            ' A thickness of 0.03 m divided by 0.04 W/m·K gives RSI 0.75.
            Assert.Equal(0.75, layer.Rv.ConvertTo(UnitRValue.RSI), 6)
            layer.SetRv(2 * UnitRValue.RSI)
            ' SetRv solves for thickness instead: 2 x 0.04 = 0.08 m, which is 80 mm.
            Assert.Equal(80.0, layer.Thickness.ConvertTo(UnitLength.mm), 6)
            Assert.Equal(2.0, layer.Rv.ConvertTo(UnitRValue.RSI), 6)
        End Sub

    End Class

End Namespace
