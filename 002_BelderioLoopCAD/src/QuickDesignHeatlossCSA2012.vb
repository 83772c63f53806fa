' Builds a CSA 2012 heat-loss model from a CAD document's quick design areas, runs the CSA
' calculation and writes each room's component losses back onto its quick design area.
' UpdateHeatloss copies location, infiltration, ventilation and temperature settings into a new
' CSABuilding, then turns every quick design area into one Room with floors, ceiling, skylight,
' wall, window and door. After calculating, it caches the building on the document. UpdateBackloss
' later reuses that cached building to refresh floor and slab temperatures and panel back losses
' without rebuilding the model, so it has an effect only after UpdateHeatloss has run.
' AddFloorSlabLoss is the shared step that fills radiant floor, slab or basement floor data for a
' room.
Imports Belderio.CAD.application
Imports Belderio.CAD.Document
Imports Belderio.heatloss.CSA2012
Imports Belderio.Units
Imports Belderio.HeatLoss

Public Class QuickDesignHeatlossCSA2012

    ''' <summary>
    ''' Data from the Quick design is used to do the CSA heatloss calculations
    ''' The method returns the CSA Heatloss model (CSABuilding) wich contains all rooms
    ''' The manual heatloss values in the quick design areas are updated.
    ''' The original infiltration settings are set in the CSA infiltration settings (convert from CSA style)
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <remarks></remarks>
    Public Sub UpdateHeatloss(ByVal doc As CADDocument)

        'turn this on to create the "above_slab" wall for below grade walls (like much other radiant design software)
        'this is the default setting
        'keyword: old_style_below_grade_walls
        Const old_slab_wall As Boolean = True
        ' A new building is assembled on every call, so rooms, floors and ceilings from earlier
        ' runs are never carried over; only the cached result at the end persists.
        Dim buildingCSA As New CSABuilding

        'convert the design location
        Dim DL As DesignLocation = buildingCSA.DesignLocation
        ' The document's location is cloned before the mean soil temperature is overwritten on it,
        ' so that setting is changed on the copy and not on the document's location object.
        buildingCSA.DesignLocation = doc.DesignSettings.DesignLocation.Clone
        buildingCSA.DesignLocation.MeanSoilTemp = doc.DesignSettings.SoilTemperature
        buildingCSA.SoilType = doc.DesignSettings.CSASettings.SoilType


        'copy the original infiltration settings for the rest of the infiltration settings
        buildingCSA.WaterTable = doc.DesignSettings.CSASettings.WaterTable
        With buildingCSA.InfiltrationSettings
            ' The CSA infiltration settings start from the document's AIM2 saved state, and only
            ' the story count and highest ceiling height are overridden afterwards.
            .RestoreState(doc.InfiltrationSettings.AIM2.SaveState)
            ' The story count is held in tenths-free "times ten" form so a basement can subtract
            ' half a story (5) or a full story (10); the level count is capped at 4 first.
            Dim NumStories As Integer = Math.Min(doc.Floorplans.HighestLevelCount, 4) * 10
            If doc.Floorplans.BottomFloorplan.StructureType = FloorplanStructureType.Basement Then
                Dim avgDepth = doc.Floorplans.BottomFloorplan.Walls.AverageDepthBelowGrade
                ' Select Case True takes the first case that holds. Example: 3 levels over a
                ' basement averaging 4 ft below grade gives 30 - 5 = 25.
                Select Case True
                    Case avgDepth < (2 * UnitLength.Feet)
                        NumStories = Math.Min(doc.Floorplans.HighestLevelCount, 4) * 10
                    Case (avgDepth).IsBetween((2 * UnitLength.Feet), (6 * UnitLength.Feet))
                        NumStories = Math.Min(doc.Floorplans.HighestLevelCount, 4) * 10 - 5
                    Case avgDepth > (6 * UnitLength.Feet)
                        NumStories = Math.Min(doc.Floorplans.HighestLevelCount, 4) * 10 - 10
                End Select
            End If


            ' Maps the times-ten value to the CSA story count: 10 or less gives 0, 15 gives 1, 20
            ' gives 2, 25 gives 3, and 30 or any other value gives 4. A deep basement under one
            ' level gives 10 - 10 = 0, which falls under "Is < 10".
            Select Case NumStories
                Case Is < 10
                    .NumStories = 0
                Case 10
                    .NumStories = 0
                Case 15
                    .NumStories = 1

                Case 20
                    .NumStories = 2

                Case 25
                    .NumStories = 3

                Case 30
                    .NumStories = 4

                Case Else
                    .NumStories = 4

            End Select

            ' Height is taken above grade, so basement depth does not add to it.
            .HighestCeilingHeight = doc.Floorplans.HighestCeilingHeightAboveGrade

        End With


        'update the ventilation settings
        With buildingCSA.VentilationHeating
            ' Heating ventilation is always modelled as HRV, using the document's HRV capacity and
            ' sensible efficiency plus any separate supply-only and exhaust-only flows.
            .VentilationMode = CSAVentilationMode.HeatLoss_HRV
            .HRVFlowRate = doc.InfiltrationSettings.HeatingVentilation.HRVCapacity
            .HRVSensibleEffectiveness = doc.InfiltrationSettings.HeatingVentilation.HRVSensibleEfficiency
    
            .SupplyOnly = doc.InfiltrationSettings.HeatingVentilation.OtherSuppliedAirFlow
            .ExhaustOnly = doc.InfiltrationSettings.HeatingVentilation.OtherExhaustAirFlow


        End With

        'update the ventilation settings
        With buildingCSA.VentilationCooling
            ' Cooling also uses HRV mode and takes the HRV capacity and efficiency from the
            ' heating ventilation settings; only the ATRE efficiency and the supply and exhaust
            ' flows come from the cooling settings.
            .VentilationMode = CSAVentilationMode.HeatLoss_HRV
            .HRVFlowRate = doc.InfiltrationSettings.HeatingVentilation.HRVCapacity
            .HRVSensibleEffectiveness = doc.InfiltrationSettings.HeatingVentilation.HRVSensibleEfficiency
            .ATRE_Efficiency = doc.InfiltrationSettings.CoolingVentilation.ATRE_Efficiency

            .SupplyOnly = doc.InfiltrationSettings.CoolingVentilation.OtherSuppliedAirFlow
            .ExhaustOnly = doc.InfiltrationSettings.CoolingVentilation.OtherExhaustAirFlow

        End With

        'update the indoor temperature
        buildingCSA.IndoorHeatingTemp = doc.DesignSettings.RoomTempAboveGrade
        buildingCSA.IndoorCoolingTemp = doc.DesignSettings.RoomCoolingTempAboveGrade
        ' Same 4-level cap as used for the infiltration story count and for each floorplan's Level
        ' below.
        buildingCSA.Levels = Math.Min(doc.Floorplans.HighestLevelCount, 4)
        buildingCSA.NumOfPersons = doc.DesignSettings.CSASettings.NumOccupants
        buildingCSA.DefaultAirHandler = doc.DesignSettings.AirHandlerDefaultSettings.Clone
        buildingCSA.CalculateAirFlowEnabled = doc.DesignSettings.CSAAirFlowCalculationsEnabled

        ' Each floorplan becomes a CSA floorplan, and each quick design area in it becomes exactly
        ' one Room.
        For Each fpd As FloorplanDrawing In doc.Floorplans
            Dim tmp = buildingCSA.Floorplans.AddNew(fpd.Name)
            tmp.Level = Math.Min(fpd.LevelCount, 4)
            For Each quickDesignArea As QuickDesignArea In fpd.QuickDesignAreas
                ' SourceObject ties the room back to its quick design area; the result loop below
                ' casts it back, and FindRoom in UpdateBackloss relies on it.
                Dim room = New Room With {.SourceObject = quickDesignArea}
                With room
                    ' This value is replaced further down by ManualUnitHeatLoss times Area
                    ' whenever IsManualHeatloss is set, so the later assignment is the one the
                    ' calculation sees.
                    If quickDesignArea.IsManualHeatloss Then
                        room.ManualHeatLoss = quickDesignArea.Heatloss
                    End If
                    ' The room is added before its properties are filled in; the following
                    ' assignments act on the same object already held in the floorplan's room
                    ' list.
                    tmp.Rooms.Add(room)
                    .Name = quickDesignArea.Name
                    ' Groups rooms by level count and floorplan name, e.g. "2-Main Floor".
                    .LevelGroup = fpd.LevelCount & "-" & fpd.Name
                    .AverageHeight = quickDesignArea.Height
                    .Area = quickDesignArea.Area
                    .HeatingZone = quickDesignArea.ZoneName
                    .IsCooled = False
                    .IsOccupiedAtPeakCooling = False
                    .IsAirCooled = True
                    ' A room counts as air heated when its primary heating is forced air, or when
                    ' it has supplemental heat above zero from a forced-air secondary system. VB's
                    ' Or and And evaluate both operands, so SecondaryHeatingType is read even when
                    ' there is no supplemental heat.
                    .IsAirHeated = ((quickDesignArea.HeatingType.ID = HeatingType.ForcedAir.id) Or ((quickDesignArea.SupplementalHeat > UnitPower.Zero) And (quickDesignArea.SecondaryHeatingType.ID = HeatingType.ForcedAir.id)))
                    .HeatingDesignTemperature = quickDesignArea.HeatingDesignTemperature
                    .AdditionalHeatLoad = quickDesignArea.AdditionalLoss

                    If quickDesignArea.IsManualHeatloss Then
                        .ManualHeatLoss = quickDesignArea.ManualUnitHeatLoss * quickDesignArea.Area
                    End If

                    ' Every room gets the below-grade duct location regardless of its structure
                    ' type.
                    room.DuctLocation = CSA2012.DuctLocation.BelowGrade
                    ' Suspended floors of above-grade areas are split into a tubed (radiant) part
                    ' and an untubed part, so each part can carry its own loss.
                    If quickDesignArea.StructureType = FloorplanStructureType.AboveGrade And (quickDesignArea.IsFloorHeated Or SpaceBelow(quickDesignArea)) Then
                        Dim hfa, nonhfa As Measure(Of UnitArea)
                        If quickDesignArea.IsFloorHeated Then
                            hfa = quickDesignArea.FloorHeatingPanel.TubingArea
                            ' Example: a 20 m² area with 15 m² of tubing gives a 15 m² radiant
                            ' floor and a 5 m² non-radiant floor. If the tubing area equals the
                            ' area, the remainder is zero and only the radiant floor is added.
                            nonhfa = quickDesignArea.Area - hfa
                        Else
                            hfa = UnitArea.Zero
                            nonhfa = quickDesignArea.Area
                        End If
                        If hfa > UnitArea.Zero Then
                            Dim FLRir As New Floor
                            With FLRir
                                .SpaceBelow = SpaceBelow(quickDesignArea)
                                .Construction = New BuildingRV(quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure.Name, quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv)
                                .RvBelowTubing = quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer
                                .Area = hfa
                                ' The floor is an internal partition only when the space below is
                                ' conditioned and heated; any other space below makes it an
                                ' exposed floor.
                                If .SpaceBelow <> SpaceCondition.ConditionedHeated Then .IsInternalPartition = False Else .IsInternalPartition = True
                                .IsRadiantHeated = quickDesignArea.IsFloorHeated
                                .RadiantTemperature = quickDesignArea.HeatingDesignTemperature

                                .SurfaceTemperature = quickDesignArea.HeatingDesignTemperature

                            End With
                            room.Floors.Add(FLRir)
                        End If
                        If nonhfa > UnitArea.Zero Then
                            Dim NRir As New Floor
                            With NRir
                                .SpaceBelow = SpaceBelow(quickDesignArea)
                                
                                ' The non-radiant part uses the same panel construction and Rv
                                ' below tubing as the radiant part; only IsRadiantHeated differs.
                                .Construction = New BuildingRV(quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure.Name, quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv)
                                .RvBelowTubing = quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer
                                .Area = nonhfa
                                If .SpaceBelow <> SpaceCondition.ConditionedHeated Then .IsInternalPartition = False Else .IsInternalPartition = True
                                .IsRadiantHeated = False
                                .RadiantTemperature = quickDesignArea.HeatingDesignTemperature
                                .SurfaceTemperature = quickDesignArea.HeatingDesignTemperature

                            End With
                            room.Floors.Add(NRir)
                        End If
                    End If

                    ' For above-grade areas this replaces the radiant floor's surface and radiant
                    ' temperatures set above with the panel's required surface temperature and
                    ' computed tubing temperature; for slab and basement areas it fills the room's
                    ' slab or basement floor instead.
                    Call AddFloorSlabLoss(quickDesignArea, room)


                    ' A ceiling is created when there is either net ceiling area or skylight area,
                    ' so a skylight always has a ceiling to sit in.
                    If quickDesignArea.NetCeilingArea > UnitArea.Zero Or quickDesignArea.SkylightArea > UnitArea.Zero Then
                        Dim ceiling As New Ceiling
                        If quickDesignArea.BaseCeilingAreaValue IsNot Nothing Then
                            ' The skylight area is added back so the gross area includes the
                            ' opening. Without a base ceiling value, the whole floor area is used.
                            ceiling.GrossArea = quickDesignArea.BaseCeilingAreaValue + quickDesignArea.SkylightArea
                        Else
                            ceiling.GrossArea = quickDesignArea.Area
                        End If
                        ceiling.Construction = quickDesignArea.Constructions.Roof
                        If quickDesignArea.SpaceAboveHeated Then
                            ceiling.SpaceAbove = CSA2012.SpaceCondition.ConditionedHeated
                        Else
                            ceiling.SpaceAbove = CSA2012.SpaceCondition.UnconditionedOther
                        End If
                        ceiling.SourceObject = quickDesignArea
                        .Ceilings.Add(ceiling)

                        If quickDesignArea.SkylightArea > UnitArea.Zero Then
                            Dim skylight As New CSA2012.Skylight
                            ' The skylight is modelled as a square of equal total area, e.g. 4 ft²
                            ' becomes 2 ft by 2 ft.
                            Dim w As Measure(Of UnitLength) = quickDesignArea.SkylightArea.Sqrt
                            skylight.Width = w
                            skylight.Height = w
                            skylight.Construction = quickDesignArea.Constructions.Skylight
                            ' A tilt of 0 makes the skylight horizontal, matching the flat ceiling
                            ' it belongs to.
                            skylight.Tilt = 0.0
                            ceiling.Skylights.Add(skylight)
                        End If
                    End If

                    ' All exposed wall, window and door area of the quick design area is lumped
                    ' into a single above-grade wall of exposed length times room height, with at
                    ' most one window and one door.
                    If quickDesignArea.ExposedWallLength > UnitLength.Zero Or quickDesignArea.WindowArea > UnitArea.Zero Or quickDesignArea.DoorArea > UnitArea.Zero Then

                        Dim AGwall As New AboveGradeWall
                        AGwall.Length = quickDesignArea.ExposedWallLength
                        AGwall.Height = quickDesignArea.Height

                        AGwall.Construction = quickDesignArea.Constructions.Wall
                        .Walls.Add(AGwall)
                        If quickDesignArea.WindowArea > UnitArea.Zero Then
                            Dim win = New Window
                            AGwall.Windows.Add(win)
                            win.Construction = quickDesignArea.Constructions.Window
                            win.Area = quickDesignArea.WindowArea
                        End If

                        If quickDesignArea.DoorArea > UnitArea.Zero Then
                            Dim door = New Door
                            AGwall.Doors.Add(door)
                            door.Area = quickDesignArea.DoorArea
                            door.Construction = quickDesignArea.Constructions.Door


                        End If

                    End If
                End With
            Next
        Next

        ' The calculation fills in each room's HeatLoss and component losses. The cached building
        ' is what UpdateBackloss later works from.
        HeatLoss.CSA2012.Calculations.Calculate(buildingCSA)
        'cache the calculated building in the document
        doc.Cached_CSABuilding = buildingCSA

        'write the heatloss results in the quick design item
        For Each csaRoom As CSA2012.Room In buildingCSA.Rooms
            ' The cast holds because every room was created with a QuickDesignArea as its
            ' SourceObject.
            Dim qdarea = CType(csaRoom.SourceObject, Belderio.CAD.Document.QuickDesignArea)
            ' With a manual heat loss, the component breakdown is cleared so only the manual value
            ' describes the room. The floor panel back loss is still taken from the calculation.
            If qdarea.IsManualHeatloss Then
                qdarea.AboveGradeWallLoss = UnitPower.Zero
                qdarea.CeilingLoss = UnitPower.Zero
                qdarea.FloorLoss = UnitPower.Zero
                qdarea.WindowLoss = UnitPower.Zero
                qdarea.SkylightLoss = UnitPower.Zero
                qdarea.BelowGradeWallLoss = UnitPower.Zero
                qdarea.DoorLoss = UnitPower.Zero
                qdarea.InfiltrationHeatloss.SensibleHeatloss = UnitPower.Zero
                qdarea.InfiltrationHeatloss.LatentHeatloss = UnitPower.Zero
                qdarea.FloorHeatingPanel.BackLoss = csaRoom.HeatLoss.FloorRadiantPanelLossExternal
                qdarea.BasementAboveGradeWallLoss = UnitPower.Zero
            Else
                ' Only non-radiant floor loss is reported as FloorLoss; loss through radiant
                ' floors is carried separately as the panel back loss.
                qdarea.AboveGradeWallLoss = csaRoom.Walls.TotalHeatloss
                qdarea.CeilingLoss = csaRoom.Ceilings.TotalHeatLoss
                qdarea.FloorLoss = csaRoom.Floors.NonRadiant.TotalHeatLoss

                qdarea.WindowLoss = csaRoom.Walls.Windows.TotalHeatLoss
                qdarea.SkylightLoss = csaRoom.Ceilings.Skylights.TotalHeatLoss
                ' Below-grade wall loss comes from the room's basement floor, which
                ' AddFloorSlabLoss fills only for basement areas.
                qdarea.BelowGradeWallLoss = csaRoom.BasementFloor.WallLoss
                qdarea.DoorLoss = csaRoom.Walls.Doors.TotalHeatLoss
        
                ' Infiltration and ventilation are reported together as sensible loss, and latent
                ' loss is always zero.
                qdarea.InfiltrationHeatloss.SensibleHeatloss = csaRoom.InfiltrationLoss + csaRoom.VentilationLoss
                qdarea.InfiltrationHeatloss.LatentHeatloss = UnitPower.Zero
                qdarea.FloorHeatingPanel.BackLoss = csaRoom.HeatLoss.FloorRadiantPanelLossExternal
                qdarea.BasementAboveGradeWallLoss = UnitPower.Zero
            End If

        Next
    End Sub

    ''' <summary>
    ''' Maps the quick design space-below type to a CSA space condition. Conditioned basement and
    ''' heated space are treated as heated; sealed crawl space and unconditioned basement as vented;
    ''' open crawl space and any unlisted type as unconditioned other.
    ''' </summary>
    Function SpaceBelow(ByVal room As QuickDesignArea) As SpaceCondition

        Select Case room.ExposedSpaceBelow.id
            Case Belderio.heatloss.SpaceBelowType.ConditionedBasement.id
                Return SpaceCondition.ConditionedHeated
            Case Belderio.heatloss.SpaceBelowType.HeatedSpace.id
                Return SpaceCondition.ConditionedHeated
            Case Belderio.heatloss.SpaceBelowType.OpenCrawlSpace.id
                Return CSA2012.SpaceCondition.UnconditionedOther
            Case Belderio.heatloss.SpaceBelowType.SealedCrawlSpace.id, Belderio.heatloss.SpaceBelowType.UnConditionedBasement.id
                Return CSA2012.SpaceCondition.UnconditionedVented
            Case Else
                Return CSA2012.SpaceCondition.UnconditionedOther
        End Select

    End Function

    'this method updates the heatload of the rooms (tubing loss) and is called by loop
    Public Shared Sub UpdateBackloss(ByVal proj As CADDocument)
        'get the building
        Dim Building = proj.Cached_CSABuilding
        ' Reuses the building cached by UpdateHeatloss. Rooms are matched to quick design areas
        ' through FindRoom, so areas added since the last full update are not modelled here.
        For Each Floorplan As FloorplanDrawing In proj.Floorplans
            For Each qda As CAD.Document.QuickDesignAreaBase In Floorplan.QuickDesignAreas
                ' With no cached building there is nothing to compute, so every area's back loss
                ' is reset to zero.
                If Building Is Nothing Then
                    qda.MainHeatingPanel.BackLoss = UnitPower.Zero
                    Continue For
                End If
                Dim room As heatloss.CSA2012.Room = Building.Rooms.FindRoom(qda)
                ' The tubing temperature depends on the panel's current required output and
                ' surface temperature, so the floor data is refreshed before only the floor loss
                ' is recalculated.
                AddFloorSlabLoss(qda, room)
                Call Calculations.CalculateFloorLoss(room, Building)

                qda.MainHeatingPanel.BackLoss = room.HeatLoss.TotalRadiantLoss

                ' In automatic mode the room's total back loss is spread over its slab, basement
                ' and radiant floors in proportion to area.
                If qda.BacklossMode = BackLossMode.AutomaticFromCSA2012Floor Then
                    Dim hl = qda.MainHeatingPanel.BackLoss
                    If room.BasementFloor.Area > UnitArea.Zero Then
                        ' Example: a 100 m² area with 500 W of back loss and a 100 m² basement
                        ' floor gets all 500 W. A 60 m² radiant floor in the same area would get
                        ' 300 W.
                        room.BasementFloor.HeatedFloorBackloss = room.BasementFloor.Area / qda.Area * hl
                    End If
                    If room.SlabFloor.Area > UnitArea.Zero Then
                        room.SlabFloor.HeatedPanelBackLoss = room.SlabFloor.Area / qda.Area * hl
                    End If
                    For Each fl As CSA2012.Floor In room.Floors
                        If fl.IsRadiantHeated Then
                            fl.HeatLoss = fl.Area / qda.Area * hl
                        End If
                    Next
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Holds a floor loss and a wall loss as a pair of power values.
    ''' </summary>
    Public Class BelowGradeLoss
        Public Floorloss As Measure(Of UnitPower)
        Public WallLoss As Measure(Of UnitPower)

        Public Sub New(ByVal floor As Measure(Of UnitPower), ByVal wall As Measure(Of UnitPower))
            floorloss = floor
            WallLoss = wall
        End Sub

    End Class

    ''' <summary>
    ''' Fills the floor-related parts of a CSA room for one quick design area: radiant floor
    ''' temperatures when above grade, or slab or basement floor data for PT and basement areas.
    ''' Other structure types are left unchanged.
    ''' </summary>
    Private Shared Sub AddFloorSlabLoss(ByVal quickDesignArea As QuickDesignArea, ByRef room As CSA2012.Room)

        'find the tubing temperature

        Dim d = room

        Dim FloorHeatingDesignTemperature As Measure(Of UnitTemperature)
        ' The tubing temperature is the required surface temperature plus the drop across the
        ' floor covering and the layers above the tubing. Example: a combined Rv of 0.1 m²K/W at
        ' 50 W/m² adds 5 K, so 27 °C at the surface becomes 32 °C. Otherwise the room's heating
        ' design temperature is used.
        If (quickDesignArea.FloorHeatingPanel.RequiredSurfaceTemp IsNot Nothing) And quickDesignArea.IsFloorHeated Then
            FloorHeatingDesignTemperature = (quickDesignArea.FloorCovering.Rv + quickDesignArea.FloorHeatingPanel.RadiantPanel.PanelStructure.RvAboveTubingLayer) * quickDesignArea.FloorHeatingPanel.RequiredUnitPanelOutput + quickDesignArea.FloorHeatingPanel.RequiredSurfaceTemp
        Else
            FloorHeatingDesignTemperature = quickDesignArea.HeatingDesignTemperature
        End If

        Select Case quickDesignArea.StructureType

            Case FloorplanStructureType.AboveGrade
                ' Only floors marked radiant are updated, which here means the tubed part created
                ' in UpdateHeatloss.
                For Each CSAfloor As CSA2012.Floor In room.Floors
                    If CSAfloor.IsRadiantHeated Then
                        CSAfloor.SurfaceTemperature = quickDesignArea.FloorHeatingPanel.RequiredSurfaceTemp
                        CSAfloor.RadiantTemperature = FloorHeatingDesignTemperature
                    End If
                Next

            Case FloorplanStructureType.PT
                Dim slabfloor As CSA2012.SlabFloor = d.SlabFloor
                slabfloor.Area = quickDesignArea.Area
                slabfloor.ExposedLength = quickDesignArea.ExposedWallLength
                slabfloor.IsRadiantHeated = quickDesignArea.IsFloorHeated
                slabfloor.SlabSettings = quickDesignArea.Constructions.CSASlabFoundation
                ' HeatedPortion is the tubed fraction of the floor, e.g. 15 m² of tubing in 20 m²
                ' gives 0.75.
                slabfloor.HeatedPortion = (quickDesignArea.FloorHeatingPanel.TubingArea / quickDesignArea.Area).DimensionlessValue
                slabfloor.SlabTemperature = FloorHeatingDesignTemperature
                 
                slabfloor.SurfaceTemperature = quickDesignArea.FloorHeatingPanel.RequiredSurfaceTemp

            Case FloorplanStructureType.Basement
                Dim floor As CSA2012.BasementFloor = d.BasementFloor
                floor.Area = quickDesignArea.Area
                ' Total wall height is the depth below grade plus the height above grade, e.g. 1.8
                ' m + 0.6 m = 2.4 m.
                floor.TotalHeight = quickDesignArea.AverageDepthBelowGrade + quickDesignArea.BasementHeightAboveGrade
                floor.DepthBelowGrade = quickDesignArea.AverageDepthBelowGrade
                floor.ExposedLength = quickDesignArea.ExposedWallLength
                floor.IsRadiantHeated = quickDesignArea.IsFloorHeated
                floor.Settings = quickDesignArea.Constructions.CSABasementFoundation
                ' Same tubed fraction as for slab floors, taken from the floor heating panel's
                ' tubing area.
                floor.HeatedPortion = (quickDesignArea.FloorHeatingPanel.TubingArea / quickDesignArea.Area).DimensionlessValue

                floor.SlabTemperature = FloorHeatingDesignTemperature
                floor.SurfaceTemperature = quickDesignArea.FloorHeatingPanel.RequiredSurfaceTemp
        End Select


    End Sub

    'this method converts the document's design settings to a CSA heatloss building
    Public Shared Function ConvertBuildingCSA(ByVal doc As CADDocument) As CSABuilding
        ' Builds a building holding only the design location, soil type and water table; no rooms,
        ' infiltration, ventilation or indoor temperatures are set.
        Dim buildingCSA As New CSABuilding
        'convert the design location
        Dim DL As DesignLocation = buildingCSA.DesignLocation
        ' Unlike UpdateHeatloss, the location is assigned without calling Clone and without
        ' setting the mean soil temperature.
        buildingCSA.DesignLocation = doc.DesignSettings.DesignLocation

        buildingCSA.SoilType = doc.DesignSettings.CSASettings.SoilType
        buildingCSA.WaterTable = doc.DesignSettings.CSASettings.WaterTable

        Return buildingCSA


    End Function

    'this method converts the Quick Design Area to a CSA heatloss room
    Public Shared Function ConvertRoomCSA(ByVal qda As QuickDesignArea) As CSA2012.Room
        ' Produces a room with only its source link, heating design temperature and the floor,
        ' slab or basement data from AddFloorSlabLoss. No walls, ceilings or floor splits are
        ' added, so above-grade areas have no radiant floors for that step to update.
        Dim room As New CSA2012.Room
        With room
            .SourceObject = qda
            .HeatingDesignTemperature = qda.HeatingDesignTemperature
            'add the floor/basement/slab
            Call AddFloorSlabLoss(qda, room)
        End With
        Return room
    End Function

End Class
