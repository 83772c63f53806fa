' Converts a drawn building document into a Manual J building model, runs the load calculation on
' it, and writes room and surface results back onto the drawing objects. CalculateLoad keeps the
' model on the document and calls DoLoadCalculation only when none is stored. DoLoadCalculation
' runs ManualHeatlossMethod, then ConvertToMJ, then JLoadCalculation.Calculate, and then copies
' the results back. ConvertToMJ runs ValidateMJConstructions and ValidateProject before building
' any surface, because every construction is cast to its Manual J type during conversion.
' Converted surfaces keep a link to their drawing object, and drawing windows, doors and skylights
' keep a Tag link to their model object; the copy-back step follows these links to find where each
' result belongs.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.Building
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.ConstructionData.Assemblies
Imports Belderio.CAD.Document
Imports Belderio.Units



''' <summary>
''' Every member is Shared, and the Private constructor keeps the class from being instantiated.
''' </summary>
Public Class ManualJLoadCalculation
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Returns the model cached on the document, and builds and calculates it only when the
    ''' document holds none. The check is only for Nothing, so a cached model is returned unchanged
    ''' even after the drawing is edited, until JBuilding is set back to Nothing.
    ''' </summary>
    Public Shared Function CalculateLoad(ByVal project As CADDocument) As JBuilding
        If project.JBuilding Is Nothing Then project.JBuilding = DoLoadCalculation(project)
        Return project.JBuilding
    End Function

#Region "Heatloss Calculation"
    ''' <summary>
    ''' Counts each step between exposure enum values as 45 degrees, which is 360 divided by eight
    ''' exposures. The result is signed and not wrapped: indices 1 to 3 give 90, indices 3 to 1 give
    ''' -90, and indices 0 to 7 give 315. In VB the / operator is floating-point division, so the
    ''' result is a Double.
    ''' </summary>
    Private Shared Function ConvertExposureToDegrees(ByVal exposure1 As Fenestration.Exposure, ByVal exposure2 As Fenestration.Exposure) As Double
        Dim fromIndex As Integer = CInt(exposure1)
        Dim toIndex As Integer = CInt(exposure2)
        Return (toIndex - fromIndex) * 360 / 8
    End Function


    ''' <summary>
    ''' Runs JLoadCalculation.Calculate on an already built model and returns True in every case;
    ''' nothing about the calculation decides the return value.
    ''' </summary>
    Public Shared Function AssertBuildingLoad(ByVal build As JBuilding) As Boolean
        Dim TotalSummer = build.ZoneLoad().Summer.TotalTons
        Dim siteWinter = build.ZoneLoad().Winter.TotalSensibleLoad.RawValue
        JLoadCalculation.Calculate(build)
        Return True
    End Function

    ''' <summary>
    ''' Runs the whole pipeline: the heat-loss method on the document, conversion to a Manual J
    ''' model, calculation, and then copy-back to the document's settings, duct systems, rooms and
    ''' surfaces. CalculateLoad stores the returned model on the document.
    ''' </summary>
    Public Shared Function DoLoadCalculation(ByVal project As CADDocument) As JBuilding

        ' Runs on the document itself before any Manual J object exists, so whatever it sets on
        ' rooms and surfaces is in place when ConvertToMJ reads them.
        Dim hloss As New ManualHeatlossMethod
        hloss.CalculateHeatloss(project)

        Dim buildData As JBuilding = ConvertToMJ(project)

        ' Auto-rotation is on only when both settings are on, so the flag is False for a
        ' heating-only design. VB And on Booleans evaluates both sides.
        buildData.AutoRotationForMaxSolarGain = project.DesignSettings.AutoRotateForMaxSolarGain And project.DesignSettings.IncludeCoolingLoad

        ' The first wall's exposure is read before the calculation and read again after it, and a
        ' difference between the two is treated as a rotation. With no walls, both variables keep
        ' the enum's default value, so no change is seen and the north angle is left alone.
        Dim originalexp As Fenestration.Exposure
        If buildData.AllRooms.AllWalls().Count > 0 Then
            originalexp = buildData.AllRooms.AllWalls()(0).Exposure
        End If

        ' The two exposure reads must come before and after this call; a change is visible only by
        ' comparing the state on either side of it.
        JLoadCalculation.Calculate(buildData)

        Dim changedexp As Fenestration.Exposure
        If buildData.AllRooms.AllWalls().Count > 0 Then
            changedexp = buildData.AllRooms.AllWalls()(0).Exposure
        End If

        ' When the first wall's exposure changed, the north angle is shifted by the difference, so
        ' later GetExposure calls on the drawing give the rotated orientation. For example, index
        ' 0 changing to index 2 adds 90 degrees. The code compares only this one wall and treats
        ' its change as the rotation of the whole building.
        If changedexp <> originalexp Then
            '' should modify north angle degrees
            project.DesignSettings.NorthAngleDegrees += ConvertExposureToDegrees(originalexp, changedexp)

        End If
        ' With the default ventilation option on, the rate that the calculation used is written
        ' back into the settings; with the option off, the entered rate is left as it is.
        If project.DesignSettings.ManualJ.JHeatingVentilation.UseDefaultVentilation Then
            project.DesignSettings.ManualJ.JHeatingVentilation.Rate = buildData.HeatingSystem.Ventilation.DefaultVentilationRate
        End If

        ' The cooling ventilation follows the same rule as heating, using the cooling system's
        ' default rate.
        If project.DesignSettings.ManualJ.JCoolingVentilation.UseDefaultVentilation Then
            project.DesignSettings.ManualJ.JCoolingVentilation.Rate = buildData.CoolingSystem.Ventilation.DefaultVentilationRate
        End If


        '' copy results to model room results object
        project.InfiltrationHeatLoss.LatentHeatloss = buildData.InfiltrationWinter.Latent + buildData.HeatingSystem.Ventilation.Load.Latent
        ' Together with the latent line above, whole-building winter infiltration and heating
        ' ventilation are summed into the document's single infiltration result, so its sensible,
        ' latent and flow values each include both sources.
        project.InfiltrationHeatLoss.SensibleHeatloss = buildData.InfiltrationWinter.Sensible + buildData.HeatingSystem.Ventilation.Load.Sensible
        project.InfiltrationHeatLoss.InfiltrationFlowRate = buildData.InfiltrationWinter.NetFlow + buildData.HeatingSystem.Ventilation.TotalOutdoorAirRate

        ' Heating ventilation keeps a single winter load, while cooling ventilation keeps separate
        ' summer and fall loads.
        project.DesignSettings.ManualJ.JHeatingVentilation.Load = buildData.HeatingSystem.Ventilation.Load
        project.DesignSettings.ManualJ.JCoolingVentilation.LoadSummer = buildData.CoolingSystem.Ventilation.LoadSummer
        project.DesignSettings.ManualJ.JCoolingVentilation.LoadFall = buildData.CoolingSystem.Ventilation.LoadFall

        '' copy results
        For i = 0 To project.DesignSettings.ManualJ.DuctSystems.Count - 1
            ' Results are matched by position, so index i in the document's duct systems must be
            ' the same system as index i in the model's. ValidateProject removes entries with no
            ' floorplans before ConvertDuctSystems, which also skips such entries. Both lists
            ' therefore hold the same entries in the same order, provided the floorplan counts do
            ' not change between the two steps.
            With project.DesignSettings.ManualJ.DuctSystems(i)
                .SummerResults = buildData.DuctSystems(i).SummerResults
                .WinterResults = buildData.DuctSystems(i).WinterResults
                .FallResults = buildData.DuctSystems(i).FallResults
                ' Each duct system also takes the floorplan lookup area that the calculation
                ' worked out for it.
                .CalculatedFloorplanLookupArea = buildData.DuctSystems(i).FloorplanAreaLoopUp
            End With
        Next

        Dim roomEntity As Room
        Dim JR As JRoom
        For Each JR In buildData.AllRooms
            ' SourceObject is always the drawing Room here, because ConvertToMJ sets it to the
            ' room each model room was built from. Only heated or cooled rooms were converted.
            roomEntity = CType(JR.SourceObject, Room)

            If JR.IsHeated Or JR.IsCooled Then

                '' clear winter results

                roomEntity.InfiltrationHeatloss.Clear()

                '' set winter results
                roomEntity.InfiltrationHeatloss.SensibleHeatloss = JR.InfiltrationWinter.Sensible + JR.VentilationWinter.Sensible + JR.ZoneLoad.Winter.DuctLoad_Sensible
                ' The sensible result above also takes in the room's winter ventilation and its
                ' sensible duct load, while the flow rate is infiltration flow alone.
                roomEntity.InfiltrationHeatloss.InfiltrationFlowRate = JR.InfiltrationWinter.NetFlow


                ' The duct sensible load is subtracted here because it was added to the
                ' infiltration sensible line above, so it is counted only once across the two. For
                ' example, 5,000 Btu/h of conductive loss less back-loss and an 800 Btu/h duct
                ' load give 4,200 here, and 800 more goes into infiltration.
                roomEntity.ConductiveHeatloss = JR.ZoneLoad.Winter.TotalConductiveLoss_LessBackloss - JR.ZoneLoad.Winter.DuctLoad_Sensible
                ' The subtraction can drop below zero when the duct load is larger than the
                ' conductive total, so the value is clamped at zero.
                If roomEntity.ConductiveHeatloss < UnitPower.Zero Then roomEntity.ConductiveHeatloss = UnitPower.Zero
                roomEntity.FloorLoss = JR.Floors.NonHeatedFloors.Load.Winter.Heatloss
                ' The radiant back-loss is split into an exterior part and a part lost through
                ' interior floor partitions, each taken from its own group of radiant floors.
                roomEntity.FloorRadiantPanel.Heating_BacklossExterior = JR.Floors.RadiantHeatedFloors.Exterior.Load.Winter.Heatloss

                roomEntity.FloorRadiantPanel.Heating_BacklossInteriors = JR.Floors.RadiantHeatedFloors.Partitions.Load.Winter.Heatloss
                ' The room keeps the whole zone load object, with both the winter and the summer
                ' breakdown.
                roomEntity.JZoneLoad = JR.ZoneLoad
                roomEntity.CeilingLoss = JR.Ceilings.Load.Winter.Heatloss

                roomEntity.BelowGradeWallLoss = JR.BelowGradeWalls.TotalLoad.Winter.Heatloss

                ' Drawing walls add up with += because one Wall can become several model walls (a
                ' below-grade section, a basement above-grade section, a main above-grade section,
                ' or a zero-size host) and can bound more than one room. Generic walls map to one
                ' model wall each and are assigned directly.
                For Each W In JR.Walls
                    If TypeOf (W.SourceObject) Is Wall Then

                        Dim mywall As Wall = CType(W.SourceObject, Wall)
                        mywall.AboveGradeHeatloss += W.Load.Winter.Heatloss

                    Else
                        Dim genericwall As Belderio.CAD.Document.GenericHeatlossSurfaces.GenericWall = CType(W.SourceObject, Belderio.CAD.Document.GenericHeatlossSurfaces.GenericWall)
                        genericwall.HeatLoss = W.Load.Winter.Heatloss
                    End If
                Next

                ' Below-grade walls hold their drawing wall in Source rather than SourceObject,
                ' and ConvertToMJ creates them only from bounding Wall objects, so the cast always
                ' meets a Wall.
                For Each B In JR.BelowGradeWalls
                    With B
                        Dim belowwall As Wall = CType(.Source, Wall)
                        belowwall.BelowGradeHeatloss += .Load.Winter.Heatloss
                    End With
                Next

                ' Model windows include glazed doors, which ConvertToMJ turns into JWindow objects
                ' when a door's construction is not a door construction; the Door branch writes
                ' their results back to the door. Sources of any other type are passed over.
                For Each W In JR.Windows
                    If TypeOf (W.SourceObject) Is Door Then
                        With CType(W.SourceObject, Door)
                            .Heatloss = W.Load.Winter.Heatloss
                            .JLoad = W.Load
                        End With

                    ElseIf TypeOf (W.SourceObject) Is Window Then
                        With CType(W.SourceObject, Window)
                            .JLoad = W.Load
                            .Heatloss = W.Load.Winter.Heatloss
                        End With
                    ElseIf TypeOf (W.SourceObject) Is Belderio.CAD.Document.GenericHeatlossSurfaces.GenericWindow Then
                        With CType(W.SourceObject, Belderio.CAD.Document.GenericHeatlossSurfaces.GenericWindow)
                            .Heatloss = W.Load.Winter.Heatloss
                            .JLoad = W.Load
                        End With
                    End If
                Next

                ' Opaque doors are JDoor objects under each wall and are reached through AllDoors,
                ' apart from windows; each one gets both its winter heat loss and its full load.
                For Each D In JR.Walls.AllDoors
                    With CType(D.SourceObject, Door)
                        .JLoad = D.Load
                        .Heatloss = D.Load.Winter.Heatloss
                    End With
                Next

                ' Skylights write back the same two results as windows: the winter heat loss and
                ' the full load object.
                For Each SK In JR.Skylights
                    With CType(SK.SourceObject, Skylight)
                        .Heatloss = SK.Load.Winter.Heatloss
                        .JLoad = SK.Load
                    End With
                Next

            Else
                ' no heating or cooling - clear results
                roomEntity.JZoneLoad = New JZoneLoad
            End If
        Next

        Return buildData
    End Function

    ''' <summary>
    ''' Builds the model in order: it validates constructions and project geometry, copies header,
    ''' climate and system settings, and converts every heated or cooled room with its floors,
    ''' ceilings, skylights, walls, windows and doors. Duct systems are converted last. Rooms that
    ''' are neither heated nor cooled get an empty zone load and no model room.
    ''' </summary>
    Public Shared Function ConvertToMJ(ByVal doc As CADDocument) As JBuilding

        Dim build As New JBuilding

        ' Validation must come first, because the conversion below casts floor, ceiling, wall,
        ' window, door and skylight constructions to their Manual J types. ValidateMJConstructions
        ' replaces any construction of another type before those casts run.
        ValidateMJConstructions(doc)

        ValidateProject(doc)

        build.ProjectName = doc.Header.Name

        build.ProjectNumber = doc.Header.Number

        build.ProjectLocation = doc.Header.Location

        With build.LocationData
            ' The location name is the city name and province or state joined by a comma.
            .Name = doc.DesignSettings.DesignLocation.Name & "," & doc.DesignSettings.DesignLocation.ProvState
            .CoolingDryBulb = doc.DesignSettings.DesignLocation.OutdoorCoolingDesignTemp
            .HeatingDryBulb = doc.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
            .Latitude = doc.DesignSettings.DesignLocation.Latitude
            ' A latitude of exactly zero is treated as unset. It is looked up by location ID in
            ' the climate table and written back to the document so the lookup is not repeated on
            ' later runs. If the lookup throws for any reason, the latitude falls back to 33.
            If .Latitude = 0.0 Then
                Try
                    .Latitude = ClimateData2014.Locations().Item(doc.DesignSettings.DesignLocation.ID).Latitude
                    doc.DesignSettings.DesignLocation.Latitude = .Latitude
                Catch ex As Exception
                    .Latitude = 33
                End Try
            End If
            .WebBulb = doc.DesignSettings.DesignLocation.WetBulb
            .Elevation = doc.DesignSettings.DesignLocation.Altitude
            .DailyRange = doc.DesignSettings.DesignLocation.MJDailyRange
        End With

        build.SoilType = doc.DesignSettings.ManualJ.SoilType

        build.Infiltration = doc.InfiltrationSettings.ManualJ.Clone

        build.CoolingSystem.CoolingSystemType = doc.DesignSettings.ManualJ.CoolingSystemType

        ' The building-wide design temperatures come from the above-grade settings; each room gets
        ' its own heating and cooling temperatures further down.
        build.HeatingDesignTemp = doc.DesignSettings.RoomTempAboveGrade
        build.CoolingDesignTemp = doc.DesignSettings.RoomCoolingTempAboveGrade
        build.CodeFreshAirRequirements = doc.DesignSettings.ManualJ.FreshAirRequirements
        build.CoolingSystem.Ventilation = doc.DesignSettings.ManualJ.JCoolingVentilation.Clone
        build.HeatingSystem.Ventilation = doc.DesignSettings.ManualJ.JHeatingVentilation.Clone
        build.CoolingSystem.BlowerPower = doc.DesignSettings.ManualJ.BlowerLoad
        build.CoolingSystem.IncludeBlowerPower = doc.DesignSettings.ManualJ.IncludeBlowerLoad
        build.HeatingHumidity_Per = doc.DesignSettings.IndoorHumidityPercent_Heating
        build.CoolingHumidity_Per = doc.DesignSettings.IndoorHumidityPercent_Cooling
        build.HeatingSystem.IncludeHumidification = doc.DesignSettings.ManualJ.IncludeHumidification
        build.CoolingSystem.IncludeBlowerPower = doc.DesignSettings.ManualJ.IncludeBlowerLoad

        build.HeatingSystem.AtmosphericCombustion = doc.DesignSettings.ManualJ.AtmosphericCombustion
        build.HeatingSystem.AtmosphericCombustionLoad = doc.DesignSettings.ManualJ.AtmosphericCombustionLoad

        ' Both systems use the same sizing mode, taken from the air handler defaults.
        build.HeatingSystem.SizingMode = doc.DesignSettings.AirHandlerDefaultSettings.SizingMode
        build.CoolingSystem.SizingMode = doc.DesignSettings.AirHandlerDefaultSettings.SizingMode

        build.CoolingSystem.AutoCalculateCoolingDeltaT = doc.DesignSettings.ManualJ.AutomaticCoolingDeltaTEnabled

        ' The sizing mode decides which inputs reach the model. Airflow mode passes the heating
        ' and cooling CFM and leaves delta T unset, and any other mode passes the design
        ' temperature differences instead.
        If build.HeatingSystem.SizingMode = AirHandlerSizingMode.AirFlowCFM Then
            build.HeatingSystem.TotalCFM = doc.DesignSettings.AirHandlerDefaultSettings.FlowRateHeating
            build.CoolingSystem.TotalCFM = doc.DesignSettings.AirHandlerDefaultSettings.FlowRateCooling
        Else
            build.HeatingSystem.DesignDeltaT = doc.DesignSettings.AirHandlerDefaultSettings.HeatingDeltaT
            build.CoolingSystem.DesignDeltaT = doc.DesignSettings.AirHandlerDefaultSettings.CoolingDeltaT
        End If

        build.InternalLoadsMode = doc.DesignSettings.ManualJ.InternalLoadMode
        ' In block mode the document's block internal loads serve the whole building and no room
        ' gets its own internal loads; in whole-house mode each room's own loads are copied
        ' further down.
        If build.InternalLoadsMode = JLoadScope.Block Then
            With build.InternalLoadsBlock
            End With

            ' make sure file built with 19.6 has rooms people load gets transfered to block settings
            build.InternalLoadsBlock = doc.DesignSettings.ManualJ.InternalLoadsBlock

        End If
        build.HotWaterPipes = doc.DesignSettings.ManualJ.HotWaterPipes

        For Each fp In doc.Floorplans

            ' Model floorplans are keyed by the drawing floorplan ID as a string, and
            ' ConvertDuctSystems uses that key to find a duct system's primary and secondary
            ' floorplans.
            Dim jfloorplan As JFloorplan = build.Floorplans.AddNew(fp.Name, fp.ID.ToString)


            For Each rr In fp.Rooms

                ' Every room is marked as not manually calculated, including rooms that are
                ' skipped because they have no heating or cooling.
                rr.IsManualHeatloss = False
                If rr.IsHeated Or rr.IsCooled Then

                    Dim mjRoom As New JRoom
                    With mjRoom
                        .SourceObject = rr
                        ' The room joins its floorplan before its properties are filled in; the
                        ' rest of the With block sets values on that same object.
                        jfloorplan.Rooms.Add(mjRoom)
                        .Name = rr.Name
                        ' The level group joins the floorplan's level count and name, so a level
                        ' count of 2 with the name Main gives "2-Main".
                        .LevelGroup = CStr(fp.LevelCount) & "-" & fp.Name
                        .AverageHeight = rr.CeilingHeight
                        .Area = rr.GrossArea
                        .AverageDepthBelowGrade = rr.AverageDepthBelowGrade
                        .CoolingZone = rr.CoolingZone
                        .HeatingZone = rr.ZoneName
                        .IsCooled = rr.IsCooled
                        .IsHeated = rr.IsHeated
                        .TempHeating = rr.HeatingDesignTemperature
                        .TempCooling = rr.CoolingDesignTemperature
                        .AdditionalHeatingLoad = rr.AdditionalLoss

                        ' Air heating follows the room's heating type, compared by reference to
                        ' the shared ForcedAir instance, but every converted room is marked air
                        ' cooled.
                        If rr.HeatingType Is HeatingType.ForcedAir Then mjRoom.AirHeated = True
                        mjRoom.AirCooled = True

                        If build.InternalLoadsMode = JLoadScope.Whole_House Then
                            mjRoom.InternalLoads = rr.MJInternalLoads
                        End If

                        '' only add slab area to room if room is on-grade otherwise 
                        '' rooms with crawlspace below that have main level slabs would not list crawlspace as a floor surface. it would
                        '' otherwise be converted to an independent floor surface as on-grade

                        Dim uncondFlArea As Measure(Of UnitArea) = rr.Floorplan.ConvertAreaFromWorld(rr.ExposedFloorAreas.TotalArea)
                        ' The conditioned floor area is what is left of the gross area after
                        ' removing the exposed floor and the interior-partition floor, both first
                        ' converted from world units. For example, 200 ft² gross, 150 ft² exposed
                        ' and 30 ft² of partition leave 20 ft²; a negative result is clamped to
                        ' zero.
                        Dim condflarea As Measure(Of UnitArea) = rr.GrossArea - uncondFlArea - rr.Floorplan.ConvertAreaFromWorld(rr.InteriorFloorPartitions.TotalArea)

                        If condflarea < UnitArea.Zero Then condflarea = UnitArea.Zero

                        ' Floor surfaces are built only when there is exposed floor area, or for
                        ' any crawlspace room even without it, so radiant crawlspace slabs and
                        ' partition floors are still converted. The test compares the world-unit
                        ' area with zero.
                        If rr.ExposedFloorAreas.TotalArea > 0 Or rr.StructureType = FloorplanStructureType.CrawlSpace Then

                            Dim uncondflMJ As JFloor

                            Select Case rr.StructureType

                                Case FloorplanStructureType.CrawlSpace

                                    ' crawl slab area if radiant heated, and nothing below (abv ground crawl spac)
                                    If rr.JSpaceBelow <> JSpaceBelow.None Or rr.HeatingType.ID = HeatingType.Radiant.ID Then
                                        '' make sure crawl slab is at least 1 sq. ft. which it always should be.
                                        If uncondFlArea > 1 * UnitArea.Feet2 Then

                                            ' An exposed crawlspace floor becomes a model floor
                                            ' only when something lies below it or the room is
                                            ' radiant, and only when it is larger than 1 ft².
                                            uncondflMJ = New JFloor
                                            uncondflMJ.InternalPartition = False
                                            uncondflMJ.Area = uncondFlArea
                                            uncondflMJ.SpaceBelow = rr.JSpaceBelow
                                            .Floors.Add(uncondflMJ)

                                        End If
                                    End If

                                    If rr.HeatingType.ID = HeatingType.Radiant.ID Then
                                        If condflarea > 1 * UnitArea.Feet2 Then
                                            ' A radiant crawlspace room also gets its conditioned
                                            ' area as a floor with nothing below, held at the
                                            ' room's heating temperature. This floor counts as an
                                            ' external surface only when the room includes
                                            ' back-losses; otherwise it is an internal partition.
                                            Dim cflmj As New JFloor
                                            If rr.IncludeBacklosses Then
                                                cflmj.InternalPartition = False
                                            Else
                                                cflmj.InternalPartition = True
                                            End If

                                            cflmj.Area = condflarea
                                            cflmj.SpaceBelow = JSpaceBelow.None
                                            cflmj.HeatingOverrideTemp = rr.HeatingDesignTemperature
                                            .Floors.Add(cflmj)
                                        End If
                                    End If

                                    ' Each floor shared with another room becomes an exterior
                                    ' floor. Its outside temperature comes from the adjoining
                                    ' unconditioned room when that room's cooling or heating flag
                                    ' is set; otherwise the room's own temperature is used and
                                    ' that season is excluded, except that heating stays included
                                    ' for radiant rooms.
                                    For Each rsa As RoomSharedArea In rr.InteriorFloorPartitions
                                        Dim floor As New JFloor
                                        floor.InternalPartition = False
                                        floor.Area = rr.Floorplan.ConvertAreaFromWorld(rsa.Polygons.Area)
                                        floor.SpaceBelow = JSpaceBelow.Exterior
                                        floor.SourceObject = rsa
                                        If rsa.isCool Then
                                            floor.CoolingOverrideTemp = rsa.Unconditionedroom.CoolingDesignTemperature
                                        Else
                                            floor.CoolingOverrideTemp = rr.CoolingDesignTemperature
                                            floor.IncludeCooling = False
                                        End If
                                        If rsa.IsHeat Then
                                            floor.HeatingOverrideTemp = rsa.Unconditionedroom.HeatingDesignTemperature
                                        Else
                                            floor.HeatingOverrideTemp = rr.HeatingDesignTemperature
                                            If rr.IsRadiantHeating = False Then floor.IncludeHeating = False Else floor.IncludeHeating = True
                                        End If
                                        .Floors.Add(floor)
                                    Next

                                Case FloorplanStructureType.SlabOnGrade


                                    '' revise slab construction according to slab code designated
                                    Dim floorData As New JFloor

                                    ' A slab floor uses the exposed area, takes the exposed slab
                                    ' edge length as its perimeter, and gets its insulation value
                                    ' and configuration from the room.
                                    floorData.Area = uncondFlArea
                                    floorData.Perimeter = rr.TotalSlabExposedLength
                                    floorData.SpaceBelow = JSpaceBelow.SlabOnGrade
                                    floorData.SlabInsulation = rr.JSlabInsulation
                                    floorData.SlabInsulationConfig = rr.JSlabInsulationConfig
                                    floorData.InternalPartition = False

                                    '' =======================================================
                                    ''  jun 2016 move radiant slab outside mjfloor calculation add method
                                    '' Replace openstructure slab construction with radiant slab construction
                                    '' ========================================================
                                    .Floors.Add(floorData)

                                Case FloorplanStructureType.Basement

                                    '' revise slab construction according to basement code designated

                                    Dim floorDataBasmt As New JFloor

                                    ' A basement floor uses the exposed wall length as its
                                    ' perimeter and a slab width from the document defaults, which
                                    ' ValidateMJConstructions keeps between 20 and 32 ft.
                                    floorDataBasmt.Area = uncondFlArea
                                    floorDataBasmt.Perimeter = rr.TotalWallExposeLength

                                    floorDataBasmt.SpaceBelow = JSpaceBelow.Basement
                                    floorDataBasmt.SlabInsulation = rr.JBasementInsulation
                                    floorDataBasmt.InternalPartition = False
                                    floorDataBasmt.SlabShortestWidth = rr.Document.ConstructionDefaults.BasementWidth

                                    '' =======================================================
                                    ''  jun 2016 move radiant slab outside mjfloor calculation add method
                                    '' Replace openstructure slab construction with radiant slab construction
                                    '' ========================================================
                                    .Floors.Add(floorDataBasmt)

                            End Select

                            '' slab constrction reassignment moved out of switch statement and applied to all resulting jfloors lists
                            '' this way main floor with crawlspace below, will have crawlspace slab information loaded via assigned jfloor construction
                            For Each uncondflMJ In .Floors

                                ''================================ May 2016======================
                                '' set additional J Panel insulation
                                If uncondflMJ.SpaceBelow <> JSpaceBelow.Basement Or uncondflMJ.SpaceBelow = JSpaceBelow.SlabOnGrade Then
                                    ' The loop around this runs over every floor added to the room
                                    ' above, including partition floors. Each floor whose space
                                    ' below is not Basement gets the radiant panel's R-value below
                                    ' the tubing, not counting slab layers, as additional panel
                                    ' insulation, while basement floors get none.
                                    Dim desing As Measure(Of UnitRValue) = rr.FloorRadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer_NotIncludingSlabLayers
                                    uncondflMJ.AdditionalPanelInsulation = desing

                                End If
                                '' handle crawlspace below insulation property
                                If uncondflMJ.SpaceBelow = JSpaceBelow.OpenStructure Or uncondflMJ.SpaceBelow = JSpaceBelow.CrawlSpace Then
                                    ' Crawlspace insulation is set only on floors over an open
                                    ' structure or a crawlspace.
                                    uncondflMJ.CrawlspaceInsulation = rr.JCrawlSpaceBelowInsulation
                                End If

                                '' set floor exterior type temp override
                                If Not TypeOf (uncondflMJ.SourceObject) Is RoomSharedArea Then
                                    ' Floors built from shared areas already have override
                                    ' temperatures from the adjoining room, so only the other
                                    ' exterior floors take the room's own floor overrides.
                                    If uncondflMJ.SpaceBelow = JSpaceBelow.Exterior Then
                                        uncondflMJ.CoolingOverrideTemp = rr.FloorCoolingOverrideTemp
                                        uncondflMJ.HeatingOverrideTemp = rr.FloorHeatingOverrideTemp

                                    End If
                                End If

                                ' A radiant room gets radiant floors whose surface temperature is
                                ' the higher of the required panel surface temperature and the
                                ' heating design temperature plus 25 °F. For example, a 70 °F
                                ' design temperature and a required 90 °F give 95 °F, and with no
                                ' required temperature the result is also 95 °F.
                                If rr.HeatingType.ID = HeatingType.Radiant.ID Then
                                    uncondflMJ.IsRadiant = True
                                    If rr.FloorRadiantPanel.Heating_RequiredSurfaceTemp IsNot Nothing Then
                                        uncondflMJ.RadiantSurfaceTemp = Measure(Of UnitTemperatureDiff).Max(rr.FloorRadiantPanel.Heating_RequiredSurfaceTemp, rr.HeatingDesignTemperature + (25 * UnitTemperatureDiff.Fahernheit))
                                    Else
                                        uncondflMJ.RadiantSurfaceTemp = rr.HeatingDesignTemperature + (25 * UnitTemperatureDiff.Fahernheit)
                                    End If
                                    ' Basement and slab floors build their construction from the
                                    ' slab insulation, using a fixed code for basements and the
                                    ' room's slab configuration for slabs. Every other radiant
                                    ' floor uses a fixed code with the panel's R-value below the
                                    ' tubing.
                                    Select Case uncondflMJ.SpaceBelow
                                        Case JSpaceBelow.Basement
                                            uncondflMJ.Construction = New JFloorConstruction("21", uncondflMJ.SlabInsulation)
                                        Case JSpaceBelow.SlabOnGrade
                                            uncondflMJ.Construction = New JFloorConstruction(uncondflMJ.SlabInsulationConfig, uncondflMJ.SlabInsulation)
                                        Case Else
                                            uncondflMJ.Construction = New JFloorConstruction("20P", rr.FloorRadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer)
                                    End Select

                                    ' The radiant construction's code is replaced by the panel
                                    ' structure name, and the same name is placed in front of the
                                    ' construction name.
                                    uncondflMJ.Construction.MJCode = rr.FloorRadiantPanel.RadiantPanel.PanelStructure.Name

                                    uncondflMJ.Construction.Name = rr.FloorRadiantPanel.RadiantPanel.PanelStructure.Name & " - " & uncondflMJ.Construction.Name
                                Else


                                    ' Non-radiant floors follow the same basement and slab rules.
                                    ' Any other floor takes the room's floor construction, which
                                    ' ValidateMJConstructions has already made a
                                    ' JFloorConstruction.
                                    Select Case uncondflMJ.SpaceBelow
                                        Case JSpaceBelow.Basement
                                            uncondflMJ.Construction = New JFloorConstruction("21", uncondflMJ.SlabInsulation)
                                        Case JSpaceBelow.SlabOnGrade
                                            uncondflMJ.Construction = New JFloorConstruction(uncondflMJ.SlabInsulationConfig, uncondflMJ.SlabInsulation)
                                        Case Else
                                            uncondflMJ.Construction = CType(rr.FloorConstruction, JFloorConstruction)
                                    End Select

                                End If
                                ' Every floor's SourceObject ends up as the room, including
                                ' partition floors whose SourceObject was the shared area. The
                                ' RoomSharedArea test above runs before this overwrite within the
                                ' same pass.
                                uncondflMJ.SourceObject = rr
                            Next

                        End If


                        ' Each ceiling shared with another room and with area above zero becomes a
                        ' ceiling that follows the same season rules as shared floors, using the
                        ' room's ceiling construction.
                        For Each rsa As RoomSharedArea In rr.InteriorCeilingPartitions
                            Dim ceiling As New JCeiling
                            If rsa.Polygons.Area > 0 Then
                                ceiling.Area = rr.Floorplan.ConvertAreaFromWorld(rsa.Polygons.Area)
                                ceiling.SourceObject = rsa
                                If rsa.isCool Then
                                    ceiling.CoolingOverrideTemp = rsa.Unconditionedroom.CoolingDesignTemperature
                                Else
                                    ceiling.CoolingOverrideTemp = rr.CoolingDesignTemperature
                                    ceiling.IncludeCooling = False
                                End If
                                If rsa.IsHeat Then
                                    ceiling.HeatingOverrideTemp = rsa.Unconditionedroom.HeatingDesignTemperature
                                Else
                                    ceiling.HeatingOverrideTemp = rr.HeatingDesignTemperature
                                    If rr.IsRadiantHeating = False Then ceiling.IncludeHeating = False Else ceiling.IncludeHeating = True
                                End If
                                ceiling.Construction = CType(rr.CeilingConstruction, JCeilingConstruction)
                                .Ceilings.Add(ceiling)
                            End If
                        Next
                        ' The exposed ceiling is created when its area is above zero or when the
                        ' room has skylights, so skylights always have a host ceiling even when
                        ' the exposed area is zero. Its temperature overrides apply only when the
                        ' room's override option is on.
                        If rr.GrossExposedCeilingArea > UnitArea.Zero Or rr.Skylights.Count <> 0 Then
                            Dim uncondCeilMJ = New JCeiling
                            uncondCeilMJ.Area = rr.GrossExposedCeilingArea
                            uncondCeilMJ.Construction = CType(rr.CeilingConstruction, JCeilingConstruction)
                            uncondCeilMJ.SourceObject = rr
                            .Ceilings.Add(uncondCeilMJ)
                            ' set cooling / heating temp overrides
                            If rr.OverrideCeilingExternalTemps = True Then
                                uncondCeilMJ.CoolingOverrideTemp = rr.CeilingCoolingOverrideTemp
                                uncondCeilMJ.HeatingOverrideTemp = rr.CeilingHeatingOverrideTemp
                            End If

                            For Each ExposedCeilingAreaSkylight In rr.Skylights

                                ' Skylights with zero area are not converted.
                                If ExposedCeilingAreaSkylight.Area > UnitArea.Zero Then
                                    Dim jskylight As New JSkylight
                                    With jskylight
                                        .Name = ExposedCeilingAreaSkylight.Name

                                        ' A skylight with both width and length at zero is treated
                                        ' as a square of its area, so 16 ft² gives 4 ft by 4 ft.
                                        ' If only one of them is zero, the given values are used
                                        ' as they are.
                                        If ExposedCeilingAreaSkylight.Width = UnitLength.Zero And ExposedCeilingAreaSkylight.Length = UnitLength.Zero Then
                                            .Width = ExposedCeilingAreaSkylight.Area.Sqrt
                                            .Height = ExposedCeilingAreaSkylight.Area.Sqrt
                                        Else
                                            .Width = ExposedCeilingAreaSkylight.Width
                                            .Height = ExposedCeilingAreaSkylight.Length
                                        End If


                                        .Tilt = ExposedCeilingAreaSkylight.Tilt
                                        .Construction = CType(ExposedCeilingAreaSkylight.Construction, JSkylightConstruction)
                                        .Exposure = ExposedCeilingAreaSkylight.Exposure
                                        .InternalShading = ExposedCeilingAreaSkylight.GlazingAdjustments.InternalShading
                                        .InternalShadingCoverage = ExposedCeilingAreaSkylight.GlazingAdjustments.InternalShadingCoverage
                                        .SourceObject = ExposedCeilingAreaSkylight
                                        ' The drawing skylight's Tag points back at its model
                                        ' skylight, the same way windows and doors are linked
                                        ' below.
                                        ExposedCeilingAreaSkylight.Tag = jskylight
                                    End With
                                    uncondCeilMJ.SkyLights.Add(jskylight)
                                End If
                            Next
                        End If

                        ' The As Wall clause casts each bounding wall. A wall is converted only
                        ' when it is not excluded and is exposed or is a hot or cold partition,
                        ' and it can yield several model walls.
                        For Each exposedwall As Wall In rr.BoundingWalls

                            ' check if excludingatheatloss
                            ' check if does not have heating / coolign overrides
                            If exposedwall.ExcludeFromHeatloss = False AndAlso (exposedwall.IsExposed Or exposedwall.IsColdPartition Or exposedwall.IsHotPartition) Then

                                Dim mjwall As New JWall

                                mjwall.SourceObject = exposedwall

                                Dim walladded As JWall = Nothing
                                With mjwall
                                    ' The exposure is worked out once and shared by every section
                                    ' and every opening of this wall.
                                    Dim wallexposure As Fenestration.Exposure = GetExposure(exposedwall)

                                    ''  create below grade wall heatloss sections
                                    If exposedwall.ExposedLength > UnitLength.Zero And exposedwall.IsHotOrColdPartition = False Then
                                        ' The below-grade part is built only for exposed walls
                                        ' that are not partitions. Basement walls deeper than 2 ft
                                        ' become JWallBelowGrade entries; any other wall deeper
                                        ' than 1 inch becomes an ordinary model wall whose height
                                        ' is the buried depth. For example, a basement wall 3 ft
                                        ' deep takes the first branch, a wall 1 ft deep takes the
                                        ' second, and one half an inch deep takes neither.
                                        If exposedwall.DepthBelowGrade > 2 * UnitLength.Feet And exposedwall.IsBasementWall Then
                                            Dim jbel As New JWallBelowGrade
                                            jbel.Length = exposedwall.ExposedLength
                                            jbel.Height = exposedwall.DepthBelowGrade
                                            jbel.BasementWallConstruction = exposedwall.BasementWallConstruction
                                            jbel.Source = exposedwall
                                            ' The area override uses the measured below-grade
                                            ' surfaces rather than length times height.
                                            jbel.AreaOveride = exposedwall.BelowGradeExposedSurfaces.TotalArea

                                            ' This section is never assigned to walladded, so no
                                            ' window or door attaches to it.
                                            mjRoom.BelowGradeWalls.Add(jbel)

                                        ElseIf exposedwall.DepthBelowGrade > 1 * UnitLength.Inches Then

                                            ''=========================================================
                                            ''\ reverse for now to unconditioned space method
                                            '' 1 sept 2015
                                            ''=========================================================

                                            Dim jbel As New JWall

                                            jbel.SourceObject = exposedwall
                                            jbel.Length = exposedwall.ExposedLength
                                            jbel.Height = exposedwall.DepthBelowGrade
                                            jbel.IsPartition = False
                                            jbel.Exposure = wallexposure
                                            jbel.WallConstruction = CType(exposedwall.BasementWallConstruction, JWallConstruction)
                                            ' The wall's outside temperature overrides apply to
                                            ' this section only when the wall's override option is
                                            ' on.
                                            If exposedwall.OverrideExternalTemps Then
                                                jbel.CoolingOverrideTemp = exposedwall.OutsideSummerTempOverride
                                                jbel.HeatingOverrideTemp = exposedwall.OutsideWinterTempOverride
                                            End If
                                            walladded = jbel
                                            mjRoom.Walls.Add(jbel)

                                        End If


                                        ' Basement walls get a further section for the part above
                                        ' grade when it is more than 1 inch. It uses the basement
                                        ' wall construction and the net area of the basement's
                                        ' above-grade surfaces, and it replaces any earlier
                                        ' section as the host for openings.
                                        If exposedwall.BasementHeightAboveGrade > 1 * UnitLength.Inches _
                                            And exposedwall.IsBasementWall Then

                                            Dim jbelow As New JWall
                                            jbelow.SourceObject = exposedwall
                                            jbelow.Length = exposedwall.ExposedLength
                                            jbelow.Height = exposedwall.BasementHeightAboveGrade
                                            jbelow.IsPartition = False
                                            jbelow.Exposure = wallexposure
                                            jbelow.WallConstruction = CType(exposedwall.BasementWallConstruction, JWallConstruction)
                                            jbelow.NetAreaOveride = exposedwall.AboveGradeExposedSurfaces.BasementSurfaces.TotalArea
                                            If exposedwall.OverrideExternalTemps Then
                                                jbelow.CoolingOverrideTemp = exposedwall.OutsideSummerTempOverride
                                                jbelow.HeatingOverrideTemp = exposedwall.OutsideWinterTempOverride
                                            End If
                                            walladded = jbelow
                                            mjRoom.Walls.Add(jbelow)

                                        End If
                                    End If
                                    ''  create above grade wall heatloss sections

                                    '' only need to check for wall height
                                    If (exposedwall.FullHeightBasement = False Or exposedwall.IsBasementWall = False) AndAlso exposedwall.AboveGradeWallHeight > UnitLength.Zero Then
                                        .Length = exposedwall.ExposedLength
                                        .Height = exposedwall.AboveGradeWallHeight

                                        .IsPartition = exposedwall.IsHotOrColdPartition

                                        .Exposure = wallexposure

                                        ' Exposed walls use the net area of their non-basement
                                        ' surfaces. Partitions clear the area override and use the
                                        ' wall's full length instead of its exposed length.
                                        If Not .IsPartition Then
                                            .NetAreaOveride = exposedwall.AboveGradeExposedSurfaces.NonBasementSurfaces.TotalArea
                                        Else
                                            .NetAreaOveride = Nothing
                                            .Length = exposedwall.Length
                                        End If

                                        .WallConstruction = CType(exposedwall.AboveGradeConstruction, JWallConstruction)

                                        ' A wall with outside temperature overrides takes the
                                        ' override temperatures and is also marked as a partition.
                                        If exposedwall.OverrideExternalTemps Then
                                            .CoolingOverrideTemp = exposedwall.OutsideSummerTempOverride
                                            .HeatingOverrideTemp = exposedwall.OutsideWinterTempOverride
                                            .IsPartition = True
                                        End If

                                        ' Hot and cold partitions decide each season on its own. A
                                        ' hot side counts for cooling only in a cooled room, a
                                        ' cold side counts for heating only in a heated room, and
                                        ' a season with no matching side is excluded. For example,
                                        ' a cold-only partition in a heated room keeps heating at
                                        ' the cold-side temperature and excludes cooling.
                                        If exposedwall.IsHotOrColdPartition Then
                                            If exposedwall.IsHotPartition And rr.IsCooled Then
                                                .CoolingOverrideTemp = exposedwall.HotSideTemperature
                                                If Not exposedwall.IsColdPartition Then .IncludeHeating = False
                                            Else
                                                .IncludeCooling = False
                                            End If
                                            If exposedwall.IsColdPartition And rr.IsHeated Then
                                                .HeatingOverrideTemp = exposedwall.ColdSideTemperature
                                                If Not exposedwall.IsHotPartition Then .IncludeCooling = False
                                            Else
                                                .IncludeHeating = False
                                            End If
                                        End If
                                        ' walladded takes this section even when the next test
                                        ' keeps it out of the room, so the wall's windows and
                                        ' doors attach to it either way.
                                        walladded = mjwall
                                        ' The section joins the room only if it counts for at
                                        ' least one season in which the room is conditioned.
                                        If (rr.IsHeated And .IncludeHeating) Or (rr.IsCooled And .IncludeCooling) Then
                                            mjRoom.Walls.Add(mjwall)
                                        End If
                                    End If
                                    ' When no section was assigned, a zero-size wall with zero net
                                    ' area is added so that the wall's windows and doors still
                                    ' have a host in the room.
                                    If walladded Is Nothing Then
                                        Dim jzerowall As New JWall
                                        With jzerowall
                                            .SourceObject = exposedwall

                                            .Length = UnitLength.Zero

                                            .Height = UnitLength.Zero
                                            .IsPartition = False
                                            .Exposure = wallexposure
                                            .WallConstruction = CType(exposedwall.BasementWallConstruction, JWallConstruction)


                                            .NetAreaOveride = UnitArea.Zero
                                            mjRoom.Walls.Add(jzerowall)
                                            walladded = jzerowall
                                        End With

                                    End If
                                    ' create windows on each exposed wall
                                    For Each wndw As Window In exposedwall.Windows
                                        ' Windows keep their drawing size and glazing adjustments
                                        ' but take the wall's exposure rather than one of their
                                        ' own, and Tag links each drawing window to its model
                                        ' window.
                                        Dim jwindow As New JWindow
                                        With jwindow
                                            .Width = wndw.Width
                                            .Height = wndw.Height
                                            .SourceObject = wndw
                                            .Exposure = wallexposure
                                            .Construction = CType(wndw.Construction, JWindowConstruction)
                                            .Adjustments = wndw.GlazingAdjustments

                                            walladded.Windows.Add(jwindow)
                                            wndw.Tag = jwindow

                                        End With

                                    Next

                                    '' doors
                                    For Each doo As Door In exposedwall.Doors
                                        Dim jdoor As New JDoor

                                        ' Doors with a door construction become opaque JDoor
                                        ' objects, and the base CLTD of 31 °F is set on the
                                        ' construction object itself. Doors with any other
                                        ' construction are converted as glazed windows, cast to
                                        ' JWindowConstruction; ValidateMJConstructions allows only
                                        ' these two types for doors.
                                        If TypeOf (doo.Construction) Is JDoorConstruction Then
                                            With jdoor
                                                .Width = doo.Width
                                                .Height = doo.Height
                                                .Construction = CType(doo.Construction, JDoorConstruction)
                                                .Construction.BaseCLTD = 31 * UnitTemperatureDiff.Fahernheit
                                                .SourceObject = doo

                                                doo.Tag = jdoor

                                                walladded.Doors.Add(jdoor)

                                            End With
                                        Else
                                            Dim jdoorwindow As New JWindow
                                            With jdoorwindow
                                                .Width = doo.Width
                                                .Height = doo.Height
                                                .SourceObject = doo

                                                .Exposure = wallexposure

                                                .Construction = CType(doo.Construction, JWindowConstruction)
                                                .Adjustments = doo.GlazingAdjustments

                                                walladded.Windows.Add(jdoorwindow)
                                                doo.Tag = jdoorwindow

                                            End With
                                        End If
                                    Next

                                End With

                            End If

                        Next
                        ' Each extra generic surface adds one wall with its own length, average
                        ' height and exposure, without going through GetExposure, and its windows
                        ' take the generic wall's exposure. Constructions that validation set to
                        ' Nothing pass through the cast as Nothing.
                        For Each genericwall In rr.AdditionalHeatlossSurfaces.Walls
                            Dim mywall As New JWall
                            mywall.Length = genericwall.Length
                            mywall.Height = genericwall.AverageHeight
                            mywall.WallConstruction = CType(genericwall.Construction, JWallConstruction)
                            mywall.SourceObject = genericwall
                            mywall.Exposure = genericwall.Exposure
                            mjRoom.Walls.Add(mywall)


                            For Each genericwindow In genericwall.Windows
                                Dim jwindow As New JWindow
                                With jwindow
                                    .Width = genericwindow.Width
                                    .Height = genericwindow.Height
                                    .Construction = CType(genericwindow.Construction, JWindowConstruction)
                                    .Adjustments = genericwindow.ManualJGlazingAdjustments
                                    .SourceObject = genericwindow
                                    .Exposure = genericwall.Exposure
                                    mywall.Windows.Add(jwindow)
                                End With

                            Next
                        Next
                    End With ' with Jroom object
                Else
                    '' no heating or cooling in room - create zero load
                    rr.JZoneLoad = New JZoneLoad
                End If
            Next

        Next

        ' convert ducts

        ConvertDuctSystems(doc, build)

        ' Duct systems are converted only after the loop, because they refer by ID to the
        ' floorplans created above.
        Return build

    End Function


    ''' <summary>
    ''' Prepares the geometry for conversion. It recomputes exposed floor and ceiling areas for
    ''' every room when any room lacks them, refreshes each floorplan's exposed surfaces, sets
    ''' basement temperatures to the above-grade values, and drops duct systems whose floorplans are
    ''' gone.
    ''' </summary>
    Public Shared Sub ValidateProject(ByVal project As CADDocument)

        ' A single uncalculated room is enough to recompute all rooms, and the recompute also
        ' clears each room's manual heat-loss flag.
        If IsProjectCalculated(project) = False Then
            For Each fp In project.Floorplans
                For Each rr In fp.Rooms
                    ASHRAEHeatloss.CalculateRoomExposedFloorCeilingAreas(rr)
                    rr.IsManualHeatloss = False
                Next
            Next

        End If

        ' This refresh runs on every call, whether or not the areas were recomputed.
        For Each fp In project.Floorplans
            fp.UpdateExposedSurfaces()
        Next


        '' set room basement = room above grade temp basiscally )noow )
        project.DesignSettings.RoomCoolingTempBasement = project.DesignSettings.RoomCoolingTempAboveGrade
        ' Together with the cooling line above, the basement heating and cooling temperatures are
        ' overwritten with the above-grade values on every run, so separate basement settings do
        ' not survive a calculation.
        project.DesignSettings.RoomTempBasement = project.DesignSettings.RoomTempAboveGrade

        '' revalidate duct systems
        '' could be an issue where revising a ducts verison in a project will cause jductsystems to become out of sync with CADDocument.MJDuctSystems
        '' added 5910
        Dim removelist As New MJDuctSystemsCollection
        ' Duct systems with no floorplan, or whose primary floorplan ID no longer exists, are
        ' gathered first and removed after the loop, which avoids changing the collection while it
        ' is being enumerated. A system with no primary ID but at least one floorplan is kept.
        For Each ds In project.DesignSettings.ManualJ.DuctSystems
            If ds.FloorplanCount = 0 Then
                removelist.Add(ds)
            ElseIf ds.PrimaryFloorplanID.HasValue Then
                If Not project.Floorplans.Contains(ds.PrimaryFloorplanID.Value) Then
                    removelist.Add(ds)
                End If
            End If

        Next

        For Each ds In removelist
            project.DesignSettings.ManualJ.DuctSystems.Remove(ds)
        Next
    End Sub


    ''' <summary>
    ''' Returns False as soon as any room has no exposed floor area collection, and True otherwise,
    ''' including for a document with no floorplans or no rooms. No return type is declared, so the
    ''' result is an Object that holds a Boolean.
    ''' </summary>
    Public Shared Function IsProjectCalculated(ByVal project As CADDocument)

        '' cehckfor any room which has not been calcualted before previous loop
        For Each fp In project.Floorplans
            For Each rr In fp.Rooms
                If rr.ExposedFloorAreas Is Nothing Then
                    '' means this room was not included in calculation - room just created or something
                    ' so run all area checks
                    Return False

                End If
            Next
        Next

        Return True

    End Function
    ''' <summary>
    ''' Brings the document to a state the conversion can use. It checks the climate location
    ''' source, fills in missing infiltration, combustion and air handler values, replaces
    ''' constructions of the wrong type with Manual J defaults, and clamps the basement width.
    ''' </summary>
    Public Shared Sub ValidateMJConstructions(ByVal project As CADDocument)
        Dim newdesign As ConstructionDefaults

        ' Locations from the current climate table and sources containing J8 are kept as they are.
        ' User locations are kept only if the cooling temperature, altitude and wet bulb are all
        ' set; otherwise they are replaced, like every other source, by the first climate-table
        ' match for Chicago. The J8 and USER tests ignore case through ToUpper.
        If project.DesignSettings.DesignLocation.Source = ClimateData2014.Source Then
            '' no side effect, nothing needs revising
        ElseIf project.DesignSettings.DesignLocation.Source.ToUpper.Contains("J8") Then
        ElseIf project.DesignSettings.DesignLocation.Source.ToUpper.Contains("USER") Then
            With project.DesignSettings.DesignLocation
                If .OutdoorCoolingDesignTemp Is Nothing Or .Altitude Is Nothing Or .WetBulb Is Nothing Then

                    project.DesignSettings.DesignLocation = ClimateData2014.Locations().FilterByCity("Chicago")(0)
                End If
            End With
        Else
            ' unknown sources reset to chicago
            project.DesignSettings.DesignLocation = ClimateData2014.Locations().FilterByCity("Chicago")(0)

        End If

        ' A storey count below 1 is raised to 1, so the infiltration inputs always have at least
        ' one storey.
        If project.InfiltrationSettings.ManualJ.Storeys < 1 Then

            project.InfiltrationSettings.ManualJ.Storeys = 1

        End If

        ' A missing combustion load defaults to 100,000 Btu/h.
        If project.DesignSettings.ManualJ.AtmosphericCombustionLoad Is Nothing Then
            project.DesignSettings.ManualJ.AtmosphericCombustionLoad = 100000 * UnitPower.Btu_per_Hour
        End If


        '' make sure ahu air flows are set
        With project.DesignSettings.AirHandlerDefaultSettings
            ' Airflow mode always needs a heating flow, and needs a cooling flow only when cooling
            ' is included; missing flows become zero rather than a default flow. Delta T mode
            ' fills missing values from the air handler's default constants.
            If .SizingMode = AirHandlerSizingMode.AirFlowCFM Then
                If .FlowRateHeating Is Nothing Then .FlowRateHeating = UnitVolumetricFlowRate.Zero
                If project.DesignSettings.IncludeCoolingLoad AndAlso .FlowRateCooling Is Nothing Then
                    .FlowRateCooling = UnitVolumetricFlowRate.Zero
                End If
            ElseIf .SizingMode = AirHandlerSizingMode.DeltaT Then

                If .HeatingDeltaT Is Nothing Then
                    .HeatingDeltaT = .DEFAULT_HEATING_DELTA_T
                End If
                If .CoolingDeltaT Is Nothing Then
                    .CoolingDeltaT = .DEFAULT_COOLING_DELTA_T
                End If
            End If
        End With

        ' set construction defaults 
        newdesign = ManualJHeatloss.DefaultConstructions

        ' Each document default whose type is not the Manual J type is replaced by the matching
        ' entry from the Manual J default set. The door default may be either a door construction
        ' or a window construction.
        With project.ConstructionDefaults

            '' insert check

            If Not TypeOf (.Window) Is JWindowConstruction Then .Window = newdesign.Window
            If Not TypeOf (.Wall) Is JWallConstruction Then .Wall = newdesign.Wall

            ' After the type check, the basement wall default is passed to BasementWalls.Validate
            ' whether or not it was replaced.
            If Not TypeOf (.BasementWall) Is JWallBelowGradeConstruction Then .BasementWall = newdesign.BasementWall
            'check for existing basement wall builder, and required wall config
            BasementWalls.BasementWalls.Validate(.BasementWall)

            If Not TypeOf (.Roof) Is JCeilingConstruction Then .Roof = newdesign.Roof
            If Not TypeOf (.Skylight) Is JSkylightConstruction Then .Skylight = newdesign.Skylight

            If Not TypeOf (.Door) Is JDoorConstruction And Not TypeOf (.Door) Is JWindowConstruction Then .Door = newdesign.Door
            If Not TypeOf (.UnheatedFloor) Is JFloorConstruction Then .UnheatedFloor = newdesign.UnheatedFloor

            ' Missing slab values get fixed defaults: a fixed slab configuration code, and R-5 for
            ' both slab and basement insulation.
            If .JSlabInsulationConfig = String.Empty Then .JSlabInsulationConfig = "22B"
            If .SlabInsulation Is Nothing Then .SlabInsulation = 5 * UnitRValue.R
            If .BasementInsulation Is Nothing Then .BasementInsulation = 5 * UnitRValue.R

            ' The basement width is clamped to 20–32 ft, so 15 ft becomes 20, 40 ft becomes 32,
            ' and 26 ft stays as it is.
            If .BasementWidth < 20 * UnitLength.Feet Then .BasementWidth = 20 * UnitLength.Feet
            If .BasementWidth > 32 * UnitLength.Feet Then .BasementWidth = 32 * UnitLength.Feet
        End With

        ''  validate each wall and floor in each room for MJ construction settings
        '' this step is required because user could load older than V9 project where roof / floor cosntruction data was stored as ??? This does not seem to be happening anymore.

        For Each fp In project.Floorplans
            For Each cwall As Wall In fp.Walls
                ' Each wall, window, door, room floor, ceiling and skylight with a construction of
                ' the wrong type takes the document default checked just above, so the casts in
                ' ConvertToMJ meet the expected types.
                If Not TypeOf (cwall.AboveGradeConstruction) Is JWallConstruction Then
                    cwall.AboveGradeConstruction = project.ConstructionDefaults.Wall
                End If

                ' Every wall's basement construction is then passed to BasementWalls.Validate,
                ' whether replaced or not.
                If Not TypeOf (cwall.BasementWallConstruction) Is JWallBelowGradeConstruction Then
                    cwall.BasementWallConstruction = project.ConstructionDefaults.BasementWall
                End If

                '' making sure builder exists and config is correct
                BasementWalls.BasementWalls.Validate(cwall.BasementWallConstruction)

                For Each cwin In cwall.Windows
                    If Not TypeOf (cwin.Construction) Is JWindowConstruction Then
                        cwin.Construction = project.ConstructionDefaults.Window
                    End If
                Next
                For Each cdoor In cwall.Doors
                    ' A door construction passes the check if it is either a door construction or
                    ' a window construction, which matches the two paths doors take in
                    ' ConvertToMJ.
                    If Not TypeOf (cdoor.Construction) Is JDoorConstruction And Not TypeOf (cdoor.Construction) Is JWindowConstruction Then
                        cdoor.Construction = project.ConstructionDefaults.Door
                    End If
                Next
            Next

            '' validate construction types floor ceilings
            For Each rr In fp.Rooms
                If Not TypeOf (rr.FloorConstruction) Is JFloorConstruction Then
                    rr.FloorConstruction = project.ConstructionDefaults.UnheatedFloor
                End If

                If Not TypeOf (rr.CeilingConstruction) Is JCeilingConstruction Then
                    rr.CeilingConstruction = project.ConstructionDefaults.Roof
                End If

                For Each csk As Skylight In rr.Skylights
                    If Not TypeOf (csk.Construction) Is JSkylightConstruction Then
                        csk.Construction = project.ConstructionDefaults.Skylight
                    End If
                Next

                For Each genericwall In rr.AdditionalHeatlossSurfaces.Walls
                    If Not TypeOf (genericwall.Construction) Is JWallConstruction Then
                        ' Generic walls and their windows with a wrong-typed construction are set
                        ' to Nothing instead of taking a default.
                        genericwall.Construction = Nothing
                    End If

                    For Each win In genericwall.Windows
                        If Not TypeOf (win.Construction) Is JWindowConstruction Then
                            win.Construction = Nothing
                        End If
                    Next
                Next

            Next

        Next

    End Sub

    ''' <summary>
    ''' Returns N for room dividers, hot partitions, unexposed walls, and exposed walls with a room
    ''' on both sides or on neither side. For an exposed wall with a room on one side only, it takes
    ''' the wall's vector when the room is on the left and the reversed vector when it is on the
    ''' right. The angle is that direction's angle minus 180 and minus the north angle, wrapped into
    ''' the range 0 to 360.
    ''' </summary>
    Friend Shared Function GetExposure(ByVal sourceWall As Wall) As Fenestration.Exposure
        Dim direction As Belderio.CAD.Geometry.Vector = Nothing
        If sourceWall.RoomDivider Then
            Return Fenestration.Exposure.N
        ElseIf sourceWall.IsHotPartition Then
            Return Fenestration.Exposure.N
        ElseIf sourceWall.IsExposed Then
            If sourceWall.LeftRoom Is Nothing And sourceWall.RightRoom IsNot Nothing Then direction = sourceWall.Vector.ReverseVector
            If sourceWall.RightRoom Is Nothing And sourceWall.LeftRoom IsNot Nothing Then direction = sourceWall.Vector
            If direction IsNot Nothing Then
                ' For example, with a direction of 90° and a north angle of 0, 90 − 180 gives −90.
                ' VB Mod keeps the sign, so −90 Mod 360 is −90, and adding 360 gives 270, which
                ' falls in the E sector.
                Dim angle As Double = direction.AngleDegrees - 90 - 90
                angle -= sourceWall.Document.DesignSettings.NorthAngleDegrees
                angle = angle Mod 360
                If angle < 0 Then angle += 360
                ' The eight 45-degree sectors are centred on 0, 45, … 315 and run N, NW, W, SW, S,
                ' SE, E, NE as the angle grows. A boundary value such as 22.5 belongs to the lower
                ' sector.
                Select Case True
                    Case angle > 337.5 Or angle <= 22.5
                        Return Fenestration.Exposure.N
                    Case angle > 22.5 And angle <= 67.5
                        Return Fenestration.Exposure.NW
                    Case angle > 67.5 And angle <= 112.5
                        Return Fenestration.Exposure.W
                    Case angle > 112.5 And angle <= 157.5
                        Return Fenestration.Exposure.SW
                    Case angle > 157.5 And angle <= 202.5
                        Return Fenestration.Exposure.S
                    Case angle > 202.5 And angle <= 247.5
                        Return Fenestration.Exposure.SE
                    Case angle > 247.5 And angle <= 292.5
                        Return Fenestration.Exposure.E
                    Case angle > 292.5 And angle <= 337.5
                        Return Fenestration.Exposure.NE
                    Case Else
                        Return Fenestration.Exposure.N
                End Select
            Else
                Return Fenestration.Exposure.N
            End If
        Else
            Return Fenestration.Exposure.N
        End If
    End Function

    ''' <summary>
    ''' Validates floorplan references first, then turns each duct system with at least one
    ''' floorplan into a model duct system, keeping the document's order. Its primary and secondary
    ''' floorplans are looked up by ID string among those ConvertToMJ created and are left unset
    ''' when not found, while duct settings and scenario are assigned directly.
    ''' </summary>
    Private Shared Sub ConvertDuctSystems(ByVal doc As CADDocument, ByVal build As JBuilding)
        doc.DesignSettings.ManualJ.DuctSystems.ValidateFloorplanRefs(doc)
        For Each ds In doc.DesignSettings.ManualJ.DuctSystems
            If ds.FloorplanCount > 0 Then
                Dim jds As New JDuctSystem
                With jds
                    .Name = ds.Name
                    If build.Floorplans.Contains(ds.PrimaryFloorplanID.ToString) Then .PrimaryFloorplan = build.Floorplans(ds.PrimaryFloorplanID.ToString)
                    If build.Floorplans.Contains(ds.SecondaryFloorplanID.ToString) Then .SecondaryFloorplan = build.Floorplans(ds.SecondaryFloorplanID.ToString)
                    .DuctSettings = ds.DuctSettings
                    .Scenario = ds.Scenario
                    build.DuctSystems.Add(jds)
                End With
            End If
        Next
    End Sub

#End Region


End Class
