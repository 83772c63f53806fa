' Checks quick-design values through public properties only. A snow melt area on a document's
' floorplan takes the project's confidence until it is given its own, and it derives its load from
' a unit load and its area. Quick circuits average their spacing by tube length, list their
' spacings and renumber in order. A set of drawn panels counts as multi-zone only when its rooms
' differ in zone.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.Units

Namespace Quick

    ''' <summary>Snow melt areas' design values and loads; quick panels' water temperatures; quick circuits' spacings.</summary>
    Public Class QuickDesignValuesTests

        <Fact>
        Public Sub SnowMeltAreaFollowsProjectUntilSetAndLoadIsUnitLoadTimesArea()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Site")
            Dim area As New QuickSnowMeltArea With {.Area = 400 * UnitArea.Feet2}
            fp.Entities.Add(area)
            ' The assertion below expects the area, which has no confidence of its own yet, to
            ' report this project setting.
            doc.RadiantDesignDefaults.SnowMeltSettings.Confidence = SnowMeltConfidence.Percent90

            Assert.Equal(SnowMeltConfidence.Percent90, area.Confidence)
            ' Once the area has its own value, that value wins over the project's.
            area.Confidence = SnowMeltConfidence.Percent75
            Assert.Equal(SnowMeltConfidence.Percent75, area.Confidence)
            ' No length set anywhere: the side of a 400 ft2 square.
            Assert.Equal(20.0, area.CharacteristicLength.ConvertTo(UnitLength.Feet), 6)

            ' Worked: 400 ft2 is 400 × 0.09290304 = 37.16 m2, so 100 W/m2 gives about 3716 W.
            area.CalculatedLoad = 100 * UnitPowerFlux.Watts_Per_m2
            Assert.Equal(100.0 * 400 * 0.09290304, area.SnowMeltLoad.ConvertTo(UnitPower.Watts), 3)
            Assert.Equal(100.0, area.UnitLoad.ConvertTo(UnitPowerFlux.Watts_Per_m2), 6)
            area.UnitLoad = 150 * UnitPowerFlux.Watts_Per_m2
            Assert.Equal(150.0, area.UnitLoad.ConvertTo(UnitPowerFlux.Watts_Per_m2), 6)
        End Sub

        <Fact>
        Public Sub QuickCircuitSpacingsAndNumbers()
            ' 100 ft2 at 12 in and 100 ft2 at 6 in: 300 ft of tube over 200 ft2 is 8 in.
            Dim a As New QuickCircuit With {.Area1 = 100 * UnitArea.Feet2, .Spacing1 = 12 * UnitLength.Inches,
                                            .Area2 = 100 * UnitArea.Feet2, .Spacing2 = 6 * UnitLength.Inches}
            Dim b As New QuickCircuit With {.Area1 = 50 * UnitArea.Feet2, .Spacing1 = 12 * UnitLength.Inches}
            Dim circuits As New QuickCircuitsCollection From {a, b}

            ' Tube length is area over spacing, 100/1 + 100/0.5 = 300 ft, and 200 ft2 over 300 ft
            ' is 0.667 ft.
            Assert.Equal(8.0, a.AverageSpacing.ConvertTo(UnitLength.Inches), 6)
            Dim template As New MeasureInputTemplate(Of UnitLength)(UnitLength.Inches, "0")
            ' Each spacing appears once, smallest first: 12 in is used by both circuits but listed
            ' only once.
            Assert.Equal("6, 12", circuits.SpacingList(template))
            ' Numbering follows collection order from 1 with a space between, so a becomes Circuit
            ' 1 and b Circuit 2.
            circuits.RenumberCircuits("Circuit", " ", 1)
            Assert.Equal("Circuit 2", b.Name)
        End Sub

        <Fact>
        Public Sub DrawnPanelsAreMultiZoneOnlyAcrossZones()
            Dim r1 As New Room("A", New RectangleG(0, 0, 120, 120).Polygon) With {.Zone = New Zone("Z1")}
            Dim r2 As New Room("B", New RectangleG(0, 0, 120, 120).Polygon) With {.Zone = r1.Zone}
            ' A snow melt area sits among the rooms; the first assertion expects the set to stay
            ' single-zone with it included.
            Dim panels As New QuickDrawingPanelCollection From {r1, r2, New SnowMeltArea()}

            Assert.False(panels.IsMultiZone)
            r2.Zone = New Zone("Z2")
            Assert.True(panels.IsMultiZone)
        End Sub

    End Class

End Namespace
