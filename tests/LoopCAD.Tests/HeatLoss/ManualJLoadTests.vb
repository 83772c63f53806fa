Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ

Namespace HeatLoss

    ''' <summary>A room's Manual J heating and cooling loads computed from inputs whose answer is worked by hand.</summary>
    Public Class ManualJLoadTests

        ''' <summary>0 °F / 95 °F outside, 70 °F / 75 °F inside: HTD 70, CTD 20. Sea level, average tightness, one storey.</summary>
        Private Shared Function House() As JBuilding
            Dim b As New JBuilding With {.NumOccupants = 2, .CoolingGrainsDifference_Summer = 30}
            b.LocationData.HeatingDryBulb = 0.0 * UnitTemperature.Fahernheit
            b.LocationData.CoolingDryBulb = 95.0 * UnitTemperature.Fahernheit
            b.LocationData.Elevation = 0.0 * UnitLength.Feet
            Return b
        End Function

        ''' <summary>20 ft × 15 ft × 8 ft: a 20 ft R-13 wall with a 3 × 5 south window (U 0.5, SHGC 0.4) and a 3 × 7 R-5 door; an R-38 ceiling.</summary>
        Private Shared Function Room() As JRoom
            Dim r As New JRoom With {.Name = "Family", .Area = 300.0 * UnitArea.Feet2, .AverageHeight = 8.0 * UnitLength.Feet, .IsCooled = True}
            Dim wall As New JWall With {.Length = 20.0 * UnitLength.Feet, .Height = 8.0 * UnitLength.Feet, .WallConstruction = New BuildingRv("Wall", 13.0 * UnitRValue.R)}
            Dim glass As New BuildingRv("Window", 2.0 * UnitRValue.R) With {.SHGC = 0.4}
            wall.Windows.Add(New JWindow With {.Width = 3.0 * UnitLength.Feet, .Height = 5.0 * UnitLength.Feet, .Construction = glass, .Exposure = Fenestration.Exposure.S})
            wall.Doors.Add(New JDoor With {.Width = 3.0 * UnitLength.Feet, .Height = 7.0 * UnitLength.Feet, .Construction = New BuildingRv("Door", 5.0 * UnitRValue.R)})
            r.Walls.Add(wall)
            r.Ceilings.Add(New JCeiling With {.Area = 300.0 * UnitArea.Feet2, .Construction = New BuildingRv("Ceiling", 38.0 * UnitRValue.R)})
            Return r
        End Function

        Private Shared Function Btuh(m As Measure(Of UnitPower)) As Double
            Return m.ConvertTo(UnitPower.Btu_per_Hour)
        End Function

        <Fact>
        Public Sub RoomHeatingAndCoolingLoads()
            Dim b = House()
            Dim r = Room()
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)

            JLoadCalculation.Calculate(b)
            Dim w = r.ZoneLoad.Winter
            Dim s = r.ZoneLoad.Summer

            ' Winter: wall 124/13 × 70; window 0.5 × 15 × 70; door 21/5 × 70; ceiling 300/38 × 70.
            Assert.Equal(667.69, Btuh(w.AboveGradeWalls), 1)
            Assert.Equal(525.0, Btuh(w.Windows), 3)
            Assert.Equal(294.0, Btuh(w.Doors), 3)
            Assert.Equal(552.63, Btuh(w.Ceilings), 1)
            Assert.Equal(35.0, r.Windows(0).Load.Winter.HTM, 6)
            ' 0.49 ACH of 2400 ft³ = 19.6 CFM; 1.1 × 19.6 × 70.
            Assert.Equal(19.6, r.InfiltrationWinter.NetFlow.ConvertTo(UnitVolumetricFlowRate.CFM), 6)
            Assert.Equal(1509.2, Btuh(w.Infiltration_Sensible), 1)
            Assert.Equal(3548.52, Btuh(w.TotalSensibleLoad), 0)

            ' Summer: conduction at CTD 20 plus 15 × 0.4 × 109 of sun on the south glass, 10 CFM of
            ' air (1.1 × 10 × 20 sensible, 0.68 × 10 × 30 latent) and two people.
            Assert.Equal(804.0, Btuh(r.Windows(0).Load.Summer.HeatGain), 3)
            Assert.Equal(190.77 + 804 + 84 + 157.89 + 220 + 460, Btuh(s.HeatGain), 0)
            Assert.Equal(204.0 + 400.0, Btuh(s.TotalLatentLoad), 3)
            Assert.Equal((1916.66 + 604) / 12000, s.TotalTons, 3)

            ' The house load is its one room's.
            Assert.Equal(Btuh(w.TotalSensibleLoad), Btuh(b.ZoneLoad().Winter.TotalSensibleLoad), 6)
        End Sub

        <Fact>
        Public Sub SlabEdgeLossAndRadiantSlabBackLoss()
            Dim b = House()
            Dim r As New JRoom With {.Area = 300.0 * UnitArea.Feet2, .AverageHeight = 8.0 * UnitLength.Feet}
            Dim plain As New JFloor With {.Area = 150.0 * UnitArea.Feet2, .Perimeter = 35.0 * UnitLength.Feet, .SpaceBelow = JSpaceBelow.SlabOnGrade}
            Dim heated As New JFloor With {.Area = 150.0 * UnitArea.Feet2, .Perimeter = 35.0 * UnitLength.Feet, .SpaceBelow = JSpaceBelow.SlabOnGrade,
                .IsRadiant = True, .RadiantSurfaceTemp = 95.0 * UnitTemperature.Fahernheit}
            r.Floors.Add(plain)
            r.Floors.Add(heated)
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)

            JLoadCalculation.Calculate(b)

            ' Uninsulated edge F = 0.728 Btu/h·ft·°F: 0.728 × 35 × 70, and from the 95 °F panel 0.728 × 35 × 95.
            Assert.Equal(1783.6, Btuh(plain.Load.Winter.Heatloss), 0)
            Assert.Equal(2420.6, Btuh(heated.Load.Winter.Heatloss), 0)
            Assert.Equal(1783.6, Btuh(r.ZoneLoad.Winter.Floors), 0)
            Assert.Equal(2420.6, Btuh(r.Floors.RadiantHeatedFloors.Exterior.Load.Winter.Heatloss), 0)
            ' The back loss is outside what the room's heating must make up.
            Assert.Equal(Btuh(r.ZoneLoad.Winter.TotalSensibleLessRadiantLoad) + 2420.6, Btuh(r.ZoneLoad.Winter.TotalSensibleLoad), 0)

            ' A warmer panel: the loss and the room's back loss follow.
            heated.RadiantSurfaceTemp = 100.0 * UnitTemperature.Fahernheit
            JLoadCalculation.UpdateRadiantFloorLoss(r, heated, b)
            Assert.Equal(2420.6 + 127.4, Btuh(r.ZoneLoad.Winter.RadiantPanelLossExternal), 0)
        End Sub

        <Fact>
        Public Sub AutoRotationTurnsTheHouseToItsLargestCoolingLoad()
            Dim b = House()
            b.AutoRotationForMaxSolarGain = True
            Dim r = Room()
            r.Walls(0).Exposure = Fenestration.Exposure.N
            r.Windows(0).Exposure = Fenestration.Exposure.N
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)

            JLoadCalculation.Calculate(b)

            ' East and west glass gain the most (216 Btu/h·ft²); the first found, east, is kept.
            Assert.Equal(Fenestration.Exposure.E, r.Windows(0).Exposure)
            Assert.Equal(Fenestration.Exposure.E, r.Walls(0).Exposure)
            Assert.Equal(150 + 15 * 0.4 * 216, Btuh(r.Windows(0).Load.Summer.HeatGain), 3)
        End Sub
    End Class
End Namespace
