' Exercises the building side of heat loss for quick design areas and drawn rooms. For a quick
' area it checks how wall, ceiling, infiltration and added losses sum, how a typed-in unit loss
' replaces the conductive parts, and how ceiling and basement wall areas follow the area's size
' until a value is typed in. For rooms it checks construction defaults, exposed ceiling area in
' real units, zone lookup by number and exact polygon comparison. Each test builds its own
' document and floorplan, and attaches the area or room to the floorplan before reading values
' that depend on it.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Document

    ''' <summary>A room's and a quick design area's building side for the heat loss methods.</summary>
    Public Class RoomHeatlossTests

        ''' <summary>
        ''' Keeps the expected loads short; every power in these tests is in Btu/h.
        ''' </summary>
        Private Shared Function Btuh(v As Double) As Measure(Of UnitPower)
            Return v * UnitPower.Btu_per_Hour
        End Function

        <Fact>
        Public Sub QuickAreaLossIsItsPartsOrTheLoadTypedIn()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim area As New QuickDesignArea With {.Area = 200 * UnitArea.Feet2}
            area.SetFloorplan(fp)
            area.HeatingType = HeatingType.Radiant
            area.AboveGradeWallLoss = Btuh(1000)
            area.BasementAboveGradeWallLoss = Btuh(200)
            area.CeilingLoss = Btuh(300)
            area.InfiltrationHeatloss.SensibleHeatloss = Btuh(400)
            area.AdditionalLoss = Btuh(100)
            area.SupplementalHeat = Btuh(500)

            ' Walls are 1000 + 200 = 1200; the total adds ceiling 300, infiltration 400 and added
            ' 100 for 2000, which is 10 per ft² over 200 ft². The radiant load is 2000 less the
            ' 500 of supplemental heat, or 1500.
            Dim hs = area.GetHeatlossSummary()
            Assert.Equal(1200.0, hs.WallLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(2000.0, area.HeatLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(10.0, area.HeatingUnitLoad.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2), 3)
            Assert.Equal(1500.0, hs.RadiantHeatingLoad.ConvertTo(UnitPower.Btu_per_Hour), 3)

            ' Typed in: 15 Btu/h ft2 over 200 ft2 stands for the parts; infiltration and the added load stay.
            area.IsManualHeatloss = True
            ' 15 × 200 = 3000 stands for the conductive parts, and the 400 of infiltration and 100
            ' of added load still count: 3500. The conductive total then reads zero.
            area.ManualUnitHeatLoss = 15 * UnitPowerFlux.Btu_per_Hour_per_ft2
            Assert.Equal(3500.0, area.TotalHeatingLoad.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(0.0, area.GetHeatlossSummary().TotalConductiveHeatloss.ConvertTo(UnitPower.Btu_per_Hour), 3)

            ' Back in computed mode 500 remains, the 400 of infiltration plus the 100 of added
            ' load, so clearing drops the wall and ceiling parts but not those two.
            area.ClearHeatloss()
            area.IsManualHeatloss = False
            Assert.Equal(500.0, area.HeatLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
        End Sub

        <Fact>
        Public Sub QuickAreaCeilingAndBasementWallsFollowItsSizeUntilTypedIn()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Lower", FloorplanStructureType.Basement)
            Dim area As New QuickDesignArea With {.Area = 300 * UnitArea.Feet2, .SkylightArea = 20 * UnitArea.Feet2,
                .Height = 8 * UnitLength.Feet, .ExposedWallLength = 40 * UnitLength.Feet}
            area.SetFloorplan(fp)

            ' Until typed in, the net ceiling is the floor area less the skylights, 300 − 20 =
            ' 280, and no base value is stored; setting it stores the typed value.
            Assert.Equal(280.0, area.NetCeilingArea.ConvertTo(UnitArea.Feet2), 6)
            Assert.Null(area.BaseCeilingAreaValue)
            area.NetCeilingArea = 250 * UnitArea.Feet2
            Assert.Equal(250.0, area.BaseCeilingAreaValue.ConvertTo(UnitArea.Feet2), 6)

            ' A basement wall goes its full height below grade until a depth is typed in.
            Assert.Equal(8.0, area.AverageDepthBelowGrade.ConvertTo(UnitLength.Feet), 6)
            ' Above-grade basement wall area is exposed length times height less depth: 40 × (8 −
            ' 8) = 0 by default, and 40 × (8 − 5) = 120 once the depth is 5 ft.
            Assert.Equal(0.0, area.BasementAreaAboveGrade.ConvertTo(UnitArea.Feet2), 6)
            area.AverageDepthBelowGrade = 5 * UnitLength.Feet
            Assert.Equal(120.0, area.BasementAreaAboveGrade.ConvertTo(UnitArea.Feet2), 6)

            ' On an above-grade floorplan the same area reports no basement wall above grade, so
            ' the result follows the floorplan's structure type.
            fp.StructureType = FloorplanStructureType.AboveGrade
            Assert.Equal(0.0, area.BasementAreaAboveGrade.ConvertTo(UnitArea.Feet2), 6)
        End Sub

        <Fact>
        Public Sub QuickBasementAreaIsHeatedOnlyWhereItIsTubed()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Lower", FloorplanStructureType.Basement)
            Dim area As New QuickDesignArea With {.Area = 400 * UnitArea.Feet2, .Height = 8 * UnitLength.Feet, .ExposedWallLength = 40 * UnitLength.Feet}
            area.SetFloorplan(fp)
            ' The heated portion is tubed area over floor area: 300 / 400 = 0.75.
            area.FloorHeatingPanel.TubingArea = 300 * UnitArea.Feet2

            ' 300 of 400 ft2 tubed: three quarters of the floor is heated.
            Assert.Equal(0.75, Belderio.LoopCAD.QuickDesignHeatlossCSA2012.ConvertRoomCSA(area).BasementFloor.HeatedPortion, 6)
        End Sub

        <Fact>
        Public Sub RoomTakesTheDocumentDefaultsAndItsExposedAreasInRealUnits()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim room As New Room("Den", New RectangleG(0, 0, 120, 120).Polygon)
            fp.Entities.Add(room)

            ' Without its own constructions the room returns the document's default instances
            ' themselves.
            Assert.Same(doc.ConstructionDefaults.UnheatedFloor, room.FloorConstruction)
            Assert.Same(doc.ConstructionDefaults.Roof, room.CeilingConstruction)
            Dim own As New BuildingConstruction("Attic R-60", 60 * UnitRValue.R)
            room.CeilingConstruction = own
            Assert.Same(own, room.CeilingConstruction)

            ' Not worked out yet: nothing exposed.
            Assert.Equal(0.0, room.GrossExposedCeilingArea.ConvertTo(UnitArea.Feet2), 6)
            ' Exposed ceiling stays zero until these polygons are set; 120 × 60 in² = 7200 in², or
            ' 50 ft².
            room.ExposedCeilingAreas = New GeneralPolygonCollection From {New GeneralPolygon(New RectangleG(0, 0, 120, 60).Polygon)}
            Assert.Equal(50.0, room.GrossExposedCeilingArea.ConvertTo(UnitArea.Feet2), 6)
        End Sub

        <Fact>
        Public Sub RoomZoneNumberFindsOrMakesTheZone()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim a As New Room("A", New RectangleG(0, 0, 120, 120).Polygon)
            Dim b As New Room("B", New RectangleG(120, 0, 120, 120).Polygon)
            fp.Entities.Add(a)
            fp.Entities.Add(b)
            Dim zoneCount = doc.Zones.Count

            ' Setting the same number on two rooms makes exactly one new zone, shared by both, and
            ' the zone's room names come back joined by ", ".
            a.ZoneNumber = 7
            b.ZoneNumber = 7
            Assert.Equal(zoneCount + 1, doc.Zones.Count)
            Assert.Same(a.Zone, b.Zone)
            Assert.Equal("A, B", doc.Zones.Rooms.Names)

            ' A zone of unheated rooms only does not heat.
            a.IsHeated = False
            b.IsHeated = False
            ' Once all of its rooms are unheated, the zone is left out of the heated zones; number
            ' 0 detaches the room from any zone.
            Assert.DoesNotContain(a.Zone, doc.Zones.HeatedZones)
            b.ZoneNumber = 0
            Assert.Null(b.Zone)
        End Sub

        <Fact>
        Public Sub PolygonListsCompareExactly()
            Dim a As New PolygonCollection From {New RectangleG(0, 0, 10, 10).Polygon}
            Dim b As New PolygonCollection From {New RectangleG(0, 0, 10, 10).Polygon}
            Assert.True(a.ExactIsEqual(b))
            ' No tolerance is applied: a 0.000001 shift in one point makes the lists unequal, and
            ' a list is also unequal to an empty one.
            b(0).Points(1).X += 0.000001
            Assert.False(a.ExactIsEqual(b))
            Assert.False(a.ExactIsEqual(New PolygonCollection))
        End Sub

    End Class

End Namespace
