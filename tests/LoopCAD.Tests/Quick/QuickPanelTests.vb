' Checks what collections of quick heated panels derive from their members, and what a snow melt
' panel resets to. A panel's required water temperature is its average required temperature plus
' half its heating delta T. Head loss adds a named manifold's body loss to its circuit's own loss.
' The reset gives the area a copy of the project's default snow melt panel.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.Units

Namespace Quick

    ''' <summary>Snow melt areas' design values and loads; quick panels' water temperatures; quick circuits' spacings.</summary>
    Public Class QuickPanelTests

        <Fact>
        Public Sub PanelsNeedMeanWaterTempPlusHalfDeltaT()
            Dim warm As New QuickDesignArea, cool As New QuickDesignArea
            warm.FloorHeatingPanel.RadiantPanel.Heating_DeltaT = 20 * UnitTemperatureDiff.Fahernheit
            warm.FloorHeatingPanel.AvgRequiredWaterTemp = 100 * UnitTemperature.Fahernheit
            cool.FloorHeatingPanel.RadiantPanel.Heating_DeltaT = 10 * UnitTemperatureDiff.Fahernheit
            cool.FloorHeatingPanel.AvgRequiredWaterTemp = 90 * UnitTemperature.Fahernheit
            Dim panels As New QuickHeatedPanelCollection
            panels.Add(warm.FloorHeatingPanel)
            panels.Add(cool.FloorHeatingPanel)
            panels.Add(New QuickDesignArea().FloorHeatingPanel) ' not worked out yet: skipped

            ' Warm needs 100 + 20/2 = 110 °F and cool needs 90 + 10/2 = 95 °F; the smaller of
            ' their two delta Ts is 10 °F.
            Assert.Equal(110.0, panels.HighestRequiredWaterTemp.ConvertTo(UnitTemperature.Fahernheit), 6)
            Assert.Equal(95.0, panels.LowestRequiredWaterTemp.ConvertTo(UnitTemperature.Fahernheit), 6)
            Assert.Equal(10.0, panels.MinDesignDeltaT.ConvertTo(UnitTemperatureDiff.Fahernheit), 6)
        End Sub

        <Fact>
        Public Sub PanelHeadLossAddsItsCircuitsManifoldBody()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim room As New QuickDesignArea
            ' The room is on this document's floorplan, and the manifold below is registered on
            ' the same document.
            fp.Entities.Add(room)
            ' M1's 2 psi body loss is added to the circuit that names M1.
            doc.QuickDesignSettings.Manifolds.Add(New QuickDesignManifold(doc) With {.ManifoldID = "M1", .BodyHeadloss = 2 * UnitPressure.Psi})
            room.FloorHeatingPanel.Circuits.Add(New QuickCircuit With {.ManifoldID = "M1", .Headloss = 2 * UnitPressure.Psi})
            room.FloorHeatingPanel.Circuits.Add(New QuickCircuit With {.ManifoldID = "M2", .Headloss = 3 * UnitPressure.Psi})
            Dim panels As New QuickHeatedPanelCollection
            panels.Add(room.FloorHeatingPanel)

            ' 2 + 2 through M1 beats 3 through M2, which has no manifold in the design.
            Assert.Equal(4.0, panels.MaxHeadLossIncludingManifold.ConvertTo(UnitPressure.Psi), 6)
        End Sub

        <Fact>
        Public Sub SnowMeltPanelResetsToTheProjectsSnowMeltPanel()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Site")
            Dim area As New QuickSnowMeltArea
            fp.Entities.Add(area)
            ' Swapping in a different panel gives the reset something to undo.
            area.FloorHeatingPanel.RadiantPanel = New Belderio.Radiant.RadiantPanel With {.Name = "Custom"}

            area.FloorHeatingPanel.ResetPanelToDefault()

            Assert.Equal(doc.RadiantDesignDefaults.DefaultSnowMeltPanel.Name, area.FloorHeatingPanel.RadiantPanel.Name)
            ' The name matches but the object does not: the area holds its own copy rather than
            ' the project default itself.
            Assert.NotSame(doc.RadiantDesignDefaults.DefaultSnowMeltPanel, area.FloorHeatingPanel.RadiantPanel)
        End Sub

    End Class

End Namespace
