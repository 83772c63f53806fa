' Converts a CAD heating project into a CSA 2012 building model, runs the CSA load calculation on
' it, and copies the results back onto the drawing's rooms, walls, openings and skylights. The
' path is as follows. ConvertToCSA first calls ValidateCSAConstructions and then ValidateProject.
' It then walks every floorplan and room, building CSA rooms, floors, ceilings, walls, windows,
' doors and skylights. DoLoadCalculation calculates that model and maps the figures back to the
' drawing. Each CSA object keeps its drawing entity in SourceObject, and several drawing entities
' keep their CSA object in Tag. The project caches Cached_CSABuilding and Cached_CSARoom, and the
' design north angle, are shared state that these calls read and overwrite.
#Region "Libraries"

Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.EnumHelper
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.HeatLoss.CSA2012.AIM2
Imports Belderio.HeatLoss.ManualJ.Fenestration
Imports Belderio.LoopCAD.Conversion
Imports Belderio.Radiant
Imports Belderio.Units

#End Region

Public Class CSAConverter

    ''' <summary>
    ''' Entry point for a load. Quick-design documents are handed to QuickDesignHeatlossCSA2012, and
    ''' this method returns whatever that call leaves in Cached_CSABuilding. Any other document goes
    ''' through DoLoadCalculation, and its building is cached on the project and returned.
    ''' </summary>
    Public Shared Function CalculateLoad(project As CADDocument) As CSABuilding

        ' Clearing the cache first means the Is Nothing test below always passes, so every call
        ' recomputes instead of returning an earlier building.
        project.Cached_CSABuilding = Nothing

        If project.Cached_CSABuilding Is Nothing Then
            If (project.DocumentType = DocumentType.QuickDesign) Then
                Dim qd As New QuickDesignHeatlossCSA2012
                qd.UpdateHeatloss(project)
                Return project.Cached_CSABuilding
            Else
                project.Cached_CSABuilding = DoLoadCalculation(project)
                Return project.Cached_CSABuilding
            End If

        End If
        Return project.Cached_CSABuilding
    End Function

    ''' <summary>
    ''' Every member is Shared, and the private constructor stops callers from creating instances.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Turns the difference between two exposure enum values into degrees, with each step worth
    ''' 360/8 = 45 degrees. For example, a current index two above the reference gives 90, and one
    ''' three below gives -135.
    ''' </summary>
    Public Shared Function CalculateNorthArrowRotation(refExposure As Belderio.HeatLoss.CSA2012.Exposure, currentExposure As Belderio.HeatLoss.CSA2012.Exposure) As Double
        Dim refIndex As Integer = refExposure
        Dim currentIndex As Integer = currentExposure
        Return (currentIndex - refIndex) * 360 / 8
    End Function

    ''' <summary>
    ''' Runs the CSA calculation on an existing building and returns True in every case that does
    ''' not throw. The two totals are read before the calculation runs.
    ''' </summary>
    Public Shared Function AssertBuildingLoad(build As CSABuilding) As Boolean
        Dim heatGainTotal = build.LoadResult().HeatGain.TotalLoad.RawValue
        Dim heatLossTotal = build.LoadResult().Heatloss.TotalLoad.RawValue
        CSA2012.Calculations.Calculate(build)
        Return True
    End Function

    ''' <summary>
    ''' Full pipeline for non-quick-design documents. The manual method runs first, then the
    ''' document is converted, the CSA calculation runs, and results are written onto the project,
    ''' each CAD room, and its walls, openings and skylights.
    ''' </summary>
    Public Shared Function DoLoadCalculation(project As CADDocument) As CSABuilding

        Dim calc As New ManualHeatlossMethod
        calc.CalculateHeatloss(project)
        Dim build = ConvertToCSA(project)

        ' Auto-rotation for peak cooling is requested only when both the solar-gain rotation
        ' setting and the cooling-load setting are on.
        build.AutoRotateForMaxCoolingLoad = project.DesignSettings.AutoRotateForMaxSolarGain And project.DesignSettings.IncludeCoolingLoad
        Dim oldExposure, newexposure As Belderio.HeatLoss.CSA2012.Exposure
        ' The first wall's exposure is sampled before and after the calculation. A change means
        ' the calculation rotated the building. With no walls, both variables keep their enum
        ' default, so no rotation is applied.
        If build.Rooms.Walls.Count > 0 Then
            oldExposure = build.Rooms.Walls(0).Exposure
        End If
        CSA2012.Calculations.Calculate(build)
        If build.Rooms.Walls.Count > 0 Then
            newexposure = build.Rooms.Walls(0).Exposure
        End If
        ' The north arrow is turned by the same number of 45-degree steps as the building. For
        ' example, a first wall that moves two enum steps adds 90 degrees to NorthAngleDegrees.
        If newexposure <> oldExposure Then
            project.DesignSettings.NorthAngleDegrees += CalculateNorthArrowRotation(oldExposure, newexposure)
        End If
        ' The project-level infiltration object is replaced, not updated. Its sensible part
        ' bundles infiltration, heating ventilation and duct loss, and its flow adds the HRV flow
        ' to the infiltration flow.
        project.InfiltrationHeatLoss = New InfiltrationHeatLoss
        project.InfiltrationHeatLoss.LatentHeatloss = build.InfiltrationHeatLoss.LatentHeatloss

        project.InfiltrationHeatLoss.SensibleHeatloss = build.InfiltrationHeatLoss.SensibleHeatloss + build.VentilationHeating.TotalLoad + build.HeatLoss.DuctLoad
        project.InfiltrationHeatLoss.InfiltrationFlowRate = build.InfiltrationHeatLoss.InfiltrationFlowRate + build.VentilationHeating.HRVFlowRate

        For Each csaroom As Belderio.HeatLoss.CSA2012.Room In build.Rooms

            ' The cast relies on ConvertToCSA having set each CSA room's SourceObject to its CAD
            ' room.
            Dim ccadroom = CType(csaroom.SourceObject, DrawingEntities.Room)
            ccadroom.Cached_CSARoom = csaroom

            ' Rooms that are neither heated nor cooled skip all result mapping and have their
            ' cached CSA room removed.
            If csaroom.IsHeated Or csaroom.IsCooled Then

                ccadroom.AdditionalLoss = csaroom.AdditionalHeatLoad
                ccadroom.InfiltrationHeatloss.Clear()
                ' The room's sensible infiltration figure holds infiltration, ventilation and duct
                ' loss together, mirroring the project total above.
                ccadroom.InfiltrationHeatloss.SensibleHeatloss = csaroom.InfiltrationLoss + csaroom.VentilationLoss + csaroom.HeatLoss.DuctLoad
                ' Manual-heat-loss rooms take the CSA radiant-design sensible total as their
                ' conductive loss and zero their ceiling and floor figures. The second Clear
                ' leaves their infiltration figure empty after it was set just above.
                If ccadroom.IsManualHeatloss Then
                    ccadroom.CeilingLoss = UnitPower.Zero
                    ccadroom.FloorLoss = UnitPower.Zero
                    ccadroom.ConductiveHeatloss = csaroom.HeatLoss.TotalSensibleForRadiantDesign
                    ccadroom.FloorRadiantPanel.Heating_BacklossExterior = csaroom.HeatLoss.FloorRadiantPanelLossExternal
                    ccadroom.FloorRadiantPanel.Heating_BacklossInteriors = csaroom.HeatLoss.FloorRadiantPanelLossInternal
                    ccadroom.InfiltrationHeatloss.Clear()
                Else
                    ' Non-manual rooms take the conductive loss less the radiant backloss. The
                    ' backloss is stored separately on the floor radiant panel below.
                    ccadroom.ConductiveHeatloss = csaroom.HeatLoss.TotalConductiveLessRadiantBackloss
                    ' The foundation holds the basement walls too, which are the room's below-grade wall loss.
                    ccadroom.FloorLoss = csaroom.Floors.NonRadiant.TotalHeatLoss + csaroom.HeatLoss.Foundation - If(csaroom.BasementFloor Is Nothing, UnitPower.Zero, csaroom.BasementFloor.WallLoss)
                    ccadroom.FloorRadiantPanel.Heating_BacklossExterior = csaroom.HeatLoss.FloorRadiantPanelLossExternal
                    ccadroom.FloorRadiantPanel.Heating_BacklossInteriors = csaroom.HeatLoss.FloorRadiantPanelLossInternal
                    ccadroom.CeilingLoss = csaroom.Ceilings.TotalHeatLoss

                    ' BelowGradeWallLoss is written only when a basement floor exists. Otherwise
                    ' the room keeps whatever value it already held.
                    If csaroom.BasementFloor IsNot Nothing Then
                        ccadroom.BelowGradeWallLoss = csaroom.BasementFloor.WallLoss
                    End If

                    ' Each CSA wall is routed back by the type of its SourceObject. Drawing walls
                    ' accumulate with += because one drawing wall can bound several rooms, while
                    ' generic walls are overwritten and also receive heat gain.
                    For Each agw As AboveGradeWall In csaroom.Walls

                        If TypeOf agw.SourceObject Is DrawingEntities.Wall Then
                            Dim cwall = CType(agw.SourceObject, DrawingEntities.Wall)
                            cwall.AboveGradeHeatloss += agw.HeatLoss

                        ElseIf TypeOf agw.SourceObject Is GenericHeatlossSurfaces.GenericWall Then
                            Dim cgenwall = CType(agw.SourceObject, GenericHeatlossSurfaces.GenericWall)
                            cgenwall.HeatLoss = agw.HeatLoss
                            cgenwall.HeatGain = agw.HeatGain
                        End If

                    Next

                    ' The window list also holds glazed doors. ConvertToCSA turns doors with
                    ' glazing constructions into CSA windows, so a Door source is handled here as
                    ' well as windows and generic windows.
                    For Each win As Belderio.HeatLoss.CSA2012.Window In csaroom.Walls.Windows

                        If TypeOf win.SourceObject Is DrawingEntities.Door Then
                            Dim cdoor = CType(win.SourceObject, DrawingEntities.Door)
                            cdoor.Heatloss = win.HeatLoss
                        ElseIf TypeOf win.SourceObject Is DrawingEntities.Window Then
                            Dim cwin = CType(win.SourceObject, DrawingEntities.Window)
                            cwin.Heatloss = win.HeatLoss
                        ElseIf TypeOf win.SourceObject Is GenericHeatlossSurfaces.GenericWindow Then
                            Dim cwin = CType(win.SourceObject, GenericHeatlossSurfaces.GenericWindow)
                            cwin.Heatloss = win.HeatLoss
                            cwin.HeatGain = win.HeatGain
                        End If

                    Next

                    ' Opaque CSA doors are only ever created from drawing doors in ConvertToCSA,
                    ' so the direct cast matches how they were built.
                    For Each csadoor As Belderio.HeatLoss.CSA2012.Door In csaroom.Walls.Doors
                        Dim cdoor = CType(csadoor.SourceObject, DrawingEntities.Door)
                        cdoor.Heatloss = csadoor.HeatLoss
                    Next

                    ' Skylight sources are the drawing skylights attached when the exposed ceiling
                    ' was built.
                    For Each csaskylight As Belderio.HeatLoss.CSA2012.Skylight In csaroom.Ceilings.Skylights
                        Dim cskylight = CType(csaskylight.SourceObject, Belderio.CAD.Document.Skylight)
                        cskylight.Heatloss = csaskylight.Heatloss
                    Next

                End If
                ' A negative conductive result, for example after subtracting radiant backloss, is
                ' clamped to zero for both the manual and the non-manual branch.
                If ccadroom.ConductiveHeatloss < UnitPower.Zero Then
                    ccadroom.ConductiveHeatloss = UnitPower.Zero
                End If
            Else
                ccadroom.Cached_CSARoom = Nothing
            End If

        Next

        Return build

    End Function

    ''' <summary>
    ''' Builds an uncalculated CSA building from the document. Validation runs first and may replace
    ''' the design location and constructions. Global settings are then copied, followed by one CSA
    ''' floorplan per CAD floorplan, one CSA room per heated or cooled room, and that room's
    ''' surfaces.
    ''' </summary>
    Public Shared Function ConvertToCSA(ByVal doc As CADDocument) As CSABuilding

#Region "Convert Config Parameters"
        Dim flag As Boolean = True

        Dim csa As New CSABuilding

        ' Constructions and location are validated before anything is read from them, and
        ' ValidateProject then makes sure exposed floor, ceiling and surface data exist before the
        ' area calculations below use them.
        ValidateCSAConstructions(doc)
        ValidateProject(doc)

        csa.DesignLocation = doc.DesignSettings.DesignLocation.Clone
        ' The mean soil temperature is taken from the document's design settings and written onto
        ' the copied location.
        csa.DesignLocation.MeanSoilTemp = doc.DesignSettings.SoilTemperature

        csa.SoilType = doc.DesignSettings.CSASettings.SoilType
        csa.WaterTable = doc.DesignSettings.CSASettings.WaterTable

        With csa.InfiltrationSettings
            ' AIM2 infiltration settings are copied through a save and restore of their state.
            .RestoreState(doc.InfiltrationSettings.AIM2.SaveState)
        End With

        ' The level count is capped at four and raised to at least one. For example, a five-level
        ' plan becomes 4, and a plan reporting zero becomes 1.
        csa.Levels = Math.Min(doc.Floorplans.HighestLevelCount, 4)
        If csa.Levels <= 0 Then
            csa.Levels = 1
        End If

        ' Stories are counted in tenths so that half stories can be expressed. Ten means one
        ' storey, and 15 means one and a half.
        Dim numberStories As Integer = csa.Levels * 10 'zero is first floor

        ' A basement lowers the storey count by how deep it sits. Under 2 ft keeps the full count,
        ' 2–6 ft removes half a storey, and over 6 ft removes a whole one. For example, two levels
        ' over a 7 ft basement give 20 - 10 = 10, which is OneStory.
        If doc.Floorplans.BottomFloorplan.StructureType = FloorplanStructureType.Basement Then
            Dim bottomFloorDepth As Measure(Of UnitLength) = doc.Floorplans.BottomFloorplan.Walls.AverageDepthBelowGrade
            ' flag is always True, so each test simply evaluates its depth condition.
            If flag = (bottomFloorDepth < 2 * UnitLength.Feet) Then
                numberStories = Math.Min(doc.Floorplans.HighestLevelCount, 4) * 10
            ElseIf flag = bottomFloorDepth.IsBetween(2 * UnitLength.Feet, 6 * UnitLength.Feet) Then
                numberStories = Math.Min(doc.Floorplans.HighestLevelCount, 4) * 10 - 5
            ElseIf flag = (bottomFloorDepth > 6 * UnitLength.Feet) Then
                numberStories = Math.Min(doc.Floorplans.HighestLevelCount, 4) * 10 - 10
            End If
        End If

        ' Maps tenths to the AIM2 storey setting. Anything under 10 is basement only, 15 counts as
        ' one storey, 25 as three, and 30 or more as four. For example, one level over a 3 ft
        ' basement gives 5, which is BasementOnly.
        Select Case numberStories
            Case Is < 10
                csa.InfiltrationSettings.NumStories = AIM2Settings.NumberOfStories.BasementOnly
            Case 10
                csa.InfiltrationSettings.NumStories = AIM2Settings.NumberOfStories.OneStory
            Case 15
                csa.InfiltrationSettings.NumStories = AIM2Settings.NumberOfStories.OneStory
            Case 20
                csa.InfiltrationSettings.NumStories = AIM2Settings.NumberOfStories.TwoStory
            Case 25
                csa.InfiltrationSettings.NumStories = AIM2Settings.NumberOfStories.ThreeStory
            Case 30
                csa.InfiltrationSettings.NumStories = AIM2Settings.NumberOfStories.FourStory
            Case Else
                csa.InfiltrationSettings.NumStories = AIM2Settings.NumberOfStories.FourStory
        End Select

        ' The infiltration model takes the highest ceiling above grade across all floorplans.
        csa.InfiltrationSettings.HighestCeilingHeight = doc.Floorplans.HighestCeilingHeightAboveGrade

#Region "CSA Hrv System Settings"

        ' Heating ventilation is always modelled as HRV, with capacity, sensible efficiency and
        ' the other supply and exhaust flows copied from the heating ventilation settings.
        With csa.VentilationHeating
            .VentilationMode = CSAVentilationMode.HRV
            .HRVFlowRate = doc.InfiltrationSettings.HeatingVentilation.HRVCapacity
            .HRVSensibleEffectiveness = doc.InfiltrationSettings.HeatingVentilation.HRVSensibleEfficiency
            .SupplyOnly = doc.InfiltrationSettings.HeatingVentilation.OtherSuppliedAirFlow
            .ExhaustOnly = doc.InfiltrationSettings.HeatingVentilation.OtherExhaustAirFlow
        End With

        ' Cooling ventilation reuses the heating HRV capacity and efficiency. It adds its own ATRE
        ' efficiency and its own supply-only and exhaust-only flows.
        With csa.VentilationCooling
            .VentilationMode = CSAVentilationMode.HRV
            .HRVFlowRate = doc.InfiltrationSettings.HeatingVentilation.HRVCapacity
            .HRVSensibleEffectiveness = doc.InfiltrationSettings.HeatingVentilation.HRVSensibleEfficiency
            .ATRE_Efficiency = doc.InfiltrationSettings.CoolingVentilation.ATRE_Efficiency
            .SupplyOnly = doc.InfiltrationSettings.CoolingVentilation.OtherSuppliedAirFlow
            .ExhaustOnly = doc.InfiltrationSettings.CoolingVentilation.OtherExhaustAirFlow
        End With

#End Region

        csa.IndoorHeatingTemp = doc.DesignSettings.RoomTempAboveGrade
        csa.IndoorCoolingTemp = doc.DesignSettings.RoomCoolingTempAboveGrade
        csa.NumOfPersons = doc.DesignSettings.CSASettings.NumOccupants
        csa.InternalLoadAttributionMode = doc.DesignSettings.CSASettings.InternalLoadAttributionMode
        ' The air handler defaults are cloned before being handed to the CSA model.
        csa.DefaultAirHandler = doc.DesignSettings.AirHandlerDefaultSettings.Clone()
        csa.CalculateAirFlowEnabled = doc.DesignSettings.CSAAirFlowCalculationsEnabled

#End Region

#Region "Create Units"
        For Each cadfp In doc.Floorplans

#Region "CREATE FLOORPLAN"

            '• A floorplan is created for every floorplan that exists in LoopCAD
            Dim csafp = csa.Floorplans.AddNew(cadfp.Name)

            ' Each CSA floorplan's level is capped at four, like the building level count.
            csafp.Level = Math.Min(cadfp.LevelCount, 4)

#End Region

#Region "CREATE ROOM"

            For Each ccadroom In cadfp.Rooms
                ' Only heated or cooled rooms get a full CSA room. Other rooms receive a
                ' placeholder cached room in the Else branch further down.
                If ccadroom.IsHeated Or ccadroom.IsCooled Then

                    Dim croom As New Belderio.HeatLoss.CSA2012.Room
                    With croom
                        .DuctLocation = ccadroom.CSADuctLocation
                        .DuctInsulation = ccadroom.CSADuctInsulation
                        If ccadroom.IsManualHeatloss = True Then
                            .ManualHeatLoss = ccadroom.ManualUnitHeatLoss * ccadroom.InteriorArea
                        End If
                        ' The CSA room is linked back to its CAD room and added to the floorplan
                        ' before its other fields are filled. DoLoadCalculation later uses
                        ' SourceObject to find the CAD room again.
                        .SourceObject = ccadroom
                        csafp.Rooms.Add(croom)

                        .Name = ccadroom.Name
                        ' The level group joins the floorplan level count and name. For example,
                        ' level count 2 on a floorplan named Main gives "2-Main".
                        .LevelGroup = cadfp.LevelCount & "-" & cadfp.Name
                        .AverageHeight = ccadroom.CeilingHeight
                        .Area = ccadroom.GrossArea

                        .CoolingZone = ccadroom.CoolingZone
                        .HeatingZone = ccadroom.ZoneName

                        .IsCooled = ccadroom.IsCooled
                        .IsHeated = ccadroom.IsHeated
                        .IsAirCooled = ccadroom.IsCooled    'CSA does not consider water cooling
                        ' And binds tighter than Or here. A room is air heated when its primary
                        ' heating is forced air, or when it has more than 0.5 Btu/h of
                        ' supplemental heat and a forced-air secondary system.
                        .IsAirHeated = (ccadroom.HeatingType.ID = HeatingType.ForcedAir.id) Or (ccadroom.SupplementalHeat > 0.5 * UnitPower.Btu_per_Hour) And (ccadroom.SecondaryHeatingType.ID = HeatingType.ForcedAir.id)

                        .IsOccupiedAtPeakCooling = ccadroom.IsOccupiedAtPeakCooling
                        .HeatingDesignTemperature = ccadroom.HeatingDesignTemperature
                        .CoolingDesignTemperature = ccadroom.CoolingDesignTemperature
                        .AdditionalHeatLoad = ccadroom.AdditionalLoss


                        If ccadroom.IsManualHeatloss Then
                            .ManualHeatLoss = ccadroom.ManualUnitHeatLoss * ccadroom.InteriorArea
                        End If

#Region "AREAS"
                        '• The exposed floor area of a room is the total unconditioned area exposed to the exterior
                        Dim ExposedFloorArea As Measure(Of UnitArea) = cadfp.ConvertAreaFromWorld(ccadroom.ExposedFloorAreas.TotalArea)
                        '• The floor area modeled as slab or basement loss is the difference between the gross area and the exposed area and the interior partitions
                        Dim InternalFloorArea As Measure(Of UnitArea) = ccadroom.GrossArea - ExposedFloorArea - cadfp.ConvertAreaFromWorld(ccadroom.InteriorFloorPartitions.TotalArea)

                        ' A negative remainder, which arises when exposed and partition areas
                        ' exceed the gross area, is clamped to zero.
                        If InternalFloorArea < UnitArea.Zero Then InternalFloorArea = UnitArea.Zero

#End Region

#Region "CEILINGS / SKYLIGHTS"

                        ' The floor and foundation block runs only when the room has exposed floor
                        ' area, measured in world units, or is a crawl space. Slab and basement
                        ' rooms with no exposed floor area get no slab or basement floor here.
                        If (ccadroom.ExposedFloorAreas.TotalArea > 0 Or ccadroom.StructureType = FloorplanStructureType.CrawlSpace) Then
                            Select Case ccadroom.StructureType
                                Case FloorplanStructureType.CrawlSpace
                                    'CreateFloor Here
                                    If (ccadroom.ExposedSpaceBelow.ID <> SpaceBelowType.ConditionedBasement.ID) Or ccadroom.ExposedSpaceBelow.ID <> SpaceBelowType.HeatedSpace.ID And ccadroom.HeatingType.ID = HeatingType.Radiant.ID Then
                                        ' Exposed floor areas of 1 ft² or less are ignored rather
                                        ' than modelled as a floor.
                                        If (ExposedFloorArea > 1 * UnitArea.Feet2) Then

                                            Dim csafloor = New Belderio.HeatLoss.CSA2012.Floor

                                            csafloor.IsInternalPartition = False
                                            csafloor.Area = ExposedFloorArea

                                            ' Exposed floors over a conditioned basement or heated
                                            ' space are modelled as having conditioned space
                                            ' below. Every other space-below type counts as
                                            ' ventilated.
                                            Select Case ccadroom.ExposedSpaceBelow.ID
                                                Case Is = SpaceBelowType.ConditionedBasement.ID, SpaceBelowType.HeatedSpace.ID
                                                    csafloor.SpaceBelow = SpaceCondition.Conditioned
                                                Case Else
                                                    csafloor.SpaceBelow = SpaceCondition.Ventilated
                                            End Select

                                            ' Radiant rooms describe the floor with the radiant
                                            ' panel's name and assembly RSI value instead of the
                                            ' room's floor construction.
                                            If ccadroom.IsRadiantHeating Then
                                                csafloor.Construction = New BuildingRv(ccadroom.RadiantPanel.RadiantPanel.PanelStructure.Name, ccadroom.RadiantPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv)
                                            Else
                                                csafloor.Construction = ccadroom.FloorConstruction
                                            End If

                                            csafloor.IsRadiantHeated = ccadroom.HeatingType.ID = HeatingType.Radiant.ID
                                            If csafloor.IsRadiantHeated Then
                                                csafloor.SurfaceTemperature = ccadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                                            End If
                                            csafloor.RvBelowTubing = ccadroom.RadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer
                                            croom.Floors.Add(csafloor)
                                        End If
                                    End If

                                    'The remaining area not modeled as a floor is treated as interior partitions.  (i.e. Interior slab floor)
                                    If ccadroom.HeatingType.ID = HeatingType.Radiant.ID Then
                                        If InternalFloorArea > 1 * UnitArea.Feet2 Then
                                            Dim csafloor = New Belderio.HeatLoss.CSA2012.Floor
                                            ' With backlosses included, the interior radiant floor
                                            ' is treated as a real heat-loss surface. Without them
                                            ' it is flagged as an internal partition.
                                            If ccadroom.IncludeBacklosses Then
                                                csafloor.IsInternalPartition = False
                                            Else
                                                csafloor.IsInternalPartition = True
                                            End If
                                            csafloor.Area = InternalFloorArea
                                            csafloor.SpaceBelow = SpaceCondition.Ventilated

                                            ' When the room overrides its heating design
                                            ' temperature, that value is used as the temperature
                                            ' below this floor.
                                            If ccadroom.OverrideHeatingDesignTemperature Then
                                                csafloor.OverrideHeatingTempBelow = ccadroom.HeatingDesignTemperature
                                            End If

                                            csafloor.Construction = New BuildingRv(ccadroom.RadiantPanel.RadiantPanel.PanelStructure.Name, ccadroom.RadiantPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv)
                                            csafloor.IsRadiantHeated = True
                                            csafloor.SurfaceTemperature = ccadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                                            csafloor.RvBelowTubing = ccadroom.RadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer
                                            croom.Floors.Add(csafloor)
                                        End If
                                    End If
                                Case FloorplanStructureType.SlabOnGrade
                                    ' A slab-on-grade room gets one slab covering the full gross
                                    ' area. Its perimeter comes from the room boundary polygon,
                                    ' converted from world units.
                                    croom.SlabFloor = New SlabFloor
                                    With croom.SlabFloor
                                        .ExposedLength = ccadroom.TotalSlabExposedLength
                                        .Area = ccadroom.GrossArea
                                        .SlabSettings = ccadroom.CSASlabFoundation
                                        .ExposedLength = ccadroom.TotalSlabExposedLength
                                        .TotalPerimeter = cadfp.ConvertFromWorld(ccadroom.RoomBoundary.GrossAreaPolygon.Permimeter)

                                        If ccadroom.IsRadiantHeating Then
                                            croom.SlabFloor.PanelDescription = ccadroom.FloorRadiantPanel.RadiantPanel.PanelStructure.Name
                                            'if static assumes tubig temp is 25F above room temp
                                            If (Not ccadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp Is Nothing AndAlso ccadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp > 0 * UnitTemperature.Celcius) Then
                                                croom.SlabFloor.SlabTemperature = ccadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                                            Else
                                                croom.SlabFloor.SlabTemperature = ccadroom.HeatingDesignTemperature + 25 * UnitTemperatureDiff.Fahernheit
                                            End If
                                            croom.SlabFloor.AdditionalRadiantPanelInsulation = ccadroom.FloorRadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer_NotIncludingSlabLayers
                                            ' HeatedPortion is heated area over interior area. For
                                            ' example, 150 ft² of panel in a 200 ft² room gives
                                            ' 0.75.
                                            croom.SlabFloor.HeatedPortion = (ccadroom.FloorRadiantPanel.HeatedArea / ccadroom.InteriorArea).DimensionlessValue
                                            croom.SlabFloor.IsRadiantHeated = True
                                        Else
                                            ' Non-radiant slabs sit at the room's heating design
                                            ' temperature and get no extra insulation below
                                            ' tubing.
                                            croom.SlabFloor.SlabTemperature = ccadroom.HeatingDesignTemperature
                                            croom.SlabFloor.AdditionalRadiantPanelInsulation = 0 * UnitRValue.R
                                        End If
                                    End With

                                Case FloorplanStructureType.Basement
                                    'Calculate the basement floor configuration.
                                    '1) daylight basement:  exposed on both sides
                                    '2) Wedge:  exposed on only two sides
                                    '3)Full Basement:  exposed on one side only
                                    Dim config As FoundationConfig = GetFoundationConfig(ccadroom)
                                    ' GetFoundationConfig decides how much of the room is basement
                                    ' and how much is slab. Both assignments always receive an
                                    ' object, because FoundationConfig starts its fields as new
                                    ' instances.
                                    croom.SlabFloor = config.SlabFloor
                                    croom.BasementFloor = config.BasementFloor

                            End Select
                        End If
#End Region

#Region "Interior Partitions"
                        ' Each floor shared with an unconditioned room becomes a CSA floor with
                        ' unconditioned space below, named "ConditionedRoom-UnconditionedRoom".
                        ' Radiant rooms use the panel construction and its surface temperature.
                        For Each sharedArea In ccadroom.InteriorFloorPartitions

                            Dim csafloor = New Belderio.HeatLoss.CSA2012.Floor

                            csafloor.IsInternalPartition = False
                            csafloor.Area = ccadroom.FloorPlan.ConvertAreaFromWorld(sharedArea.Polygons.Area)
                            csafloor.SpaceBelow = SpaceCondition.Unconditioned
                            csafloor.SourceObject = sharedArea
                            csafloor.PartitionName = sharedArea.ConditionedRoom.Name & "-" & sharedArea.Unconditionedroom.Name

                            If ccadroom.IsRadiantHeating Then
                                csafloor.Construction = New BuildingRv(ccadroom.RadiantPanel.RadiantPanel.PanelStructure.Name, ccadroom.RadiantPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv)
                                csafloor.IsRadiantHeated = True
                                csafloor.SurfaceTemperature = ccadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                                csafloor.RvBelowTubing = ccadroom.RadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer
                                If ccadroom.IncludeBacklosses Then
                                    csafloor.IsInternalPartition = False
                                Else
                                    csafloor.IsInternalPartition = True
                                End If
                            Else
                                csafloor.Construction = ccadroom.FloorConstruction
                                csafloor.IsRadiantHeated = False
                            End If

                            ' If the shared area is flagged for cooling, the unconditioned room's
                            ' cooling temperature applies. Otherwise the room's own temperature is
                            ' set and cooling is excluded for this surface.
                            If sharedArea.isCool Then
                                csafloor.CoolingOverrideTemp = sharedArea.Unconditionedroom.CoolingDesignTemperature
                            Else
                                csafloor.CoolingOverrideTemp = ccadroom.CoolingDesignTemperature
                                csafloor.IncludeCooling = False
                            End If

                            ' If the shared area is not flagged for heating, the room's own
                            ' temperature is used below. Heating is still included for radiant
                            ' rooms and excluded for all others.
                            If sharedArea.IsHeat Then
                                csafloor.OverrideHeatingTempBelow = sharedArea.Unconditionedroom.HeatingDesignTemperature
                            Else
                                csafloor.OverrideHeatingTempBelow = ccadroom.HeatingDesignTemperature
                                If ccadroom.IsRadiantHeating Then
                                    csafloor.IncludeHeating = True
                                Else
                                    csafloor.IncludeHeating = False
                                End If
                            End If

                            croom.Floors.Add(csafloor)
                        Next

                        ' Interior ceiling partitions follow the same naming and
                        ' temperature-override rules as floor partitions. Those with zero polygon
                        ' area are skipped.
                        For Each sharedArea In ccadroom.InteriorCeilingPartitions

                            Dim csaceiling = New Belderio.HeatLoss.CSA2012.Ceiling

                            If sharedArea.Polygons.Area > 0 Then

                                csaceiling.PartitionName = sharedArea.ConditionedRoom.Name & "-" & sharedArea.Unconditionedroom.Name

                                csaceiling.GrossArea = ccadroom.FloorPlan.ConvertAreaFromWorld(sharedArea.Polygons.Area)
                                csaceiling.IsPartition = True
                                csaceiling.SourceObject = sharedArea

                                csaceiling.SpaceAbove = SpaceCondition.Unconditioned
                                csaceiling.Construction = ccadroom.CeilingConstruction
                                If sharedArea.isCool Then
                                    csaceiling.CoolingOverrideTemp = sharedArea.Unconditionedroom.CoolingDesignTemperature
                                Else
                                    csaceiling.CoolingOverrideTemp = ccadroom.CoolingDesignTemperature
                                    csaceiling.IncludeCooling = False
                                End If

                                If sharedArea.IsHeat Then
                                    csaceiling.HeatingOverrideTemp = sharedArea.Unconditionedroom.HeatingDesignTemperature
                                Else
                                    csaceiling.HeatingOverrideTemp = ccadroom.HeatingDesignTemperature
                                    csaceiling.IncludeHeating = False
                                End If

                                croom.Ceilings.Add(csaceiling)
                            End If
                        Next

                        ' An exposed ceiling is created whenever the room has exposed ceiling area
                        ' or any skylight. That way every skylight has a parent ceiling, even when
                        ' the ceiling area is zero.
                        If ccadroom.GrossExposedCeilingArea > UnitArea.Zero Or ccadroom.Skylights.Count <> 0 Then

                            Dim csaceiling = New Belderio.HeatLoss.CSA2012.Ceiling
                            csaceiling.GrossArea = ccadroom.GrossExposedCeilingArea
                            csaceiling.Construction = ccadroom.CeilingConstruction
                            csaceiling.SpaceAbove = SpaceCondition.Ventilated
                            csaceiling.SourceObject = ccadroom
                            croom.Ceilings.Add(csaceiling)

                            For Each cadskylight In ccadroom.Skylights

                                ' Skylights with no area are not modelled, and so get no CSA
                                ' counterpart or Tag.
                                If cadskylight.Area > UnitArea.Zero Then
                                    Dim csaskylight As New Belderio.HeatLoss.CSA2012.Skylight
                                    csaskylight.Name = cadskylight.Name

                                    ' A skylight defined only by area becomes a square. For
                                    ' example, 16 ft² gives a 4 × 4 skylight.
                                    If cadskylight.Width = UnitLength.Zero And cadskylight.Length = UnitLength.Zero Then
                                        csaskylight.Width = cadskylight.Area.Sqrt
                                        csaskylight.Height = cadskylight.Area.Sqrt
                                    Else
                                        csaskylight.Width = cadskylight.Width
                                        csaskylight.Height = cadskylight.Length
                                    End If

                                    csaskylight.Tilt = cadskylight.Tilt
                                    csaskylight.Construction = cadskylight.Construction
                                    csaskylight.Exposure = Int(cadskylight.Exposure)
                                    csaskylight.InternalShading = GlazingInteriorShading.None
                                    csaskylight.InternalShadingCoverage = 0
                                    csaskylight.SourceObject = cadskylight
                                    ' The CSA skylight is stored in the drawing skylight's Tag,
                                    ' and the drawing skylight in the CSA skylight's SourceObject,
                                    ' linking them both ways.
                                    cadskylight.Tag = csaskylight
                                    csaceiling.Skylights.Add(csaskylight)

                                End If

                            Next

                        End If

#End Region

#Region "WALLS"

                        ' Walls flagged ExcludeFromHeatloss are skipped entirely, including any
                        ' windows and doors they hold.
                        For Each cwall As DrawingEntities.Wall In ccadroom.BoundingWalls
                            If Not cwall.ExcludeFromHeatloss Then

                                'Heatloss should include all exposed walls and cold/hot partitions.
                                If cwall.IsExposed Or cwall.IsColdPartition Or cwall.IsHotPartition Then
                                    Dim csawall As New AboveGradeWall
                                    csawall.SourceObject = cwall

                                    Dim NewWall As AboveGradeWall = Nothing
                                    ' The exposure is computed once per wall and shared by the
                                    ' wall, its windows and its glazed doors.
                                    Dim ex = GetWallExposure(cwall)
                                    ' A wall is considered only if it has exposed length or is a
                                    ' hot or cold partition. Partitions with zero exposed length
                                    ' still qualify.
                                    If cwall.ExposedLength > UnitLength.Zero Or cwall.IsHotOrColdPartition Then

                                        'Assumes cwall.FullHeightBasement = FALSE means that wall is free
                                        If Not cwall.FullHeightBasement Or Not cwall.IsBasementWall Then
                                            If cwall.AboveGradeWallHeight > UnitLength.Zero Then
                                                csawall.Length = cwall.ExposedLength
                                                csawall.Height = cwall.AboveGradeWallHeight
                                                csawall.IsPartition = cwall.IsHotOrColdPartition
                                                csawall.Exposure = ex

                                                ' Exposed walls use the total area of their
                                                ' non-basement above-grade exposed surfaces as the
                                                ' net area. Partitions drop that override and use
                                                ' the full wall length instead of the exposed
                                                ' length.
                                                If csawall.IsPartition = False Then
                                                    csawall.NetAreaOveride = cwall.AboveGradeExposedSurfaces.NonBasementSurfaces.TotalArea
                                                Else
                                                    csawall.NetAreaOveride = Nothing
                                                    csawall.Length = cwall.Length
                                                End If

                                                csawall.Construction = cwall.AboveGradeConstruction

                                                'Overrides Heating Design Temperature on CSA Room Interior Partitions
                                                If cwall.IsHotOrColdPartition Then
                                                    If cwall.LeftRoom IsNot Nothing And cwall.RightRoom IsNot Nothing Then
                                                        csawall.PartitionName = cwall.LeftRoom.Name & "-" & cwall.RightRoom.Name
                                                    End If

                                                    ' Trace for a wall that is only a hot partition in a
                                                    ' cooled room: cooling uses the hot-side temperature
                                                    ' and heating is excluded. For a wall that is both
                                                    ' hot and cold in a heated, uncooled room: cooling
                                                    ' is excluded and heating uses the cold-side
                                                    ' temperature.
                                                    If cwall.IsHotPartition And ccadroom.IsCooled = True Then
                                                        csawall.CoolingOverrideTemp = cwall.HotSideTemperature
                                                        If cwall.IsColdPartition = False Then
                                                            csawall.IncludeHeating = False
                                                        End If
                                                    Else
                                                        csawall.IncludeCooling = False
                                                    End If

                                                    If cwall.IsColdPartition And ccadroom.IsHeated = True Then
                                                        csawall.HeatingOverrideTemp = cwall.ColdSideTemperature
                                                        If cwall.IsHotPartition = False Then
                                                            csawall.IncludeCooling = False
                                                        End If
                                                    Else
                                                        csawall.IncludeHeating = False
                                                    End If
                                                End If

                                                NewWall = csawall
                                                ' And binds tighter than Or. The wall joins the room
                                                ' only if the room is heated and the wall keeps
                                                ' heating, or the room is cooled and the wall keeps
                                                ' cooling.
                                                If ccadroom.IsHeated And csawall.IncludeHeating = True Or ccadroom.IsCooled And csawall.IncludeCooling = True Then
                                                    croom.Walls.Add(csawall)
                                                End If
                                            End If
                                        End If

                                        'If wall is not CSA categorized wall create faux wall (i.e Windows or Doors)
                                        If NewWall Is Nothing Then
                                            ' The placeholder wall has zero length, height and net
                                            ' area, the computed exposure and the wall's
                                            ' construction. Its windows and doors therefore get a
                                            ' wall with the right orientation.
                                            Dim NewWall2 = New AboveGradeWall
                                            NewWall2.SourceObject = cwall
                                            NewWall2.Length = UnitLength.Zero
                                            NewWall2.Height = UnitLength.Zero
                                            NewWall2.IsPartition = False
                                            NewWall2.Exposure = ex
                                            NewWall2.Construction = cwall.AboveGradeConstruction
                                            NewWall2.NetAreaOveride = UnitArea.Zero
                                            croom.Walls.Add(NewWall2)
                                            NewWall = NewWall2
                                        End If

                                        ' Each window takes the wall's exposure and its overhang
                                        ' settings. It is linked both ways through SourceObject
                                        ' and Tag.
                                        For Each win As DrawingEntities.Window In cwall.Windows
                                            Dim csawin As New Belderio.HeatLoss.CSA2012.Window
                                            csawin.Width = win.Width
                                            csawin.Height = win.Height
                                            csawin.Overhang = win.GlazingAdjustments.Overhang
                                            csawin.Drop = win.GlazingAdjustments.OverhangHeightAbove
                                            csawin.SourceObject = win
                                            csawin.Exposure = ex
                                            csawin.Construction = win.Construction
                                            csawin.InternalShading = win.CSAInteriorShading
                                            NewWall.Windows.Add(csawin)
                                            win.Tag = csawin
                                        Next
                                        For Each caddoor As DrawingEntities.Door In cwall.Doors

                                            Dim csadoor As New Belderio.HeatLoss.CSA2012.Door

                                            ' The wall that holds the project's front door,
                                            ' compared by reference, is recorded on the building.
                                            If caddoor Is doc.FrontDoor Then
                                                csa.FrontDoorWall = NewWall
                                            End If

                                            ' Doors with glazing constructions are modelled as CSA
                                            ' windows, and the rest as CSA doors.
                                            ' DoLoadCalculation reverses this split when it writes
                                            ' heat loss back.
                                            If TypeOf caddoor.Construction Is IGlazingConstruction Then
                                                Dim csawin As New Belderio.HeatLoss.CSA2012.Window
                                                csawin.Width = caddoor.Width
                                                csawin.Height = caddoor.Height
                                                csawin.SourceObject = caddoor
                                                csawin.Exposure = ex
                                                csawin.Construction = caddoor.Construction
                                                NewWall.Windows.Add(csawin)
                                                caddoor.Tag = csawin
                                            Else
                                                csadoor.Width = caddoor.Width
                                                csadoor.Height = caddoor.Height
                                                csadoor.Construction = caddoor.Construction
                                                csadoor.SourceObject = caddoor
                                                caddoor.Tag = csadoor
                                                NewWall.Doors.Add(csadoor)
                                            End If

                                        Next

                                    End If
                                End If


                            End If

                        Next

#End Region

#Region "GENERIC SURFACES"

                        ' Generic heat-loss walls are always added, with their own exposure and
                        ' average height. Their windows take overhang data from the Manual J
                        ' glazing adjustments and the generic wall's exposure.
                        For Each sourcewall In ccadroom.AdditionalHeatlossSurfaces.Walls
                            Dim newgenericwall As New Belderio.HeatLoss.CSA2012.AboveGradeWall
                            newgenericwall.Length = sourcewall.Length
                            newgenericwall.Height = sourcewall.AverageHeight
                            newgenericwall.Construction = sourcewall.Construction
                            newgenericwall.SourceObject = sourcewall
                            newgenericwall.Exposure = sourcewall.Exposure

                            croom.Walls.Add(newgenericwall)
                            For Each sourcewindow In sourcewall.Windows
                                Dim newwindow As New Belderio.HeatLoss.CSA2012.Window
                                newwindow.Width = sourcewindow.Width
                                newwindow.Height = sourcewindow.Height
                                newwindow.Construction = sourcewindow.Construction
                                newwindow.InternalShading = sourcewindow.CSAInteriorShading
                                newwindow.SourceObject = sourcewindow
                                newwindow.Overhang = sourcewindow.ManualJGlazingAdjustments.Overhang
                                newwindow.Drop = sourcewindow.ManualJGlazingAdjustments.OverhangHeightAbove
                                newwindow.Exposure = sourcewall.Exposure
                                newgenericwall.Windows.Add(newwindow)
                            Next
                        Next

#End Region

                    End With

                Else
                    ' Rooms that are neither heated nor cooled get a bare cached CSA room with
                    ' only source, name and level group. It is not added to any CSA floorplan, so
                    ' it takes part in no calculation.
                    ccadroom.Cached_CSARoom = New Belderio.HeatLoss.CSA2012.Room
                    ccadroom.Cached_CSARoom.SourceObject = ccadroom
                    ccadroom.Cached_CSARoom.Name = ccadroom.Name
                    ccadroom.Cached_CSARoom.LevelGroup = cadfp.LevelCount & "-" & cadfp.Name
                End If

            Next

#End Region

        Next

#End Region

        Return csa

    End Function

    ''' <summary>
    ''' Makes sure exposed-area data is ready before conversion. If any room lacks exposed floor
    ''' areas, the exposed floor and ceiling areas are recomputed for every room. Exposed surfaces
    ''' are then refreshed on every floorplan in all cases.
    ''' </summary>
    Public Shared Sub ValidateProject(ByVal project As CADDocument)

        If IsProjectCalculated(project) = False Then

            For Each cadfp In project.Floorplans
                For Each ccadroom In cadfp.Rooms
                    ASHRAEHeatloss.CalculateRoomExposedFloorCeilingAreas(ccadroom)
                Next
            Next

        End If

        For Each cadfp In project.Floorplans
            cadfp.UpdateExposedSurfaces()
        Next

    End Sub

#Region "Convert Subroutine"

    ''' <summary>
    ''' Returns the length-weighted average of depth below grade plus basement height above grade.
    ''' Only exposed walls with positive depth and positive above-grade height count. For example,
    ''' walls of length 10 and 30 with totals 8 and 9 average (80 + 270) / 40 = 8.75 world units
    ''' before conversion.
    ''' </summary>
    Private Shared Function GetBasementTotalHeight(cadroom As DrawingEntities.Room) As Measure(Of UnitLength)
        Dim totalLength As Double = 0
        Dim weightedHeight As Double = 0
        For Each bwall In cadroom.ExposedBasementWalls
            If bwall.IsExposed And bwall.DepthBelowGradeWorld > 0 And bwall.BasementHeightAboveGrade.RawValue > 0 Then
                weightedHeight += bwall.Vector.Length * Math.Max(bwall.DepthBelowGradeWorld + cadroom.Floorplan.ConvertToWorld(bwall.BasementHeightAboveGrade), 0)
                totalLength += bwall.Vector.Length
            End If
        Next
        ' With no qualifying wall the total length is zero, and zero height is returned instead of
        ' dividing by zero.
        If totalLength > 0 Then
            Return cadroom.Floorplan.ConvertFromWorld(weightedHeight / totalLength)
        Else
            Return UnitLength.Zero
        End If
    End Function

    ''' <summary>
    ''' Length-weighted average depth below grade over exposed basement walls with positive depth.
    ''' This is the same weighting as the total-height helper, without the above-grade height
    ''' condition. With no qualifying wall it returns zero.
    ''' </summary>
    Private Shared Function GetBasementDepthBelowGrade(cadroom As DrawingEntities.Room) As Measure(Of UnitLength)
        Dim totalLength As Double = 0
        Dim weightedDepth As Double = 0
        For Each bwall In cadroom.ExposedBasementWalls
            If bwall.IsExposed And bwall.DepthBelowGradeWorld > 0 Then
                weightedDepth += bwall.Vector.Length * Math.Max(bwall.DepthBelowGradeWorld, 0)
                totalLength += bwall.Vector.Length
            End If
        Next
        If totalLength > 0 Then
            Return cadroom.Floorplan.ConvertFromWorld(weightedDepth / totalLength)
        Else
            Return UnitLength.Zero
        End If
    End Function

    ''' <summary>
    ''' Splits a basement room between a basement floor and a slab-on-grade part, by how much of its
    ''' exposed wall length is at slab level. Each portion scales the room's gross area and
    ''' perimeter.
    ''' </summary>
    Private Shared Function GetFoundationConfig(cadroom As DrawingEntities.Room) As FoundationConfig
        Dim config As New FoundationConfig
        Dim totalExposedLength As Measure(Of UnitLength) = cadroom.TotalWallExposeLength
        Dim roomPerimeter As Measure(Of UnitLength) = cadroom.GrossPerimeter
        Dim slabExposedLength As Measure(Of UnitLength)
        Dim slabPortion As Double
        Dim slabPerimeter, basementExposedLength As Measure(Of UnitLength)
        Dim basementPortion As Double
        Dim basementPerimeter As Measure(Of UnitLength)

        ' Example: 40 of exposed wall length with 10 at slab level gives a slab portion of 0.25.
        ' The basement portion uses the room's total slab exposed length less that 10, over the
        ' same 40. The two portions therefore need not add up to one.
        If cadroom.SlabOnGradeExposedLength > UnitLength.Zero Then
            slabExposedLength = cadroom.SlabOnGradeExposedLength
            slabPortion = (slabExposedLength / totalExposedLength).DimensionlessValue
            ' Each split perimeter adds the square root of the room's world area, taken in inches,
            ' to its share of the gross perimeter.
            slabPerimeter = slabPortion * roomPerimeter + Math.Sqrt(cadroom.AreaWorld) * UnitLength.Inches
            basementExposedLength = cadroom.TotalSlabExposedLength - slabExposedLength
            basementPortion = (basementExposedLength / totalExposedLength).DimensionlessValue
            basementPerimeter = basementPortion * roomPerimeter + Math.Sqrt(cadroom.AreaWorld) * UnitLength.Inches
        Else
            slabPortion = 0
            basementPortion = 1
            slabExposedLength = UnitLength.Zero
            slabPerimeter = UnitLength.Zero
            basementExposedLength = cadroom.TotalSlabExposedLength
            basementPerimeter = cadroom.GrossPerimeter
        End If

        If basementPortion > 0 Then
            config.BasementFloor = New Belderio.HeatLoss.CSA2012.BasementFloor
            With config.BasementFloor
                .Settings = cadroom.CSABasementFoundation
                .ExposedLength = basementExposedLength
                .Area = basementPortion * cadroom.GrossArea
                ' Depth and total height come from the length-weighted helpers above, so they
                ' reflect only exposed basement walls.
                .DepthBelowGrade = GetBasementDepthBelowGrade(cadroom)
                .TotalHeight = GetBasementTotalHeight(cadroom)
                .TotalPerimeter = basementPerimeter
                If cadroom.IsRadiantHeating Then
                    config.BasementFloor.PanelDescription = cadroom.FloorRadiantPanel.RadiantPanel.PanelStructure.Name
                    ' Same temperature rule as slab rooms. A required surface temperature above 0
                    ' °C is used, and otherwise the design temperature plus 25 °F.
                    If (Not cadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp Is Nothing AndAlso cadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp > 0 * UnitTemperature.Celcius) Then
                        config.BasementFloor.SlabTemperature = cadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                    Else
                        config.BasementFloor.SlabTemperature = cadroom.HeatingDesignTemperature + 25 * UnitTemperatureDiff.Fahernheit
                    End If
                    config.BasementFloor.AdditionalRadiantPanelInsulation = cadroom.FloorRadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer_NotIncludingSlabLayers
                    config.BasementFloor.HeatedPortion = (cadroom.FloorRadiantPanel.HeatedArea / cadroom.InteriorArea).DimensionlessValue
                    config.BasementFloor.IsRadiantHeated = True
                Else
                    config.BasementFloor.SlabTemperature = cadroom.HeatingDesignTemperature
                    config.BasementFloor.AdditionalRadiantPanelInsulation = 0 * UnitRValue.R
                End If
            End With
        End If

        ' The slab part is built only when some exposed length is at slab level. It reuses the
        ' slab foundation settings and the same radiant rules as the basement floor.
        If slabPortion > 0 Then
            config.SlabFloor = New Belderio.HeatLoss.CSA2012.SlabFloor
            With config.SlabFloor
                .ExposedLength = slabExposedLength
                .Area = slabPortion * cadroom.GrossArea
                .SlabSettings = cadroom.CSASlabFoundation
                .TotalPerimeter = slabPerimeter
                If cadroom.IsRadiantHeating Then
                    config.SlabFloor.PanelDescription = cadroom.FloorRadiantPanel.RadiantPanel.PanelStructure.Name
                    If (Not cadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp Is Nothing AndAlso cadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp > 0 * UnitTemperature.Celcius) Then
                        config.SlabFloor.SlabTemperature = cadroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                    Else
                        config.SlabFloor.SlabTemperature = cadroom.HeatingDesignTemperature + 25 * UnitTemperatureDiff.Fahernheit
                    End If
                    config.SlabFloor.AdditionalRadiantPanelInsulation = cadroom.FloorRadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer_NotIncludingSlabLayers
                    config.SlabFloor.HeatedPortion = (cadroom.FloorRadiantPanel.HeatedArea / cadroom.InteriorArea).DimensionlessValue
                    config.SlabFloor.IsRadiantHeated = True
                Else
                    config.SlabFloor.SlabTemperature = cadroom.HeatingDesignTemperature
                    config.SlabFloor.AdditionalRadiantPanelInsulation = 0 * UnitRValue.R
                End If
            End With
        End If

        Return config
    End Function

    ''' <summary>
    ''' Result holder for GetFoundationConfig. Both fields start as new, empty objects, so a side
    ''' that is not built is returned as that default object rather than Nothing.
    ''' </summary>
    Class FoundationConfig
        Public BasementFloor As New Belderio.HeatLoss.CSA2012.BasementFloor
        Public SlabFloor As New Belderio.HeatLoss.CSA2012.SlabFloor
    End Class

#End Region

    ''' <summary>
    ''' Returns False as soon as any room has no exposed floor areas, and True otherwise, including
    ''' for a project with no rooms. The Boolean is returned through an Object result.
    ''' </summary>
    Public Shared Function IsProjectCalculated(project As CADDocument) As Object
        For Each cadfp In project.Floorplans
            For Each ccadroom In cadfp.Rooms
                If ccadroom.ExposedFloorAreas Is Nothing Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns True when the CSA validation would change glazing or doors. That covers a default
    ''' window without cooling data, any wall window or skylight whose construction is not glazing
    ''' or lacks cooling data, and any door whose construction source contains "ASHRAE". Any
    ''' exception also gives True.
    ''' </summary>
    Public Shared Function CheckIfCoolingChangePromptRequired(Project As CADDocument) As Object
        Try
            If Not Project.ConstructionDefaults.Window.HasCoolingData Then
                Return True
            End If

            For Each cadfp In Project.Floorplans
                For Each cwall As DrawingEntities.Wall In cadfp.Walls
                    For Each opening In cwall.Windows
                        If Not TypeOf opening.Construction Is IGlazingConstruction Then
                            Return True
                        End If
                        Dim glazing = CType(opening.Construction, IGlazingConstruction)
                        If Not glazing.HasCoolingData Then
                            Return True
                        End If
                    Next
                    For Each opening In cwall.Doors
                        If opening.Construction.Source.Contains("ASHRAE") Then
                            Return True
                        End If
                    Next
                Next

                For Each ccadroom In cadfp.Rooms
                    For Each cadskylight In ccadroom.Skylights
                        If Not TypeOf cadskylight.Construction Is IGlazingConstruction Then
                            Return True
                        End If
                        If Not cadskylight.Construction.HasCoolingData Then
                            Return True
                        End If
                    Next
                Next
            Next

            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    Public Shared Sub ValidateCSAConstructions(project As CADDocument)

        ' A design location that does not come from the CSA data is replaced by an equivalent CSA
        ' location, with "Winnipeg" passed as the second argument. A custom location is kept as
        ' long as it has an outdoor cooling design temperature.
        If project.DesignSettings.DesignLocation.Source <> CSA2012Data.Source Then
            If project.DesignSettings.DesignLocation.IsCustomLocation Then
                With project.DesignSettings.DesignLocation
                    If .OutdoorCoolingDesignTemp Is Nothing Then
                        project.DesignSettings.DesignLocation = CSA2012Data.Locations().SafeFindEquivalentLocation(project.DesignSettings.DesignLocation, "Winnipeg")
                    End If
                End With
            Else
                project.DesignSettings.DesignLocation = CSA2012Data.Locations().SafeFindEquivalentLocation(project.DesignSettings.DesignLocation, "Winnipeg")
            End If
        End If

        ' Project construction defaults are validated first, because the loops below copy the
        ' default window and skylight onto openings.
        ValidateConstructionDefaults(project)

        For Each cadfp In project.Floorplans
            For Each cwall As DrawingEntities.Wall In cadfp.Walls
                For Each opening In cwall.Windows
                    ' Windows whose construction is not glazing always receive the default window.
                    ' Glazing without cooling data is replaced only when the cooling load is
                    ' included.
                    If Not TypeOf opening.Construction Is IGlazingConstruction Then
                        opening.Construction = project.ConstructionDefaults.Window
                    Else
                        Dim glazing = CType(opening.Construction, IGlazingConstruction)
                        If Not glazing.HasCoolingData And project.DesignSettings.IncludeCoolingLoad Then
                            opening.Construction = project.ConstructionDefaults.Window
                        End If
                    End If
                Next
                ' Doors are passed to the CSA door validator along with the project's cooling
                ' flag.
                ValidateDoors(cwall, project.HasCooling)
            Next

            For Each ccadroom In cadfp.Rooms
                For Each cadskylight In ccadroom.Skylights
                    ' A non-glazing skylight is first given the default skylight, and the
                    ' cooling-data check then runs on the resulting construction. When cooling is
                    ' included, a skylight with no cooling data also ends up with the default.
                    If Not TypeOf cadskylight.Construction Is IGlazingConstruction Then
                        cadskylight.Construction = project.ConstructionDefaults.Skylight
                    End If
                    If Not cadskylight.Construction.HasCoolingData And project.DesignSettings.IncludeCoolingLoad Then
                        cadskylight.Construction = project.ConstructionDefaults.Skylight
                    End If
                Next

                For Each genwall In ccadroom.AdditionalHeatlossSurfaces.Walls
                    For Each genwindow In genwall.Windows
                        If Not TypeOf genwindow.Construction Is IGlazingConstruction Then
                            ' Generic windows whose construction is not glazing have their
                            ' construction cleared rather than replaced with a default.
                            genwindow.Construction = Nothing
                        End If
                    Next
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Delegates to the CSA implementation of the construction-defaults validator, which validates
    ''' and converts the project's defaults.
    ''' </summary>
    Private Shared Sub ValidateConstructionDefaults(project As CADDocument)
        Dim validator As ConstructionDefaultsValidatorAndConverter = New CsaConstructionDefaultsValidatorAndConverterImp
        validator.ValidateAndConvertProjectConstructionDefaults(project)
    End Sub

    ''' <summary>
    ''' Delegates to the CSA door validator for every door in one wall.
    ''' </summary>
    Private Shared Sub ValidateDoors(cwall As DrawingEntities.Wall, hasCooling As Boolean)
        Dim validator As DoorValidatorAndConverter = New CsaDoorValidatorAndConverterImp
        validator.ValidateAndConvertAllDoorsInWall(cwall, hasCooling)
    End Sub

    ''' <summary>
    ''' Maps a wall to one of eight CSA exposures from the direction its outside faces, relative to
    ''' the design north angle. Room dividers, hot partitions, unexposed walls, and exposed walls
    ''' with rooms on both sides or on neither side all return North.
    ''' </summary>
    Friend Shared Function GetWallExposure(cwall As DrawingEntities.Wall) As Belderio.HeatLoss.CSA2012.Exposure
        Dim direction As Vector = Nothing
        If cwall.RoomDivider Then
            Return Belderio.HeatLoss.CSA2012.Exposure.North
        ElseIf cwall.IsHotPartition Then
            Return Belderio.HeatLoss.CSA2012.Exposure.North
        ElseIf cwall.IsExposed Then
            ' The wall's vector is reversed when the room is on its right, so that direction
            ' always points the same way relative to the outside face.
            If cwall.LeftRoom Is Nothing And cwall.RightRoom IsNot Nothing Then
                direction = cwall.Vector.ReverseVector
            End If
            If cwall.RightRoom Is Nothing And cwall.LeftRoom IsNot Nothing Then
                direction = cwall.Vector
            End If
            If direction IsNot Nothing Then
                ' Subtracting 180 and the north angle, then shifting negatives up by 360, brings
                ' the angle into 0–360, since Mod keeps the sign of a negative Double. For
                ' example, direction 90 with north 0 gives -90, which becomes 270 and then East.
                Dim angle As Double = direction.AngleDegrees - 90 - 90
                angle -= cwall.Document.DesignSettings.NorthAngleDegrees
                angle = angle Mod 360
                If angle < 0 Then angle += 360
                ' Each exposure covers a 45-degree sector centred on its compass angle. Angles
                ' increase from North towards West, so 180 is South and 90 is West.
                Select Case True
                    Case angle > 337.5 Or angle <= 22.5
                        Return Belderio.HeatLoss.CSA2012.Exposure.North
                    Case angle > 22.5 And angle <= 67.5
                        Return Belderio.HeatLoss.CSA2012.Exposure.NorthWest
                    Case angle > 67.5 And angle <= 112.5
                        Return Belderio.HeatLoss.CSA2012.Exposure.West
                    Case angle > 112.5 And angle <= 157.5
                        Return Belderio.HeatLoss.CSA2012.Exposure.SouthWest
                    Case angle > 157.5 And angle <= 202.5
                        Return Belderio.HeatLoss.CSA2012.Exposure.South
                    Case angle > 202.5 And angle <= 247.5
                        Return Belderio.HeatLoss.CSA2012.Exposure.SouthEast
                    Case angle > 247.5 And angle <= 292.5
                        Return Belderio.HeatLoss.CSA2012.Exposure.East
                    Case angle > 292.5 And angle <= 337.5
                        Return Belderio.HeatLoss.CSA2012.Exposure.NorthEast
                    Case Else
                        Return Belderio.HeatLoss.CSA2012.Exposure.North
                End Select
            Else
                Return Belderio.HeatLoss.CSA2012.Exposure.North
            End If
        Else
            Return Belderio.HeatLoss.CSA2012.Exposure.North
        End If
    End Function

End Class
