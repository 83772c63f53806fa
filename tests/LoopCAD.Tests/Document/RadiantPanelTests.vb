Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Document

    ''' <summary>A room's floor radiant panel: its tubing areas, heated areas and the back loss it recovers.</summary>
    Public Class RadiantPanelTests

        Private Shared Function Rect(x As Double, y As Double, w As Double, h As Double) As Polygon
            Return New RectangleG(x, y, w, h).Polygon
        End Function

        <Fact>
        Public Sub TubingAreasGiveOutputsPerAreaSpacingAndDifferential()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim room As New Room("Living", Rect(0, 0, 120, 96))
            fp.Entities.Add(room)
            Dim panel = room.FloorRadiantPanel
            panel.Heating_RequiredUnitPanelOutput = 20 * UnitPowerFlux.Btu_per_Hour_per_ft2
            Dim a1 As New RadiantTubingArea With {.Room = room, .RadiantArea = room, .Area = 30 * UnitArea.Feet2, .TubingLength = 30 * UnitLength.Feet,
                .Heating_ActualUnitOutput = 25 * UnitPowerFlux.Btu_per_Hour_per_ft2, .Heating_Backloss = 100 * UnitPower.Btu_per_Hour}
            Dim a2 As New RadiantTubingArea With {.Room = room, .RadiantArea = room, .Area = 10 * UnitArea.Feet2, .TubingLength = 20 * UnitLength.Feet,
                .Heating_ActualUnitOutput = 15 * UnitPowerFlux.Btu_per_Hour_per_ft2, .IsPrimaryHeatingArea = True}
            panel.RadiantTubingAreas.Add(a1)
            panel.RadiantTubingAreas.Add(a2)
            Dim areas = panel.TubingAreas
            ' Spacing is area over tube length: 30 ft² on 30 ft is 12 in; over both, 40 ft² on 50 ft is 9.6 in.
            Assert.Equal(12.0, a1.Spacing.ConvertTo(UnitLength.Inches), 6)
            Assert.Equal(9.6, areas.TubeSpacingAverage.ConvertTo(UnitLength.Inches), 6)
            ' Needed 20 x 40 = 800; given 750 + 150 = 900, i.e. 22.5 per ft²; the water also covers the 100 back loss.
            Assert.Equal(800.0, areas.Heating_TotalRequiredOutput.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(1000.0, areas.Heating_TotalActualPower.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(22.5, areas.Heating_UnitOutput.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2), 4)
            Assert.Equal(2.5, panel.HeatingDifferential.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2), 4)
            ' Once tubing areas exist the panel heats their 40 ft², not the room's 80.
            Assert.Equal(40.0, panel.HeatedArea.ConvertTo(UnitArea.Feet2), 6)
            Assert.Same(a1, areas.LargestArea)
            Assert.Same(a2, areas.PrimaryHeatingAreas.Single())
        End Sub

        <Fact>
        Public Sub RoomObjectsCoverFloorAndLevelAboveGivesBackItsInteriorBackloss()
            Dim doc As New CADDocument
            Dim main = doc.Floorplans.CreateFloorplan("Main")
            Dim upper = doc.Floorplans.CreateFloorplan("Upper")
            Dim room As New Room("Living", Rect(0, 0, 120, 96))
            main.Entities.Add(room)
            ' A 24 x 24 in cabinet covers 4 of the room's 80 ft²; the circuits' area has it as a hole.
            main.Entities.Add(New RoomObject(Rect(12, 12, 24, 24)))
            Assert.Equal(76.0, room.FloorRadiantPanel.EstimatedHeatedArea.ConvertTo(UnitArea.Feet2), 4)
            Assert.Equal(76.0, main.ConvertAreaFromWorld(room.LoopArea.Area).ConvertTo(UnitArea.Feet2), 4)
            ' Half of the room above lies over this one, the only room below it: its 400 Btu/h of interior back loss (that half's) all comes down here.
            Dim above As New Room("Bed", Rect(60, 0, 120, 96))
            upper.Entities.Add(above)
            above.FloorRadiantPanel.Heating_BacklossInteriors = 400 * UnitPower.Btu_per_Hour
            Assert.Equal(400.0, room.FloorRadiantPanel.Heating_RecoveredBackloss.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Assert.Equal(0.0, above.FloorRadiantPanel.Heating_RecoveredBackloss.ConvertTo(UnitPower.Btu_per_Hour), 6)
        End Sub

        <Fact>
        Public Sub SupplementalHeatFollowsItsModeAndLevelsGetTheirDefaultPanel()
            Dim room As New Room("Living", Rect(0, 0, 120, 96))
            room.AutoSupplementalHeat = 300 * UnitPower.Btu_per_Hour
            room.UserSupplementalHeat = 100 * UnitPower.Btu_per_Hour
            Assert.Equal(300.0, room.SupplementalHeat.ConvertTo(UnitPower.Btu_per_Hour), 3)
            room.IsAutoSupplemental = False
            Assert.Equal(100.0, room.SupplementalHeat.ConvertTo(UnitPower.Btu_per_Hour), 3)
            Dim defaults As New RadiantDesignDefaults
            Assert.Same(defaults.DefaultPanelBelowGrade, defaults.GetDefaultPanel(FloorplanStructureType.Basement))
            Assert.Same(defaults.DefaultPanelAboveGrade, defaults.GetDefaultPanel(FloorplanStructureType.Floating))
            Assert.Same(defaults.DefaultSnowMeltPanel, defaults.GetDefaultPanel(FloorplanStructureType.SnowMelt))
        End Sub

    End Class

End Namespace
