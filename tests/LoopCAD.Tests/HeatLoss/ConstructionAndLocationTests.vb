' Exercises the heat-loss library through xUnit facts that build their inputs in place and check
' the results against figures worked by hand in the comments. Construction and framed-layer facts
' check resistances in series and side by side. The location facts read the shipped climate lists,
' derive pressure and humidity ratio, and parse text lines. The CSA and ASHRAE facts check
' air-change, ventilator, ground and leakage-area losses, and the rest cover summaries, heating
' types, basement wall codes and dew points. One fact writes user constructions to a fresh
' temporary folder and removes it afterward.
Imports Belderio.Units
Imports Belderio.HeatLoss

Namespace HeatLoss

    ''' <summary>Constructions built from layers, the shipped design locations, and the CSA F280-90 air losses.</summary>
    Public Class ConstructionAndLocationTests

        <Fact>
        Public Sub ConstructionResistanceIsFilmsPlusLayersInSeries()
            ' 90 mm of k 0.04 insulation (2.25) + 12.7 mm board given as RSI 0.08, films 0.12 and 0.03.
            Dim insulation As New BuildingLayerMaterial(New BuildingMaterial("Batt", 0.04 * UnitThermalConductivity.k_SI), 90 * UnitLength.mm)
            Dim board As New BuildingLayerSimple("Gypsum", 12.7 * UnitLength.mm, 0.08 * UnitRValue.RSI)
            ' The two film resistances are given before the layers, and the assertions below take
            ' films and both layers to add in series.
            Dim wall As New BuildingConstruction("Wall", StructureConstructionTypes.Wall, 0.12 * UnitRValue.RSI, 0.03 * UnitRValue.RSI, insulation, board)

            ' The four parts add to exactly 2.48 RSI (2.25 + 0.08 + 0.12 + 0.03), so six decimals
            ' leave no room for any other resistance.
            Assert.Equal(2.48, wall.Rv.ConvertTo(UnitRValue.RSI), 6)
            Assert.Equal(1 / 2.48, wall.U_Value.ConvertTo(UnitUValue.USI), 6)
            ' 10 m² at ΔT 40 K: 10 × 40 / 2.48.
            Assert.Equal(161.29, wall.Heatloss(10.0 * UnitArea.Meters2, 40.0 * UnitTemperatureDiff.Celcius).ConvertTo(UnitPower.Watts), 2)

            ' A material known by a sample's R: R-5 per inch gives k = 0.0254 m / 0.8806 RSI.
            Dim foam As New BuildingMaterial("Foam", 5.0 * UnitRValue.R, 1 * UnitLength.Inches)
            ' The layer derives its R from the material's k and its own thickness, so twice the
            ' sample's inch doubles R 5 to R 10.
            Assert.Equal(10.0, New BuildingLayerMaterial(foam, 2 * UnitLength.Inches).Rv.ConvertTo(UnitRValue.R), 6)

            ' Setting the overall R (as for glazing) drops the layers; a U value sets R = 1 / U.
            Dim copy = wall.Clone
            ' On the clone, U 2.0 USI gives 1 / 2.0 = 0.5 RSI and empties its layer list.
            copy.U_Value = 2.0 * UnitUValue.USI
            Assert.Equal(0.5, copy.Rv.ConvertTo(UnitRValue.RSI), 6)
            Assert.Equal(0, copy.Layers.Count)
            ' The original still has its layers and 2.48 RSI, so changing the clone does not reach
            ' the wall it came from.
            Assert.Equal(2.48, wall.Rv.ConvertTo(UnitRValue.RSI), 6)
            ' IsEqualTo compares content, and the changed R makes the two differ.
            Assert.False(copy.IsEqualTo(wall))
        End Sub

        <Fact>
        Public Sub FramedLayerConductsThroughMembersAndBaysSideBySide()
            ' 9.25 in joists, 1.5 in wide at 16 in (f = 0.09375, k 0.12: R = 0.23495 / 0.12 = 1.958)
            ' filled with an RSI 5.28 batt: 1 / (0.09375 / 1.958 + 0.90625 / 5.28) = 4.555.
            Dim joists As New FramedLayer With {.Name = "Joists", .Thickness = 9.25 * UnitLength.Inches}
            ' The framed layer takes its bay fill from InsideLayer. With fill as thick as the
            ' joists, the bay path is the batt alone.
            joists.InsideLayer.Layers.Add(New BuildingLayerSimple("Insulation", 9.25 * UnitLength.Inches, 5.28 * UnitRValue.RSI))
            ' 0.09375 / 1.958 = 0.04788 and 0.90625 / 5.28 = 0.17164; their sum is 0.21952, and
            ' its reciprocal rounds to 4.555.
            Assert.Equal(4.555, joists.Rv.ConvertTo(UnitRValue.RSI), 3)
            ' A thinner RSI 2 batt leaves an air gap (RSI 0.18) in the bays: 1 / (0.04788 + 0.90625 / 2.18) = 2.157.
            joists.InsideLayer.Layers(0) = New BuildingLayerSimple("Insulation", 3.5 * UnitLength.Inches, 2.0 * UnitRValue.RSI)
            ' Item 0 is replaced rather than a layer added, so there is still one fill. The 5.75
            ' in the thinner batt leaves open is what brings in the air gap.
            Assert.Equal(2.157, joists.Rv.ConvertTo(UnitRValue.RSI), 3)
            ' The panel assembly finds its joists and the insulation in them by name.
            Dim assembly As New BuildingCompositeLayer
            assembly.Layers.Add(New BuildingLayerSimple("Subfloor", 0.75 * UnitLength.Inches, 0.16 * UnitRValue.RSI))
            assembly.Layers.Add(joists)
            ' Same checks identity: JoistLayer hands back the FramedLayer instance that was added,
            ' so edits through the assembly reach the joists.
            Assert.Same(joists, assembly.JoistLayer)
            ' The lookup uses lower case but the layer was named Insulation, so FindLayerByName
            ' ignores case. It finds the 2.0 RSI fill set above.
            Assert.Equal(2.0, assembly.JoistLayer.InsideLayer.Layers.FindLayerByName("insulation").Rv.ConvertTo(UnitRValue.RSI), 9)
        End Sub

        <Fact>
        Public Sub LocationsComeFromTheShippedFileBySource()
            ' The name is given in lower case and still yields exactly one ASHRAE entry.
            Dim chicago = Belderio.HeatLoss.ASHRAE.ClimateData.Locations().FilterByCity("chicago")
            Assert.Equal(1, chicago.Count)
            Assert.Equal(-4.0, chicago(0).OutdoorHeatingDesignTemp.ConvertTo(UnitTemperature.Fahernheit), 6)
            Assert.Equal("IL", chicago(0).ProvState)
            ' Altitude is stored as a length measure and read back here in feet.
            Assert.Equal(673.0, chicago(0).Altitude.ConvertTo(UnitLength.Feet), 6)

            Dim mj = Belderio.HeatLoss.ManualJ.ClimateData2014.Locations()
            ' Every Manual J 2014 location carries that list's own Source value.
            Assert.All(mj, Sub(l) Assert.Equal(Belderio.HeatLoss.ManualJ.ClimateData2014.Source, l.Source))
            ' The list is indexed by location ID, and the Phoenix entry has the high daily range.
            Assert.Equal(Belderio.HeatLoss.ManualJ.DailyRange.High, mj("MJ14-AZ-PHOENIX").MJDailyRange)
            ' An unknown ID throws KeyNotFoundException rather than returning Nothing.
            Assert.Throws(Of KeyNotFoundException)(Function() mj("NOWHERE"))
            ' The CSA 2012 list carries a permafrost flag, and Yellowknife has it set.
            Assert.True(Belderio.HeatLoss.CSA2012.CSA2012Data.Locations().FilterByCity("Yellowknife")(0).Permafrost)

            ' Another source's Denver maps to this list's Denver; a city the list lacks falls back.
            Dim asDenver = Belderio.HeatLoss.ASHRAE.ClimateData.Locations().FilterByCity("Denver")(0).CreateCustom("User")
            ' CreateCustom copies the location under the source name User and marks the copy as
            ' custom.
            Assert.True(asDenver.IsCustomLocation)
            ' The Manual J Denver is still found from the custom copy, so the match does not need
            ' the location to come from the Manual J list.
            Assert.Equal("MJ14-CO-DENVER", mj.SafeFindEquivalentLocation(asDenver, "Chicago").ID)
            Dim winnipeg = Belderio.HeatLoss.CSA2012.CSA2012Data.Locations().FilterByCity("Winnipeg")(0)
            ' The Manual J list has no Winnipeg, so the fallback city Chicago is returned instead
            ' of an error.
            Assert.Equal("MJ14-IL-CHICAGO", mj.SafeFindEquivalentLocation(winnipeg, "Chicago").ID)
        End Sub

        <Fact>
        Public Sub LocationPressureHumidityRatioAndCountry()
            ' Standard atmosphere at 1500 m: 101.325 × (1 - 2.25577e-5 × 1500)^5.2559 = 84.556 kPa.
            Dim high As New DesignLocation With {.Altitude = 1500.0 * UnitLength.Meters, .ProvState = "AB"}
            ' 1 − 2.25577e-5 × 1500 = 0.96616; raised to 5.2559 that is 0.83450, and × 101.325
            ' gives 84.556 kPa.
            Assert.Equal(84.556, high.StandardPressure.ConvertTo(UnitPressure.kPa), 3)
            ' Country follows from ProvState: AB gives Canada here and TX gives USA below.
            Assert.Equal("Canada", high.Country)
            ' 35 °C dry bulb / 25 °C wet bulb at sea level: pws(25) = 3.160 kPa, Ws = 0.02002,
            ' W = ((2501 - 2.326 × 25) × 0.02002 - 1.006 × 10) / (2501 + 1.86 × 35 - 4.186 × 25) = 0.01578.
            Dim hot As New DesignLocation With {.Altitude = 0.0 * UnitLength.Meters, .ProvState = "TX",
                .OutdoorCoolingDesignTemp = 35.0 * UnitTemperature.Celcius, .WetBulb = 25.0 * UnitTemperature.Celcius}
            ' The numerator is 2442.85 × 0.02002 − 10.06 = 38.85 and the denominator is 2461.45,
            ' giving 0.01578. At altitude 0 the pressure is 101.325 kPa.
            Assert.Equal(0.01578, hot.HumidityRatio, 5)
            Assert.Equal("USA", hot.Country)
            ' high has no cooling dry bulb or wet bulb, and its humidity ratio comes out 0 instead
            ' of failing.
            Assert.Equal(0.0, high.HumidityRatio, 9)
        End Sub

        <Fact>
        Public Sub LocationLinesAreParsedAndBadLinesRejected()
            ' Parse skips the line starting with # and reads one location from the 14
            ' comma-separated fields. Empty fields come back as Nothing for Altitude and
            ' OutdoorCoolingDesignTemp.
            Dim parsed = DesignLocationData.Parse("# comment" & vbLf & "User,U1,Town,ST,45.5,,10,,,L,50,,,0" & vbLf)
            Assert.Equal(1, parsed.Count)
            Assert.Null(parsed(0).Altitude)
            Assert.Null(parsed(0).OutdoorCoolingDesignTemp)
            Assert.Equal(45.5, parsed(0).Latitude, 6)
            ' A line of only five fields raises FormatException rather than yielding a partly
            ' filled location.
            Assert.Throws(Of FormatException)(Function() DesignLocationData.Parse("User,U1,Town,ST,45.5"))
            ' A latitude that is not a number is rejected the same way.
            Assert.Throws(Of FormatException)(Function() DesignLocationData.Parse("User,U1,Town,ST,x,,10,,,L,50,,,0"))
            ' The tenth field accepts L but not Q.
            Assert.Throws(Of FormatException)(Function() DesignLocationData.Parse("User,U1,Town,ST,45,,10,,,Q,50,,,0"))
        End Sub

        <Fact>
        Public Sub CSA90AirLeakageAndVentilatorLoss()
            ' The same 40 K difference serves the air-change loss and the ventilator loss.
            Dim dt = 40.0 * UnitTemperatureDiff.Celcius
            ' 100 m² × 2.44 m = 244 m³ at 0.35 ACH = 23.722 L/s; 1.2 × 1006 × 0.023722 × 40 = 1145.5 W.
            Dim loss = Belderio.HeatLoss.CSA.CSAInfiltration.InfiltrationLoss(100.0 * UnitArea.Meters2,
                Belderio.HeatLoss.CSA.CSABuildingCategory.Average, Belderio.HeatLoss.CSA.CSAExposureCategory.Normal,
                Belderio.HeatLoss.CSA.CSAStoreyCategory.One, Belderio.HeatLoss.CSA.CSABuildingType.Detached, dt)
            ' Average, normal, one storey and detached give 0.35 ACH unchanged, as the row-house
            ' product below shows that these factors act as multipliers.
            Assert.Equal(1145.5, loss.ConvertTo(UnitPower.Watts), 1)
            ' An exposed two storey row house: 0.35 × 1.2 × 1.1 × 0.7.
            Assert.Equal(0.3234, Belderio.HeatLoss.CSA.CSAInfiltration.DesignAirChanges(Belderio.HeatLoss.CSA.CSABuildingCategory.Average,
                Belderio.HeatLoss.CSA.CSAExposureCategory.Exposed, Belderio.HeatLoss.CSA.CSAStoreyCategory.Two, Belderio.HeatLoss.CSA.CSABuildingType.Row), 6)

            ' 50 L/s at 70 % (as a fraction or a percent): 1.2 × 1006 × 0.05 × 40 × 0.3 = 724.3 W.
            Dim flow = 50.0 * UnitVolumetricFlowRate.Liters_Per_s
            ' 1.2 × 1006 × 0.05 = 60.36 W/K, × 40 K = 2414.4 W, and the 0.3 left unrecovered gives
            ' 724.32 W.
            Assert.Equal(724.32, Belderio.HeatLoss.CSA.CSAInfiltration.MechanicalHeatLoss(flow, dt, 0.7).ConvertTo(UnitPower.Watts), 2)
            ' 70 gives the same loss as 0.7, so a value above 1 is read as a percent.
            Assert.Equal(724.32, Belderio.HeatLoss.CSA.CSAInfiltration.MechanicalHeatLoss(flow, dt, 70).ConvertTo(UnitPower.Watts), 2)
            ' 150 percent is out of range and throws.
            Assert.Throws(Of ArgumentOutOfRangeException)(Function() Belderio.HeatLoss.CSA.CSAInfiltration.MechanicalHeatLoss(flow, dt, 150))
        End Sub
        <Fact>
        Public Sub UserConstructionsAreKeptPerKindInTheSettingsFolder()
            ' The GUID name gives a folder that no other run uses, and the Finally block removes
            ' it even when an assertion fails.
            Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "hl-" & Guid.NewGuid.ToString("N"))
            Try
                ' BuildingRv carries only an overall R. StructureType decides which kind it is
                ' filed under when saved.
                Dim wall As New BuildingRv("My wall", 23.5 * UnitRValue.R) With {.StructureType = StructureConstructionTypes.Wall}
                Belderio.Heatloss.UI.HeatlossConstructionSelectionControls.SaveUserConstruction(folder, wall)

                Dim walls = Belderio.Heatloss.UI.HeatlossConstructionSelectionControls.LoadUserConstructions(folder, StructureConstructionTypes.Wall)
                Assert.Equal(1, walls.Count)
                Assert.Equal("My wall", walls(0).Name)
                Assert.Equal(23.5, walls(0).Rv.ConvertTo(UnitRValue.R), 9)
                ' Loading doors from the same folder finds nothing, so the saved wall is kept
                ' apart by kind.
                Assert.Empty(Belderio.Heatloss.UI.HeatlossConstructionSelectionControls.LoadUserConstructions(folder, StructureConstructionTypes.Door))
                ' Every kind of element has choices of that kind.
                Dim controls As New Belderio.Heatloss.UI.ManualJHeatlossConstructionSelectionControls
                ' Assert.All also passes on an empty list, so this checks the kind and cooling
                ' data of whatever windows are offered, not that any exist.
                Assert.All(controls.GetConstructions(StructureConstructionTypes.Window), Sub(c) Assert.True(c.HasCoolingData AndAlso c.StructureType = StructureConstructionTypes.Window))
            Finally
                ' The delete is recursive, so whatever the save wrote inside goes with the folder.
                If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
            End Try
        End Sub
        <Fact>
        Public Sub CSA90BasementAndSlabLossesAlongGroundPaths()
            Dim depth = 6.0 * UnitLength.Feet
            Dim length = 30.0 * UnitLength.Feet
            Dim soil = 50.0 * UnitTemperature.Fahernheit
            Dim room = 70.0 * UnitTemperature.Fahernheit
            ' Each configuration is run over 30 ft of 6 ft deep wall at 20 °F between room and
            ' soil, with the last argument held at 1.0, and the result is read in Btu/h.
            Dim Loss = Function(b As Belderio.HeatLoss.CSA.CSABasement) b.CalculateWallLoss(depth, length, soil, room, 1.0).ConvertTo(UnitPower.Btu_per_Hour)

            ' Uninsulated (8A), R 2.03: 2·0.8/π · ln((6 + 1.0339)/1.0339) = 0.9766 Btu/h·ft·°F; × 30 ft × 20 °F.
            Dim bare As New Belderio.HeatLoss.CSA.CSABasement
            ' ln 6.8033 = 1.9174 and 1.6 / π = 0.5093 give 0.9766; × 30 ft × 20 °F = 585.9.
            Assert.Equal(585.9, Loss(bare), 0)
            ' Inside R-10 full depth (8B): c = 6.1268, 0.3477 Btu/h·ft·°F.
            Dim full As New Belderio.HeatLoss.CSA.CSABasement With {.BasementTable = Belderio.HeatLoss.CSA.CSABasementTable.FromName("8B"), .WallInsulation = 10.0 * UnitRValue.R}
            ' 0.3477 × 600 = 208.6, about 36 % of the bare wall's loss.
            Assert.Equal(208.6, Loss(full), 0)
            ' R-10 to 0.6 m only (8C): insulated top 1.97 ft plus the bare rest.
            Dim part As New Belderio.HeatLoss.CSA.CSABasement With {.BasementTable = Belderio.HeatLoss.CSA.CSABasementTable.FromName("8C"), .WallInsulation = 10.0 * UnitRValue.R}
            ' 345.3 falls between the full-depth 208.6 and the bare 585.9.
            Assert.Equal(345.3, Loss(part), 0)
            ' Insulation given for a configuration without any counts for nothing.
            Dim ignored As New Belderio.HeatLoss.CSA.CSABasement With {.WallInsulation = 10.0 * UnitRValue.R}
            ' The default table stays uninsulated, so the R value set on it leaves the loss at the
            ' bare figure.
            Assert.Equal(585.9, Loss(ignored), 0)

            ' 20 × 20 ft slab (9A): U = 2·0.8/(40π) · ln((20 + 0.3361)/0.3361) = 0.05224; × 400 ft² × 20 °F.
            Dim slab As New Belderio.HeatLoss.CSA.CSASlab
            ' ln 60.51 = 4.103 and 1.6 / (40π) = 0.01273 give 0.05224. Times 400 ft² × 20 °F that
            ' is 417.9.
            Assert.Equal(417.9, slab.CalculateSlabLoss(80.0 * UnitLength.Feet / 2, 400.0 * UnitArea.Feet2, soil, room, 1.0).ConvertTo(UnitPower.Btu_per_Hour), 0)
            ' Saved and restored, a slab keeps its table and insulation.
            Dim insulated As New Belderio.HeatLoss.CSA.CSASlab With {.SlabTable = Belderio.HeatLoss.CSA.CSABasementTable.FromName("9C"), .Insulation = 5.0 * UnitRValue.R}
            Dim copy As New Belderio.HeatLoss.CSA.CSASlab
            ' RestoreState on a default slab takes the saved table and insulation. Comparing the
            ' saved states then checks everything saved at once.
            copy.RestoreState(insulated.SaveState)
            Assert.Equal("9C", copy.SlabTable.TableName)
            Assert.True(copy.SaveState.IsEqualTo(insulated.SaveState))
            ' A default slab saves a different state, so IsEqualTo does tell the two apart.
            Assert.False(copy.SaveState.IsEqualTo(slab.SaveState))
        End Sub
        <Fact>
        Public Sub ASHRAELeakageAreaInfiltrationAndItsLoad()
            ' Items(1) is the second row of the leakage-area table, which the hand figure takes as
            ' 1.4 cm²/m².
            Dim average = Belderio.HeatLoss.ASHRAE.UnitLeakage.UnitLeakageAreaItem.Items(1)
            ' 200 m² × 1.4 cm²/m² = 280 cm²; one storey at ΔT 40 K and 6.7 m/s: √(0.000145 × 40 + 0.000246 × 6.7²) = 0.12978.
            Dim flow = Belderio.HeatLoss.ASHRAE.ASHRAEInfiltration.InfiltrationFlowRate(200.0 * UnitArea.Meters2, average, 0, 40.0 * UnitTemperatureDiff.Celcius, 2.5 * UnitLength.Meters)
            ' 280 cm² × 0.12978 = 36.34 L/s.
            Assert.Equal(36.338, flow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 2)

            Dim place As New DesignLocation With {.OutdoorHeatingDesignTemp = -19.0 * UnitTemperature.Celcius}
            Dim room = 21.0 * UnitTemperature.Celcius
            ' Nothing for the ventilation data leaves plain infiltration, and 0.4 is the indoor
            ' relative humidity used for the latent part.
            Dim plain = Belderio.HeatLoss.ASHRAE.ASHRAEInfiltration.CalculateInfiltration(flow, Nothing, room, 0.4, place)
            ' 36.34 L/s × 40 K = 1453.5, and 1754.7 W over that is about 1.207 W per L/s·K.
            Assert.Equal(1754.7, plain.SensibleHeatloss.ConvertTo(UnitPower.Watts), 0)
            ' Humidifying to 40 % at 21 °C from saturation at -19 °C: ΔW = 0.005454.
            Assert.Equal(594.8, plain.LatentHeatloss.ConvertTo(UnitPower.Watts), 0)

            ' A 75 % ventilator of 30 L/s and 20 L/s of plain exhaust: √(36.34² + 20²) + 30 × 0.25 L/s.
            Dim vent As New MechanicalVentilationData With {.HRVCapacity = 30.0 * UnitVolumetricFlowRate.Liters_Per_s, .HRVSensibleEfficiency = 75,
                .OtherExhaustAirFlow = 20.0 * UnitVolumetricFlowRate.Liters_Per_s}
            Dim withVent = Belderio.HeatLoss.ASHRAE.ASHRAEInfiltration.CalculateInfiltration(flow, vent, room, 0.4, place)
            ' The reported flow is √(1320.5 + 400) = 41.48 L/s. The ventilator's 7.5 L/s is not
            ' part of it.
            Assert.Equal(41.478, withVent.InfiltrationFlowRate.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s), 2)
            ' The sensible loss uses 41.48 + 7.5 = 48.98 L/s at 1.207 W per L/s·K × 40 K, which is
            ' 2365 W.
            Assert.Equal(2365.0, withVent.SensibleHeatloss.ConvertTo(UnitPower.Watts), 0)
        End Sub
        <Fact>
        Public Sub SummariesAddUpByPartAndPerArea()
            Dim a As New HeatlossSummary With {.Area = 20.0 * UnitArea.Meters2, .WallLoss = 500.0 * UnitPower.Watts, .InfiltrationLoss = 300.0 * UnitPower.Watts,
                .RadiantHeatingLoad = 800.0 * UnitPower.Watts, .RoomTemperature = 21.0 * UnitTemperature.Celcius}
            a.HeatingTypeList.Add(HeatingType.Radiant)
            Dim b As New HeatlossSummary With {.Area = 30.0 * UnitArea.Meters2, .InteriorArea = 30.0 * UnitArea.Meters2, .WindowLoss = 400.0 * UnitPower.Watts,
                .ForcedAirLoad = 400.0 * UnitPower.Watts, .RoomTemperature = 18.0 * UnitTemperature.Celcius}
            b.HeatingTypeList.Add(HeatingType.ForcedAir)
            Dim zone As New HeatlossSummary
            ' Add folds each summary's losses, loads, areas, heating types and temperature into
            ' zone, which started empty.
            zone.Add(a)
            zone.Add(b)

            ' The conductive part is the walls and windows, 500 + 400, and the total adds a's 300
            ' of infiltration.
            Assert.Equal(900.0, zone.TotalConductiveHeatloss.ConvertTo(UnitPower.Watts), 6)
            Assert.Equal(1200.0, zone.TotalHeatloss.ConvertTo(UnitPower.Watts), 6)
            ' The loads, 800 radiant and 400 forced air, also come to 1200.
            Assert.Equal(1200.0, zone.TotalLoad.ConvertTo(UnitPower.Watts), 6)
            ' Per area over the interior area where one is given (30 m²), else the area.
            Assert.Equal(40.0, zone.UnitLoss.ConvertTo(UnitPowerFlux.Watts_Per_m2), 6)
            ' a has no interior area, so its 300 W is spread over its 20 m²: 15.
            Assert.Equal(15.0, a.InfiltrationLossUnit.ConvertTo(UnitPowerFlux.Watts_Per_m2), 6)
            ' The heating types are joined in the order the summaries were added.
            Assert.Equal("Radiant, Forced Air", zone.HeatingType)
            Assert.True(zone.IsMultipleRoomTemp)
            ' With rooms at 21 and 18 °C there is no single room temperature, so it is Nothing.
            Assert.Null(zone.RoomTemperature)
            Assert.Equal(2, zone.Count)

            zone.Clear()
            ' Clear resets the totals as well as the heating type list.
            Assert.Equal(0.0, zone.TotalHeatloss.ConvertTo(UnitPower.Watts), 9)
            Assert.Empty(zone.HeatingTypeList)
        End Sub

        <Fact>
        Public Sub HeatingTypesMatchByIDAndBasementWallsAreNumberedByInsulation()
            ' Same ID in any case is the same type; Nothing matches only Nothing.
            Assert.True(HeatingType.FromID("radiant") = HeatingType.Radiant)
            Assert.True(HeatingType.Radiant <> HeatingType.ForcedAir)
            ' The = and <> operators take Nothing on either side without throwing.
            Assert.True(HeatingType.Radiant <> Nothing)
            Assert.True(CType(Nothing, HeatingType) = Nothing)

            ' R-11.4 falls in the R-8 to R-13 band: 15C; a numbered wall keeps its number; bare concrete is 15A.
            Dim wall As New ManualJ.JWallBelowGradeConstruction With {.Name = "8 in concrete + R-10 board", .Rv = 11.4 * UnitRValue.R}
            ' Validate gives the wall an MJCode from its R value, and R 11.4 falls in the 15C
            ' band.
            ManualJ.ConstructionData.Assemblies.BasementWalls.BasementWalls.Validate(wall)
            Assert.Equal("15C", wall.MJCode)
            wall.Rv = 1.0 * UnitRValue.R
            ManualJ.ConstructionData.Assemblies.BasementWalls.BasementWalls.Validate(wall)
            ' R 1.0 alone maps to 15A, as the next line shows, yet the wall keeps 15C.
            Assert.Equal("15C", wall.MJCode)
            Assert.Equal("15A", ManualJ.ConstructionData.Assemblies.BasementWalls.BasementWalls.MJCodeFor(1.0))
            ' R 15 is past the R-13 top of the 15C band and maps to 15D.
            Assert.Equal("15D", ManualJ.ConstructionData.Assemblies.BasementWalls.BasementWalls.MJCodeFor(15.0))
        End Sub

        <Fact>
        Public Sub DewPointOfMoistAir()
            ' 24 °C at 50 %: γ = ln 0.5 + 17.62 × 24 / 267.12 = 0.88996; Td = 243.12 γ / (17.62 − γ) = 12.93 °C. Saturated air is at its dew point.
            Assert.Equal(12.93, ASHRAE.MoistAirProperties.DewPoint(24.0 * UnitTemperature.Celcius, 50).ConvertTo(UnitTemperature.Celcius), 2)
            ' At 100 % ln 1 is 0, so γ = 17.62 T / (243.12 + T), and the formula gives back T
            ' itself: 75 °F stays 75.
            Assert.Equal(75.0, ASHRAE.MoistAirProperties.DewPoint(75.0 * UnitTemperature.Fahernheit, 100).ConvertTo(UnitTemperature.Fahernheit), 6)
            ' 0 % has no logarithm, and DewPoint returns Nothing instead.
            Assert.Null(ASHRAE.MoistAirProperties.DewPoint(24.0 * UnitTemperature.Celcius, 0))
        End Sub
    End Class
End Namespace
