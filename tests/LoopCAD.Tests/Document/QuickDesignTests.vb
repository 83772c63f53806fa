Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Document

    ''' <summary>A quick design's circuits: worked out from area, spacing and target length; flow split by area.</summary>
    Public Class QuickDesignTests

        <Fact>
        Public Sub RoomCircuitsComeFromTubeInRoomAndTargetLength()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            ' 20 ft x 15 ft = 300 ft2 at 12 in spacing: 300 ft of tube. A 250 ft target less two
            ' 10 ft leaders leaves 230 ft a circuit: 2 circuits of 150 ft + 20 ft of leaders.
            Dim room As New Room("Kitchen", New RectangleG(0, 0, 240, 180).Polygon)
            fp.Entities.Add(room)
            room.FloorRadiantPanel.RadiantPanel.TargetLength = 250 * UnitLength.Feet
            room.QuickDesignLeaderLength = 10 * UnitLength.Feet
            Dim info As IQuickDrawingDesignPanelInfo = room
            info.ResetSpacing(12 * UnitLength.Inches)

            Assert.Equal(2, info.NumCircuits)
            Assert.Equal(170.0, info.CircuitLength.ConvertTo(UnitLength.Feet), 6)
        End Sub

        <Fact>
        Public Sub PanelFlowIsSplitOverCircuitsByArea()
            Dim circuits As New QuickCircuitsCollection
            Dim a As New QuickCircuit With {.Area1 = 100 * UnitArea.Feet2, .Spacing1 = 12 * UnitLength.Inches}
            Dim b As New QuickCircuit With {.Area1 = 200 * UnitArea.Feet2, .Spacing1 = 6 * UnitLength.Inches}
            circuits.Add(a)
            circuits.Add(b)

            circuits.AllocateFlowByArea(3 * UnitVolumetricFlowRate.Liters_Per_s)

            Assert.Equal(1.0, a.Flow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 6)
            Assert.Equal(2.0, b.Flow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 6)
            ' L = A / s: 100 ft + 400 ft.
            Assert.Equal(500.0, circuits.TotalLengthInPanel.ConvertTo(UnitLength.Feet), 6)
            Assert.True(circuits.IsMultiSpacing)
        End Sub

        <Fact>
        Public Sub EditedCopiesFindTheirCircuitsByID()
            ' The manifold assignment dialog edits copies, then writes back through the ID's text.
            Dim circuits As New QuickCircuitsCollection
            circuits.Add(New QuickCircuit With {.ManifoldID = "M1"})
            Dim copies = circuits.Clone()
            copies(0).CustomManifoldID = "M2"

            Assert.True(circuits.Contains(copies(0).ID.ToString))
            circuits(copies(0).ID.ToString).CustomManifoldID = copies(0).CustomManifoldID
            Assert.Equal("M2", circuits(0).CustomManifoldID)
        End Sub

    End Class

End Namespace
