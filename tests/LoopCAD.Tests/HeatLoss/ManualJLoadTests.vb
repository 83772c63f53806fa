Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ

Namespace HeatLoss

    ''' <summary>A room's Manual J heating and cooling loads computed from inputs whose answer is worked by hand.</summary>
    Public Class ManualJLoadTests

        ''' <summary>0 °F / 95 °F (75 °F wet bulb) outside, 70 °F / 75 °F at 50 % inside: HTD 70, CTD 20, about 33.6 grains. Sea level, average tightness, one storey.</summary>
        Private Shared Function House() As JBuilding
            Dim b As New JBuilding With {.NumOccupants = 2}
            b.LocationData.HeatingDryBulb = 0.0 * UnitTemperature.Fahernheit
            b.LocationData.CoolingDryBulb = 95.0 * UnitTemperature.Fahernheit
            b.LocationData.WebBulb = 75.0 * UnitTemperature.Fahernheit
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
            Assert.Equal(0.49, b.InfiltrationWinter.NetAirChanges.ConvertTo(UnitRate.PerHour), 6)
            ' Two average fireplaces add 2 × 20 CFM in winter: 0.49 + 40 × 60 / 2400 = 1.49 ACH.
            b.Infiltration.NumFirePlaces = 2
            Assert.Equal(1.49, b.Infiltration.DesignAirChanges(2400, True), 6)
            ' A blower door test of C = 100, n = 0.65: 1271.6 CFM50 = 31.79 ACH50 over 18.5 for one storey.
            b.Infiltration.InfiltrationMethod = InfiltrationMethod.Method2
            b.Infiltration.BlowerDoorData.Test_C_Value = 100
            Assert.Equal(1271.6 * 60 / 2400 / 18.5, b.Infiltration.DesignAirChanges(2400, True), 3)
            b.Infiltration.MaxACH = 1.0
            Assert.Equal(1.0, b.Infiltration.DesignAirChanges(2400, True), 9)
            Assert.Equal(3548.52, Btuh(w.TotalSensibleLoad), 0)

            ' Summer: conduction at CTD 20 plus 15 × 0.4 × 109 of sun on the south glass, 10 CFM of
            ' air (1.1 × 10 × 20 sensible, 0.68 × 10 × grains latent) and two people.
            Dim g = b.CoolingGrainsDifference_Summer
            Assert.Equal(804.0, Btuh(r.Windows(0).Load.Summer.HeatGain), 3)
            Assert.Equal(190.77 + 804 + 84 + 157.89 + 220 + 460, Btuh(s.HeatGain), 0)
            Assert.Equal(6.8 * g + 400.0, Btuh(s.TotalLatentLoad), 3)
            Assert.Equal(6.8 * g, Btuh(s.Infiltration_Latent), 3)
            Assert.Equal(400.0, Btuh(s.Internal_Latent), 3)
            Assert.Equal((1916.66 + 6.8 * g + 400) / 12000, s.TotalTons, 3)

            ' The house load is its one room's.
            Assert.Equal(Btuh(w.TotalSensibleLoad), Btuh(b.ZoneLoad().Winter.TotalSensibleLoad), 6)

            ' Drapes over half the glass (0.75) and a fine insect screen (0.6): 1 - 0.5 × 0.25 = 0.875, × 0.6.
            r.Windows(0).Adjustments = New Fenestration.JGlazingAdjustments With {.InternalShading = Fenestration.InternalShading.Drapes, .InternalShadingCoverage = 0.5, .InsectScreen = Fenestration.InsectScreen.Fine_Mesh}
            JLoadCalculation.Calculate(b)
            Assert.Equal(150 + 654 * 0.525, Btuh(r.Windows(0).Load.Summer.HeatGain), 3)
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

            ' R-10 edge insulation (RSI 1.761, F = 0.69 W/m·K = 0.3987 Btu/h·ft·°F) counts for 22B but not for 22A.
            plain.SlabInsulation = 10.0 * UnitRValue.R
            plain.SlabInsulationConfig = "22A"
            JLoadCalculation.Calculate(b)
            Assert.Equal(1783.6, Btuh(plain.Load.Winter.Heatloss), 0)
            plain.SlabInsulationConfig = "22B"
            JLoadCalculation.Calculate(b)
            Assert.Equal(976.7, Btuh(plain.Load.Winter.Heatloss), 0)
            Assert.Equal("22B - Vertical edge insulation", MJSlabConfigCollection.SafeGetDescription("22b"))
            Assert.Equal("99Z", MJSlabConfigCollection.SafeGetDescription("99Z"))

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
        <Fact>
        Public Sub VentilationAtTheDefaultRateThroughAHeatRecoveryVentilator()
            Dim b = House()
            b.HeatingSystem.Ventilation.UseDefaultVentilation = True
            b.HeatingSystem.Ventilation.VentilationType = HeatingVentilationType.HRV
            b.HeatingSystem.Ventilation.SER_Percent = 70
            b.CoolingSystem.Ventilation.UseDefaultVentilation = True
            b.CoolingSystem.Ventilation.VentilationType = CoolingVentilationType.Exhaust
            Dim r = Room()
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)

            JLoadCalculation.Calculate(b)

            ' 0.01 × 300 ft² + 7.5 × 2 occupants = 18 CFM.
            Assert.Equal(18.0, b.HeatingSystem.Ventilation.Rate.ConvertTo(UnitVolumetricFlowRate.CFM), 6)
            ' Heating: 1.1 × 18 × 70 × (1 - 0.7); summer exhaust only: 1.1 × 18 × 20 sensible, 0.68 × 18 × grains latent.
            Dim g = b.CoolingGrainsDifference_Summer
            Assert.Equal(415.8, Btuh(b.HeatingSystem.Ventilation.Load.Sensible), 3)
            Assert.Equal(415.8, Btuh(r.ZoneLoad.Winter.Ventilation_Sensible), 3)
            Assert.Equal(396.0, Btuh(b.CoolingSystem.Ventilation.LoadSummer.Sensible), 3)
            Assert.Equal(12.24 * g, Btuh(b.CoolingSystem.Ventilation.LoadSummer.Latent), 3)
            Assert.Equal(6.8 * g + 400.0 + 12.24 * g, Btuh(r.ZoneLoad.Summer.TotalLatentLoad), 3)

            ' A code asking 0.5 ACH of the 2400 ft³ (20 CFM) raises the default rate.
            b.CodeFreshAirRequirements.AirChanges = 0.5 * UnitRate.PerHour
            JLoadCalculation.Calculate(b)
            Assert.Equal(20.0, b.HeatingSystem.Ventilation.Rate.ConvertTo(UnitVolumetricFlowRate.CFM), 6)
        End Sub
        <Fact>
        Public Sub ZonesPeakSeasonAndHotWaterPiping()
            Dim b = House()
            Dim r = Room()
            r.HeatingZone = "Up"
            r.CoolingZone = "Up"
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)
            ' 20 ft of 3/4 in pipe at 140 °F in 40 °F air: insulated 14.17 Btu/h·ft, bare 37.80 Btu/h·ft.
            b.HotWaterPipes.Add(New JHotWaterPipe With {.Length = 20.0 * UnitLength.Feet, .Insulated = True})
            b.HotWaterPipes.Add(New JHotWaterPipe With {.Length = 20.0 * UnitLength.Feet, .Insulated = False})

            JLoadCalculation.Calculate(b)

            Assert.Equal(283.41 + 755.9, Btuh(b.ZoneLoad().Winter.PipingLoad), 0)
            Dim zone = b.HeatingZones.Single
            Assert.Equal("Up", zone.Name)
            Assert.Equal(Btuh(r.ZoneLoad.Winter.TotalSensibleLoad), Btuh(zone.ZoneLoad.Winter.TotalSensibleLoad), 6)
            Assert.Equal(300.0, zone.Rooms.TotalArea.ConvertTo(UnitArea.Feet2), 6)
            ' South glass gains more under the low fall sun (200 against 109 Btu/h·ft²): fall is the peak.
            Dim cooling = b.CoolingZones.Single.ZoneLoad
            Assert.Equal(Fenestration.CoolingSeason.Fall, cooling.PeakCoolingSeason)
            Assert.Equal(150 + 15 * 0.4 * 200, Btuh(cooling.PeakCoolingSeasonLoad.Windows), 3)
            cooling.LoadMethod = JLoadMethod.Summer
            Assert.Equal(804.0, Btuh(cooling.PeakCoolingSeasonLoad.Windows), 3)
        End Sub
        <Fact>
        Public Sub BlockInternalGainsAreSharedByFloorArea()
            Dim b = House()
            b.InternalLoadsMode = JLoadScope.Block
            With b.InternalLoadsBlock
                .NumOccupants = 3
                .MediumPlants = 1
                .Scenario = InternalLoadScenario.Standard
                .Loads.Add(New JInternalLoadItem("Television", 150, 0))
            End With
            Dim big = Room()
            Dim small As New JRoom With {.Area = 100.0 * UnitArea.Feet2, .AverageHeight = 8.0 * UnitLength.Feet, .IsCooled = True}
            b.Floorplans.AddNew("Main", "1").Rooms.Add(big)
            b.Floorplans(0).Rooms.Add(small)

            JLoadCalculation.Calculate(b)

            ' 3 × 230 + 1200 + 150 = 2040 sensible; 3 × 200 + 20 = 620 latent; the 300 ft² room takes 3/4.
            Assert.Equal(2040.0, Btuh(b.InternalLoadsBlock.TotalSensible), 6)
            Assert.Equal(1530.0, Btuh(big.ZoneLoad.Summer.Internal), 6)
            Assert.Equal(510.0, Btuh(small.ZoneLoad.Summer.Internal), 6)
            ' The small room has no envelope: its latent is its share of the block plus its air leakage (0.68 × 3.33 CFM × grains).
            Assert.Equal(155.0 + 0.68 * (0.25 * 800 / 60) * b.CoolingGrainsDifference_Summer, Btuh(small.ZoneLoad.Summer.TotalLatentLoad), 3)
        End Sub
        <Fact>
        Public Sub ClearSkySunAndExposureDiversity()
            ' 21 July at 40° N, solar noon: sin β = cos 19.4° = 0.9432, DN = 1085 / e^(0.207/0.9432) = 871.2 Btu/h·ft².
            Assert.Equal(871.2 * 0.9432 + 0.136 * 871.2, SolarGeometry.Irradiance(40, 12, Fenestration.Exposure.S, True, False), 0)
            ' South wall: direct 871.2 cos 70.6° + half the sky diffuse + half of 0.2 ground reflection.
            Assert.Equal(442.6, SolarGeometry.Irradiance(40, 12, Fenestration.Exposure.S, False, False), 0)
            ' North wall at noon sees no direct sun.
            Assert.Equal(153.3, SolarGeometry.Irradiance(40, 12, Fenestration.Exposure.N, False, False), 0)
            Assert.Equal(0.0, SolarGeometry.Irradiance(40, 3, Fenestration.Exposure.E, False, False), 9)

            ' West glass only: the afternoon peak exceeds 1.3 × the day's average.
            Dim b = House()
            Dim r = Room()
            r.Windows(0).Exposure = Fenestration.Exposure.W
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)
            JLoadCalculation.Calculate(b)
            Dim aed = r.ZoneLoad.Summer.AED
            Assert.False(r.ZoneLoad.Summer.IsAED)
            Assert.Contains(b.Flags, Function(f) f.Severity = Belderio.Library.ErrorSeverity.Warning AndAlso f.Description.Contains("exposure diversity"))
            ' A room with no floor area is an error.
            b.Floorplans(0).Rooms.Add(New JRoom With {.Name = "Closet"})
            JLoadCalculation.Calculate(b)
            Assert.Contains(b.Flags, Function(f) f.Severity = Belderio.Library.ErrorSeverity.Err AndAlso f.Scope = "Closet")
            Assert.EndsWith("PM", aed.PeakLoadHrText)
            Assert.Equal(Btuh(aed.PeakLoad) - 1.3 * Btuh(aed.AverageLoad), Btuh(r.ZoneLoad.Summer.AEDLoad), 6)
            ' The window's own curve is the room's (its only glazing).
            Assert.Equal(Btuh(aed.HourlyLoad(16)), Btuh(r.Windows(0).Load.Summer.AEDCurve.HourlyLoad(16)), 9)
        End Sub
        <Fact>
        Public Sub AtticSupplyDuctsLoseByConductionAndLeakage()
            Dim b = House()
            Dim r = Room()
            r.AirHeated = True
            r.AirCooled = True
            Dim level = b.Floorplans.AddNew("Main", "1")
            level.Rooms.Add(r)
            Dim settings As New DuctLoads.JDuctLossSettings
            settings.SupplyDuctPercents.AtticPercent = 100
            settings.SupplyDuctPercents.ConditionedPercent = 0
            b.DuctSystems.Add(New JDuctSystem With {.Name = "S1", .PrimaryFloorplan = b.Floorplans("1"), .DuctSettings = settings})

            JLoadCalculation.Calculate(b)
            Dim ds = b.DuctSystems(0)

            ' 81 ft² of R-6.7 supply duct at 50 + 70 °F: 1450.7; 3548.5 Btu/h at a 50 °F rise is
            ' 65.71 CFM, 11 % of it leaking at 120 °F: 936.8.
            Assert.Equal(81.0, ds.WinterResults.SupplySurfaceArea.ConvertTo(UnitArea.Feet2), 6)
            Assert.Equal(2387.5, Btuh(ds.WinterResults.DuctLoad), 0)
            Assert.Equal(2387.5, Btuh(r.ZoneLoad.Winter.DuctLoad_Sensible), 0)
            Assert.Equal(2387.5 / 3548.52, ds.WinterResults.HeatLossFactor, 3)
            ' Summer: the attic 30 °F above outdoors, 20 °F cold supply: 846.3 by conduction, 737.9 by leakage.
            Assert.Equal(1584.2, Btuh(r.ZoneLoad.Summer.DuctLoad), 0)
            Assert.Equal(0.0, Btuh(ds.SummerResults.LatentGain), 9)
        End Sub
        <Fact>
        Public Sub ConstructionSummariesCombineSurfacesOfOneConstruction()
            Dim b = House()
            Dim r = Room()
            r.Walls.Add(New JWall With {.Length = 10.0 * UnitLength.Feet, .Height = 8.0 * UnitLength.Feet, .WallConstruction = r.Walls(0).Construction})
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)

            JLoadCalculation.Calculate(b)

            Dim walls = b.AllRooms.AllWalls.UniqueConstructions
            Assert.Single(walls)
            ' 124 + 80 ft² of R-13 at HTD 70.
            Assert.Equal(204.0, walls(0).NetArea.ConvertTo(UnitArea.Feet2), 6)
            Assert.Equal(204.0 / 13 * 70, Btuh(walls(0).Load.Winter.Heatloss), 3)
            Assert.Equal(70.0 / 13, walls(0).Load.Winter.HTM, 6)
            ' The walls themselves are untouched.
            Assert.Equal(124.0, r.Walls(0).NetArea.ConvertTo(UnitArea.Feet2), 6)
            ' The south window gains more in the fall: that is its peak.
            Assert.Equal(Btuh(r.Windows(0).Load.Fall.HeatGain), Btuh(r.Windows(0).Load.PeakCoolingLoad.HeatGain), 9)
        End Sub
        <Fact>
        Public Sub OutdoorMoistureAndSupplyAir()
            ' 89 °F dry bulb / 73 °F wet bulb at sea level: W = 0.013705; indoor 75 °F at 50 %: 0.009210.
            Dim loc As New JLocation With {.CoolingDryBulb = 89.0 * UnitTemperature.Fahernheit, .WebBulb = 73.0 * UnitTemperature.Fahernheit, .Elevation = 0.0 * UnitLength.Feet}
            Assert.Equal(7000 * (0.013705 - 0.00921), loc.GrainsDifference_Summer(75.0 * UnitTemperature.Fahernheit, 50), 1)
            Assert.Equal(0.0, New JLocation().GrainsDifference_Summer(75.0 * UnitTemperature.Fahernheit, 50), 9)

            ' A forced air room's supply air: 3548.5 Btu/h over 1.1 × 50 °F.
            Dim b = House()
            Dim r = Room()
            r.AirHeated = True
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)
            JLoadCalculation.Calculate(b)
            Assert.Equal(3548.52 / 55, b.AllRooms.EstimatedHeatingCFM.ConvertTo(UnitVolumetricFlowRate.CFM), 1)
            Assert.Equal(0.0, r.EstimatedCoolingCFM.ConvertTo(UnitVolumetricFlowRate.CFM), 9)

            ' The blower's heat, where included, goes to the cooled rooms.
            b.CoolingSystem.BlowerPower = 1000.0 * UnitPower.Btu_per_Hour
            JLoadCalculation.Calculate(b)
            Assert.Equal(0.0, Btuh(r.ZoneLoad.Summer.Blower), 9)
            b.CoolingSystem.IncludeBlowerPower = True
            JLoadCalculation.Calculate(b)
            Assert.Equal(1000.0, Btuh(r.ZoneLoad.Summer.Blower), 6)
        End Sub

        <Fact>
        Public Sub WorksheetsTabulateTheComputedLoads()
            Dim b = House()
            Dim r = Room()
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)
            JLoadCalculation.Calculate(b)
            Dim season = Fenestration.CoolingSeason.Summer

            ' Worksheet B: the R-13 wall, 124 ft² at HTM 70 / 13 = 5.38, loses 668 Btu/h.
            Assert.Contains("<td class='right'>124.0</td><td class='right'>5.38</td><td class='right'>668</td>", Worksheets.Worksheets.WorksheetB(b, season))
            ' Worksheet C: the south window's 525 Btu/h loss and 804 Btu/h gain; no north window row.
            Dim c = Worksheets.Worksheets.WorksheetC(b, season)
            Assert.Contains("<td class='right'>525</td><td class='right'>53.60</td><td class='right'>804</td>", c)
            Assert.DoesNotContain("Window N:", c)
            ' Worksheet F: 228 Btu/h of infiltration (6.8 CFM·gr × 33.6 grains) and 400 of people make 628 latent.
            Dim f = Worksheets.Worksheets.WorksheetF(b, season)
            Assert.Contains("<td>Total latent</td><td class='right'>628</td>", f)
            ' Worksheet E: 0.49 ACH winter (19.6 CFM, 1,509 Btu/h) and 10 CFM summer.
            Assert.Contains("<td>Heating</td><td class='right'>0.49</td><td class='right'>20</td><td class='right'>1,509</td>", Worksheets.Worksheets.WorksheetERev2(b, season))
            ' Room loads and equipment: 3,549 Btu/h heating; 1,917 sensible + 628 latent = 0.21 ton.
            Assert.Contains("<td class='right'>3,549</td><td class='right'>1,917</td><td class='right'>628</td>", Worksheets.Worksheets.RoomLoad(b, season))
            Dim e = Worksheets.Worksheets.EquipmentSelectionData(b, season)
            Assert.Contains("<td>Total cooling load</td><td class='right'>2,545</td>", e)
            Assert.Contains("<td>Cooling (tons)</td><td class='right'>0.21</td>", e)
            ' One room holds all of the loads: 3,549 / 300 = 11.8 Btu/h·ft² and 100 %; its four constructions make the legend.
            Assert.Contains("<td class='right'>3,549</td><td class='right'>11.8</td><td class='right'>100.0</td>", Worksheets.MJComparativeAnalysis.BuildText(b, b.AllRooms, season))
            Dim legend = Worksheets.ConstructionLegend.ConstructionLegendFunctions.ConstructionLegend(b, New MeasureTemplate(Of UnitUValue)(UnitUValue.U, "0.000"))
            Assert.Equal(5, System.Text.RegularExpressions.Regex.Matches(legend, "<tr>").Count)
            Assert.Contains("<td class='right'>13.00</td><td class='right'>0.077</td>", legend)
            ' The glazing curve has a row an hour from 8 to 20.
            Assert.Equal(13, System.Text.RegularExpressions.Regex.Matches(Worksheets.Worksheets.AEDChart(b, season), "<td>\d\d:00</td>").Count)
        End Sub

        <Fact>
        Public Sub OverhangShadesTheGlassAboveItsShadowLine()
            Dim b = House()
            Dim r = Room()
            b.Floorplans.AddNew("Main", "1").Rooms.Add(r)
            ' A 2 ft overhang 1 ft above the 5 ft south window, at 40° N.
            r.Windows(0).Adjustments = New Fenestration.JGlazingAdjustments With {.Overhang = 2.0 * UnitLength.Feet, .OverhangHeightAbove = 1.0 * UnitLength.Feet}
            JLoadCalculation.Calculate(b)

            ' July noon sun at 70.6°: shadow 2 × tan 70.6° = 5.68 ft, (5.68 - 1) / 5 = 0.936 of the glass shaded at the north
            ' factor 34, the rest at 109: 38.81; gain 150 + 15 × 0.4 × 38.81. September, 50°: 0.277 shaded, 200 - 175 × 0.277.
            Assert.Equal(0.93586, SolarGeometry.OverhangShadedFraction(40, 12, Fenestration.Exposure.S, False, 2, 1, 5), 4)
            Assert.Equal(382.86, Btuh(r.Windows(0).Load.Summer.HeatGain), 1)
            Assert.Equal(1059.46, Btuh(r.Windows(0).Load.Fall.HeatGain), 1)
            ' The sun behind the wall (a north window at noon) leaves it all in shade; no overhang shades nothing.
            Assert.Equal(1.0, SolarGeometry.OverhangShadedFraction(40, 12, Fenestration.Exposure.N, False, 2, 1, 5), 9)
            Assert.Equal(0.0, SolarGeometry.OverhangShadedFraction(40, 12, Fenestration.Exposure.S, False, 0, 1, 5), 9)
            ' The noon hour of the curve takes the shaded share too: 150 + 6 × ((1 - 0.936) × I(S) + 0.936 × I(N)).
            Dim expected = 150 + 6 * ((1 - 0.9358616) * SolarGeometry.Irradiance(40, 12, Fenestration.Exposure.S, False, False) + 0.9358616 * SolarGeometry.Irradiance(40, 12, Fenestration.Exposure.N, False, False))
            Assert.Equal(expected, Btuh(r.Windows(0).Load.Summer.AEDCurve.HourlyLoad(12)), 1)
        End Sub
    End Class
End Namespace
