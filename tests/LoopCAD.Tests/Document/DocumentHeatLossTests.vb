' Builds documents in memory, without the desktop, to check how heat loss summaries split a room's
' load among heating systems and how a circuit's segments count toward heating length by room. The
' first test sets loads on a radiant room, on its wall and window, and on a forced-air room, then
' reads the room and project summaries. The second builds a segment collection by hand, with
' covered, below-floor and roomless pieces. It then queries heating lengths, the rooms served and
' the area with the most heating length.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Document

    ''' <summary>Heat loss summaries of rooms and projects; circuit pieces by radiant area.</summary>
    Public Class DocumentHeatLossTests

        ''' <summary>
        ''' Wraps a plain number as a power in Btu/h so the loads below read as bare figures.
        ''' </summary>
        Private Shared Function Btuh(v As Double) As Measure(Of UnitPower)
            Return v * UnitPower.Btu_per_Hour
        End Function

        <Fact>
        Public Sub HeatlossSummaryGivesEachSystemItsLoad()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            ' A radiant room: 1000 through walls, 400 through windows, 100 not held by a surface
            ' (added by the user), 500 infiltration, 300 met by supplemental heat.
            Dim kitchen As New Room("Kitchen", New RectangleG(0, 0, 120, 96).Polygon)
            kitchen.HeatingType = HeatingType.Radiant
            ' The 1500 conduction holds the wall's 1000, the window's 400 and the 100 that no
            ' surface carries.
            kitchen.ConductiveHeatloss = Btuh(1500)
            kitchen.InfiltrationHeatloss.SensibleHeatloss = Btuh(500)
            kitchen.SupplementalHeat = Btuh(300)
            fp.Entities.Add(kitchen)
            Dim wall = fp.AddWall(New PointG(0, 0), New PointG(120, 0))
            wall.AboveGradeHeatloss = Btuh(1000)
            fp.Entities.Add(New Window(wall, 36 * UnitLength.Inches, 48 * UnitLength.Inches) With {.Heatloss = Btuh(400)})
            ' A forced air room whose 20 Btu/h ft2 over 80 ft2 is typed in (no surface losses).
            Dim den As New Room("Den", New RectangleG(200, 0, 120, 96).Polygon)
            den.HeatingType = HeatingType.ForcedAir
            ' 120 by 96 inches is 80 ft², so the den's conduction is 20 × 80 = 1600 Btu/h.
            den.ConductiveHeatloss = 20 * UnitPowerFlux.Btu_per_Hour_per_ft2 * den.InteriorArea
            fp.Entities.Add(den)

            Dim k = kitchen.GetHeatlossSummary()
            ' Total 2000 = conduction 1500 + sensible infiltration 500; the 100 not on the wall or
            ' window is reported as AdditionalLoss.
            Assert.Equal(2000.0, k.TotalHeatloss.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(100.0, k.AdditionalLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
            ' Radiant load 1700 = total 2000 less the 300 met by supplemental heat, which is
            ' reported as OtherLoad.
            Assert.Equal(1700.0, k.RadiantHeatingLoad.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(300.0, k.OtherLoad.ConvertTo(UnitPower.Btu_per_Hour), 3)

            Dim d = den.GetHeatlossSummary()
            ' With no infiltration and no surfaces, the den's total and its forced-air share are
            ' both the 1600 typed in.
            Assert.Equal(1600.0, d.TotalHeatloss.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(1600.0, d.ForcedAirLoad.ConvertTo(UnitPower.Btu_per_Hour), 3)

            ' An unheated room loses heat but no system meets it.
            den.IsHeated = False
            ' IsHeated is set back afterwards so the project sums below include the den.
            Assert.Equal(0.0, den.GetHeatlossSummary().TotalLoad.ConvertTo(UnitPower.Btu_per_Hour), 3)
            den.IsHeated = True

            Dim project = doc.GetHeatlossSummary()
            ' Project total 3600 = kitchen 2000 + den 1600; with both rooms heated the load equals
            ' it, and the two heating types give two list entries.
            Assert.Equal(3600.0, project.TotalHeatloss.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(3600.0, project.TotalLoad.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(2, project.HeatingTypeList.Count)
        End Sub

        <Fact>
        Public Sub CircuitPiecesHeatOnlyInAnAreaUncoveredAndAboveTheFloor()
            Dim kitchen As New Room("Kitchen", New RectangleG(0, 0, 120, 96).Polygon)
            Dim den As New Room("Den", New RectangleG(120, 0, 120, 96).Polygon)
            ' The pieces run along y = 10 from x = 10 to 380; each names its circuit and a room,
            ' or Nothing for the last piece.
            Dim c As New Circuit({New PointG(10, 10), New PointG(230, 10)})
            Dim segs As New CircuitSegmentCollection
            segs.Add(New CircuitSegment(c, New Polyline({New PointG(10, 10), New PointG(110, 10)}), kitchen))
            ' Covered and below-floor pieces are flagged through With; neither should add heating
            ' length.
            segs.Add(New CircuitSegment(c, New Polyline({New PointG(110, 10), New PointG(120, 10)}), kitchen) With {.IsCovered = True})
            segs.Add(New CircuitSegment(c, New Polyline({New PointG(120, 10), New PointG(170, 10)}), den))
            segs.Add(New CircuitSegment(c, New Polyline({New PointG(170, 10), New PointG(370, 10)}), den) With {.IsBelow = True})
            segs.Add(New CircuitSegment(c, New Polyline({New PointG(370, 10), New PointG(380, 10)}), Nothing))

            ' Heating length 150 = kitchen's uncovered 100 + den's 50; the covered 10, the 200
            ' below and the roomless 10 are left out.
            Assert.Equal(150.0, segs.TotalHeatingLength, 6)
            Assert.Equal(2, segs.HeatingSegments().Count)
            ' Only the kitchen's uncovered piece counts there, giving 100.
            Assert.Equal(100.0, segs.GetHeatingLengthInRoom(kitchen), 6)
            ' Kitchen has 100 of heating length against the den's 50, so it leads.
            Assert.Same(kitchen, segs.AreaWithMostHeatingLength())
            ' Rooms come in the order their pieces were added, and the roomless piece adds none.
            Assert.Equal({kitchen, den}, segs.GetUniqueRooms().ToArray())
            Assert.True(segs.IsEqualTo(segs.Clone()))
            segs(0).IsCovered = True
            ' Covering the kitchen's first piece drops its heating length to zero, so the den's 50
            ' now leads.
            Assert.Same(den, segs.AreaWithMostHeatingLength())
        End Sub

    End Class

End Namespace
