Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.HeatLoss.CSA2012.Basements

Namespace HeatLoss

    ''' <summary>A room's CSA F280-12 heat loss computed from inputs whose answer is worked by hand.</summary>
    Public Class CSA2012HeatlossTests

        ''' <summary>21 °C inside, -29 °C outside: ΔT = 50 K. Soil at 10 °C.</summary>
        Private Shared Function House() As CSABuilding
            Dim b As New CSABuilding With {
                .DesignLocation = New DesignLocation With {
                    .Name = "Test", .OutdoorHeatingDesignTemp = -29.0 * UnitTemperature.Celcius, .MeanSoilTemp = 10.0 * UnitTemperature.Celcius},
                .IndoorHeatingTemp = 21.0 * UnitTemperature.Celcius}
            b.InfiltrationSettings.BuildingAirTightness = AIM2.AIM2Settings.AirTightness.Average
            b.InfiltrationSettings.NumStories = AIM2.AIM2Settings.NumberOfStories.OneStory
            Return b
        End Function

        ''' <summary>A 5 m × 4 m room, 2.5 m high: one 5 m wall (RSI 3) with a 2 m² window (RSI 0.5) and a 2 m² door (RSI 1), a 20 m² ceiling (RSI 7).</summary>
        Private Shared Function Room() As Room
            Dim rm As New Room With {.Name = "Living", .Area = 20.0 * UnitArea.Meters2, .AverageHeight = 2.5 * UnitLength.Meters}
            Dim wall As New AboveGradeWall With {.Length = 5.0 * UnitLength.Meters, .Height = 2.5 * UnitLength.Meters, .Construction = New BuildingRv("Wall", 3.0 * UnitRValue.RSI)}
            wall.Windows.Add(New Window With {.Area = 2.0 * UnitArea.Meters2, .Construction = New BuildingRv("Window", 0.5 * UnitRValue.RSI)})
            wall.Doors.Add(New Door With {.Width = 1.0 * UnitLength.Meters, .Height = 2.0 * UnitLength.Meters, .Construction = New BuildingRv("Door", 1.0 * UnitRValue.RSI)})
            rm.Walls.Add(wall)
            rm.Ceilings.Add(New Ceiling With {.GrossArea = 20.0 * UnitArea.Meters2, .Construction = New BuildingRv("Roof", 7.0 * UnitRValue.RSI)})
            Return rm
        End Function

        Private Shared Function W(m As Measure(Of UnitPower)) As Double
            Return m.ConvertTo(UnitPower.Watts)
        End Function

        <Fact>
        Public Sub RoomLossIsConductionPlusAirLeakage()
            Dim b = House()
            Dim rm = Room()
            b.Floorplans.AddNew("Main").Rooms.Add(rm)

            Calculations.Calculate(b)

            ' Wall net 12.5 - 2 - 2 = 8.5 m²: 8.5 × 50 / 3; window 2 × 50 / 0.5; door 2 × 50 / 1; ceiling 20 × 50 / 7.
            Assert.Equal(141.667, W(rm.HeatLoss.AboveGradeWalls), 2)
            Assert.Equal(200.0, W(rm.HeatLoss.Windows), 3)
            Assert.Equal(100.0, W(rm.HeatLoss.Doors), 3)
            Assert.Equal(142.857, W(rm.HeatLoss.Ceiling), 2)
            ' 3.57 ACH50 / 18.5 = 0.19297 ACH of 50 m³ = 2.6802 L/s; 1.2 × 1006 × 0.0026802 × 50 = 161.78 W.
            Assert.Equal(161.78, W(rm.InfiltrationLoss), 1)
            Assert.Equal(141.667 + 200 + 100 + 142.857 + 161.78, W(rm.HeatLoss.TotalSensible), 0)
            ' The house total is the sum of its one room.
            Assert.Equal(W(rm.HeatLoss.TotalSensible), W(b.HeatLoss.TotalSensible), 6)
            Assert.Equal(0.19297, b.InfiltrationHeatLoss.AirChanges, 4)
            Assert.Equal(50.0, b.DHTD.ConvertTo(UnitTemperatureDiff.Celcius), 6)
        End Sub

        <Fact>
        Public Sub PartitionsToConditionedSpaceAndExcludedSurfacesLoseNothing()
            Dim b = House()
            Dim rm = Room()
            rm.Ceilings(0).SpaceAbove = SpaceCondition.ConditionedHeated
            rm.Walls(0).HeatingOverrideTemp = 11.0 * UnitTemperature.Celcius
            rm.Floors.Add(New Floor With {.Area = 20.0 * UnitArea.Meters2, .SpaceBelow = SpaceCondition.Conditioned, .Construction = New BuildingRv("Floor", 2.0 * UnitRValue.RSI)})
            b.Floorplans.AddNew("Main").Rooms.Add(rm)

            Calculations.Calculate(b)

            Assert.Equal(0.0, W(rm.HeatLoss.Ceiling), 6)
            Assert.Equal(0.0, W(rm.HeatLoss.ExposedFloors), 6)
            ' Wall to an 11 °C space: ΔT 10 K. 8.5 × 10 / 3.
            Assert.Equal(28.333, W(rm.HeatLoss.AboveGradeWalls), 2)
            Assert.Equal(40.0, W(rm.HeatLoss.Windows), 3)
        End Sub

        <Fact>
        Public Sub RadiantFloorOverCrawlSpaceLosesFromTubingThroughResistanceBelow()
            Dim b = House()
            Dim rm = Room()
            rm.Floors.Add(New Floor With {.Area = 10.0 * UnitArea.Meters2, .SpaceBelow = SpaceCondition.Ventilated, .Construction = New BuildingRv("Floor", 2.0 * UnitRValue.RSI)})
            rm.Floors.Add(New Floor With {.Area = 10.0 * UnitArea.Meters2, .SpaceBelow = SpaceCondition.Ventilated, .IsRadiantHeated = True,
                          .RadiantTemperature = 41.0 * UnitTemperature.Celcius, .RvBelowTubing = 3.5 * UnitRValue.RSI, .Construction = New BuildingRv("Panel", 4.0 * UnitRValue.RSI)})
            b.Floorplans.AddNew("Main").Rooms.Add(rm)

            Calculations.Calculate(b)

            ' Plain floor: 10 × 50 / 2 = 250 W. Radiant: 10 × (41 + 29) / 3.5 = 200 W, a back loss out of the house.
            Assert.Equal(250.0, W(rm.HeatLoss.ExposedFloors), 3)
            Assert.Equal(200.0, W(rm.HeatLoss.FloorRadiantPanelLossExternal), 3)
            Assert.Equal(0.0, W(rm.HeatLoss.FloorRadiantPanelLossInternal), 6)
            ' The back loss is not part of what the room's own heating must make up.
            Assert.Equal(W(rm.HeatLoss.TotalSensibleForRadiantDesign) + 200.0, W(rm.HeatLoss.TotalSensible), 6)
        End Sub

        <Fact>
        Public Sub SlabEdgeLossIsFactorTimesPerimeterTimesDeltaT()
            Dim b = House()
            Dim rm As New Room With {.Area = 20.0 * UnitArea.Meters2, .AverageHeight = 2.5 * UnitLength.Meters}
            rm.SlabFloor = New SlabFloor With {.Area = 20.0 * UnitArea.Meters2, .ExposedLength = 9.0 * UnitLength.Meters,
                .IsRadiantHeated = True, .HeatedPortion = 0.5, .SlabTemperature = 35.0 * UnitTemperature.Celcius}
            b.Floorplans.AddNew("Main").Rooms.Add(rm)

            Calculations.CalculateFloorLoss(rm, b)

            ' Uninsulated edge F = 1.26 W/m·K. Unheated half: 1.26 × 9 × 0.5 × 50; heated half at 35 °C: 1.26 × 9 × 0.5 × 64.
            Assert.Equal(283.5, W(rm.SlabFloor.NonHeatedLoss), 3)
            Assert.Equal(362.88, W(rm.SlabFloor.HeatedPanelBackLoss), 3)
            Assert.Equal(283.5, W(rm.HeatLoss.Foundation), 3)

            ' Edge insulation of RSI 0.88 brings F to 0.87: the whole unheated slab loses 0.87 × 9 × 50.
            rm.SlabFloor.IsRadiantHeated = False
            rm.SlabFloor.SlabSettings = New CSAFoundationSettings With {.EdgeInsulation = 0.88 * UnitRValue.RSI}
            Calculations.CalculateSlabFloor(rm, b)
            Assert.Equal(391.5, W(rm.SlabFloor.NonHeatedLoss), 3)
            Assert.Equal(0.0, W(rm.SlabFloor.HeatedPanelBackLoss), 6)
        End Sub

        <Fact>
        Public Sub BasementWallAndFloorLossFollowGroundHeatFlowPaths()
            ' Wall from grade to 2 m, k = 1.4, R = 0.2/1.4 + 0.12: U = 2·1.4/(2π) · ln((2 + 0.23428)/0.23428) = 1.005 W/m²K.
            Assert.Equal(1.005, Calculations.BelowGradeWallU(0, 2.0, 1.4, 0.2 / 1.4 + 0.12), 3)

            Dim b = House()
            Dim rm As New Room With {.Area = 40.0 * UnitArea.Meters2, .AverageHeight = 2.5 * UnitLength.Meters}
            rm.BasementFloor = New BasementFloor With {.Area = 40.0 * UnitArea.Meters2, .ExposedLength = 10.0 * UnitLength.Meters,
                .DepthBelowGrade = 2.0 * UnitLength.Meters, .TotalHeight = 2.5 * UnitLength.Meters}
            b.Floorplans.AddNew("Basement").Rooms.Add(rm)

            Calculations.CalculateFloorLoss(rm, b)

            ' Below grade: 1.005 × (10 × 2) × (21 - 10) = 221.1 W; above grade: 10 × 0.5 × 50 / (0.26286 + 0.03) = 853.7 W.
            Assert.Equal(221.1 + 853.7, W(rm.BasementFloor.WallLoss), 0)
            ' Floor width 4 × 40 / 10 = 16 m, R = 0.1/1.4 + 0.16: U = 2·1.4/(16π) · ln((8 + 1 + 0.10298)/(1 + 0.10298)) = 0.1175; × 40 × 11.
            Assert.Equal(51.7, W(rm.BasementFloor.NonHeatedFloorLoss), 1)
            ' The foundation is the basement's walls and floor.
            Assert.Equal(W(rm.BasementFloor.WallLoss) + W(rm.BasementFloor.NonHeatedFloorLoss), W(rm.HeatLoss.Foundation), 6)

            ' A shallow water table wets the soil under the floor (k = 2.2): the floor loses more.
            Dim before = W(rm.BasementFloor.NonHeatedFloorLoss)
            b.WaterTable = WaterTableType.Shallow
            Calculations.CalculateBasementLoss(rm, b)
            Assert.True(W(rm.BasementFloor.NonHeatedFloorLoss) > before)
        End Sub

        <Fact>
        Public Sub ManualLoadReplacesConductionAndDuctsOutsideAddTheirShare()
            Dim b = House()
            Dim manualRoom = Room()
            manualRoom.ManualHeatLoss = 1000.0 * UnitPower.Watts
            Dim ducted = Room()
            ducted.IsAirHeated = True
            ducted.DuctLocation = DuctLocation.Attic
            b.Floorplans.AddNew("Main").Rooms.Add(manualRoom)
            b.Floorplans(0).Rooms.Add(ducted)

            Calculations.Calculate(b)

            Assert.Equal(1000.0, W(manualRoom.HeatLoss.TotalConductiveLessRadiantBackloss), 6)
            ' Bare ducts in the attic: 15 % of conduction (584.52 W) plus air leakage (161.78 W).
            Assert.Equal(0.15 * (584.524 + 161.78), W(ducted.HeatLoss.DuctLoad), 1)
            ducted.DuctInsulation = 1.0 * UnitRValue.RSI
            Calculations.Calculate(b)
            Assert.Equal(0.05 * (584.524 + 161.78), W(ducted.HeatLoss.DuctLoad), 1)
        End Sub

        <Fact>
        Public Sub WholeHeatedSlabLosesThroughItsEdgeAndIntoTheGround()
            ' 10 m × 10 m slab at 30 °C, -20 °C outside, 10 °C ground, k = 1 W/m·K, no insulation.
            Dim loc As New DesignLocation With {.OutdoorHeatingDesignTemp = -20.0 * UnitTemperature.Celcius}
            Dim Slab = Function(settings As CSAFoundationSettings, waterTable As Double) CSASlabCalculation.CalculateSlabHeating(
                loc, settings, 10.0 * UnitTemperature.Celcius, 1.0 * UnitThermalConductivity.k_SI, waterTable * UnitLength.Meters,
                100.0 * UnitArea.Meters2, 40.0 * UnitLength.Meters, 40.0 * UnitLength.Meters, 30.0 * UnitTemperature.Celcius, 21.0 * UnitTemperature.Celcius)
            Dim r = Slab(New CSASlabSettings, 10)
            ' Edge: 1.26 × 40 m × 50 K. Ground: width 4 × 100 / 40 = 10 m, R = 0.1/1.4 + 0.16 = 0.2314,
            ' c = kR/π = 0.07367, U = 2/(10π) × [ln(5 + c) - ln(c)] = 0.26944, × 100 m² × 20 K.
            Assert.Equal(2520.0, W(r.EdgeLoss), 3)
            Assert.Equal(538.87, W(r.GroundLoss), 1)
            Assert.Equal(3058.87, W(r.HeatLoad), 1)
            ' A water table within 2 m wets the soil: the ground loss rises.
            Assert.True(W(Slab(New CSASlabSettings, 1.5).GroundLoss) > 538.87)
            ' RSI 1.76 on the edge: F = 0.69.
            Assert.Equal(0.69 * 40 * 50, W(Slab(New CSASlabSettings With {.EdgeInsulation = 1.76 * UnitRValue.RSI}, 10).EdgeLoss), 3)
        End Sub

        <Fact>
        Public Sub HeatRecoveryVentilationLosesTheUnrecoveredShare()
            Dim b = House()
            b.VentilationHeating.VentilationMode = CSAVentilationMode.HRV
            b.VentilationHeating.HRVFlowRate = 30.0 * UnitVolumetricFlowRate.Liters_Per_s
            b.VentilationHeating.HRVSensibleEffectiveness = 75
            Dim rm = Room()
            b.Floorplans.AddNew("Main").Rooms.Add(rm)

            Calculations.Calculate(b)

            ' 1.2 × 1006 × 0.030 × 50 × (1 - 0.75) = 452.7 W, all of it on the house's only room.
            Assert.Equal(452.7, W(b.VentilationHeating.TotalLoad), 1)
            Assert.Equal(452.7, W(rm.VentilationLoss), 1)
            ' 30 L/s through the 50 m³ house: 30 × 3.6 / 50 = 2.16 air changes an hour.
            Assert.Equal(2.16, b.VentilationHeating.AirChanges, 6)

            b.VentilationHeating.HRVSensibleEffectiveness = 150
            Assert.Throws(Of InvalidOperationException)(Sub() Calculations.Calculate(b))
        End Sub
        <Fact>
        Public Sub ReportsSumAreaAndLossByConstructionAndGlazingByExposure()
            Dim b = House()
            Dim rm = Room()
            Dim second As New AboveGradeWall With {.Length = 4.0 * UnitLength.Meters, .Height = 2.5 * UnitLength.Meters, .Construction = rm.Walls(0).Construction}
            second.Windows.Add(New Window With {.Area = 1.0 * UnitArea.Meters2, .Construction = rm.Walls(0).Windows(0).Construction, .Exposure = Exposure.East})
            rm.Walls.Add(second)
            b.Floorplans.AddNew("Main").Rooms.Add(rm)

            Calculations.Calculate(b)

            Dim walls = b.Rooms.Walls.ConstructionsSummary
            Assert.Equal(1, walls.Count)
            ' 8.5 m² + (10 - 1) m², losing (8.5 + 9) × 50 / 3.
            Assert.Equal(17.5, walls(0).Area.ConvertTo(UnitArea.Meters2), 6)
            Assert.Equal(291.667, walls(0).HeatLoss.ConvertTo(UnitPower.Watts), 2)
            ' One glazing, two ways it faces: two lines.
            Dim glazing = b.Rooms.Windows.ConstructionsSummary
            Assert.Equal(2, glazing.Count)
            Assert.Equal(Exposure.East, CType(glazing(1), BuildingGlazingConstructionSummary).Exposure)
            Assert.Equal(100.0, glazing(1).HeatLoss.ConvertTo(UnitPower.Watts), 3)
        End Sub
        <Fact>
        Public Sub CoolingGainsAndZoneAirFlow()
            Dim b = House()
            b.DesignLocation.OutdoorCoolingDesignTemp = 31.0 * UnitTemperature.Celcius
            b.IndoorCoolingTemp = 24.0 * UnitTemperature.Celcius
            b.NumOfPersons = 2
            b.LatentGainMultiplier = 1.3
            b.CalculateAirFlowEnabled = True
            Dim rm = Room()
            rm.IsCooled = True
            rm.IsAirCooled = True
            rm.IsOccupiedAtPeakCooling = True
            rm.CoolingZone = "Z1"
            CType(rm.Walls(0).Windows(0).Construction, BuildingConstruction).SHGC = 0.5
            b.Floorplans.AddNew("Main").Rooms.Add(rm)

            Calculations.Calculate(b)
            Dim g = rm.HeatGain

            ' ΔT 7 K. North glass: 2 × 7 / 0.5 + 2 m² × 0.5 × 107.26 W/m² of sun.
            Assert.Equal(28.0 + 107.26, W(g.Windows), 1)
            Assert.Equal(19.833, W(g.AboveGradeWalls), 2)
            Assert.Equal(20.0, W(g.Ceiling), 3)
            ' 2.6802 L/s of leakage at 7 K; two occupants at 75 W.
            Assert.Equal(22.65, W(g.Infiltration), 1)
            Assert.Equal(150.0, W(g.InternalLoad), 6)
            Assert.Equal(361.74, W(g.TotalSensible), 0)
            ' Latent factor 1.3: 30 % of the sensible gain.
            Assert.Equal(0.3 * W(g.TotalSensible), W(g.LatentGain), 6)
            ' Supply air to carry the sensible gain at an 11 K drop: 361.74 / (1207.2 × 11) m³/s.
            Dim zone = b.CoolingZones(0)
            Assert.Equal("Z1", zone.Name)
            Assert.Equal(27.24, zone.CoolingAirFlow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 1)
            Assert.Equal(W(g.TotalLoad), W(b.LoadResult().HeatGain.TotalLoad), 6)
        End Sub
        <Fact>
        Public Sub ConversionFromF280_90AndInputChecks()
            Dim partDepth As New Belderio.HeatLoss.CSA.CSABasement With {.BasementTable = Belderio.HeatLoss.CSA.CSABasementTable.FromName("8C"), .WallInsulation = 10.0 * UnitRValue.R}
            Dim converted = CSA2012Converter.BasementSettings(partDepth)
            Assert.Equal(10.0, converted.WallInsulation.ConvertTo(UnitRValue.R), 6)
            Assert.Equal(0.6, converted.InsulationDepth.ConvertTo(UnitLength.Meters), 6)
            Dim wholeSlab As New Belderio.HeatLoss.CSA.CSASlab With {.SlabTable = Belderio.HeatLoss.CSA.CSABasementTable.FromName("9C"), .Insulation = 5.0 * UnitRValue.R}
            Assert.Equal(5.0, CSA2012Converter.BasementSettings(wholeSlab).FloorInsulation.ConvertTo(UnitRValue.R), 6)
            Dim aim = CSA2012Converter.InfiltrationSettings(New Belderio.HeatLoss.CSA.CSAInfiltrationSettings With {
                .BuildingCategory = Belderio.HeatLoss.CSA.CSABuildingCategory.Loose, .StoreyCategory = Belderio.HeatLoss.CSA.CSAStoreyCategory.Two,
                .ExposureCategory = Belderio.HeatLoss.CSA.CSAExposureCategory.Sheltered})
            ' Loose two storey sheltered: 4.55 / (14.8 × 1.2).
            Assert.Equal(4.55 / (14.8 * 1.2), aim.DesignAirChanges, 6)
            ' A middle row house shares its side walls: × 0.7.
            aim.ProjectBuildingType = AIM2.AIM2Settings.BuildingType.RowMiddle
            Assert.Equal(0.7 * 4.55 / (14.8 * 1.2), aim.DesignAirChanges, 6)

            Dim b = House()
            b.DesignLocation.OutdoorCoolingDesignTemp = Nothing
            Dim rm = Room()
            rm.IsCooled = True
            rm.Walls(0).Doors(0).Construction = Nothing
            b.Floorplans.AddNew("Main").Rooms.Add(rm)
            Dim report = CSAValidationReports.ValidationReport(b)
            Dim problems = report.Items.Select(Function(i) CStr(i.Value)).ToList
            Assert.Contains("A door has no construction", problems)
            Assert.Contains("A window has no SHGC for the cooling load", problems)
            Assert.Contains("Cooled, but the location has no cooling design temperature", problems)
            Assert.Equal(3, problems.Count)
        End Sub

        <Fact>
        Public Sub FoundationLossOfABasementFromItsMeasures()
            ' 100 m² basement, 40 m around, 10 m of it exposed; 2 m deep, 2.5 m high with 1 m² of window; bare concrete;
            ' 20 °C inside, -20 °C outside, soil at 10 °C of k 1.4. Walls: U 1.00497 × 2 m × 10 m × 10 K = 201.0 W below
            ' grade, 4 m² × 40 K / 0.29286 = 546.3 W above. Floor of width 10 m: U 0.152465 × 100 m² × 10 K = 152.5 W.
            Dim loc As New DesignLocation With {.OutdoorHeatingDesignTemp = -20.0 * UnitTemperature.Celcius}
            Dim run = Function(waterTable As Measure(Of UnitLength)) CSABasementCalculation.CalculateFoundationHeating(loc, Nothing, 10.0 * UnitTemperature.Celcius, 1.4 * UnitThermalConductivity.k_SI,
                waterTable, 100.0 * UnitArea.Meters2, 10.0 * UnitLength.Meters, 40.0 * UnitLength.Meters, 2.0 * UnitLength.Meters, 2.5 * UnitLength.Meters,
                1.0 * UnitArea.Meters2, UnitArea.Zero, Nothing, 20.0 * UnitTemperature.Celcius)
            Dim r = run(10.0 * UnitLength.Meters)
            Assert.Equal(201.0 + 546.34, r.WallLoss.ConvertTo(UnitPower.Watts), 1)
            Assert.Equal(152.46, r.FloorLoss.ConvertTo(UnitPower.Watts), 1)
            Assert.Equal(899.8, r.HeatLoad.ConvertTo(UnitPower.Watts), 1)
            ' A shallow water table wets the soil under the floor (k 2.2): 233.6 W.
            Assert.Equal(233.64, run(2.0 * UnitLength.Meters).FloorLoss.ConvertTo(UnitPower.Watts), 1)
        End Sub

        <Fact>
        Public Sub SummaryPageTotalsTheLossAndGivesItPerFloorArea()
            ' 1000 W of walls and 500 W of windows, less 300 W of internal gains: 1200 W over 40 m² = 30.0 W/m².
            Dim loss As New CSALoad With {.AboveGradeWalls = 1000.0 * UnitPower.Watts, .Windows = 500.0 * UnitPower.Watts, .InternalLoad = 300.0 * UnitPower.Watts, .FloorArea = 40.0 * UnitArea.Meters2}
            Dim html = CSASummaryHtmlBuilder.BuildText(New CSALoadResult(loss, New CSALoad With {.IsGain = True}),
                New MeasureTemplate(Of UnitPower)(UnitPower.Watts, "0"), New MeasureTemplate(Of UnitArea)(UnitArea.Meters2, "0"))
            Assert.Contains("<td>Total</td><td class='right'>1200</td>", html)
            Assert.Contains("heat loss 30.0 ", html)
            ' Rooms add up part by part: 200 + 100 W of windows less 50 W of internal gains.
            Dim rooms As New RoomCollection From {New Room With {.HeatLoss = New CSALoad With {.Windows = 200.0 * UnitPower.Watts}},
                                                  New Room With {.HeatLoss = New CSALoad With {.Windows = 100.0 * UnitPower.Watts, .InternalLoad = 50.0 * UnitPower.Watts}}}
            Assert.Equal(250.0, rooms.LoadResult.Heatloss.TotalLoad.ConvertTo(UnitPower.Watts), 6)
        End Sub

        <Fact>
        Public Sub ValidationReportPassesItsBaselineCases()
            Dim report = CSAValidationTests.BaselineTestReport()
            Assert.Equal("CSA validation: all cases pass", report.Title)
            Assert.Equal(3, report.Items.Count)
        End Sub
    End Class
End Namespace
