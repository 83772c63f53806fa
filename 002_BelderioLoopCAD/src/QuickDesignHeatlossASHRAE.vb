' Computes design heat loss for every quick-design room and then spreads the building's
' infiltration load over the rooms. UpdateHeatloss visits each floorplan and room in turn. It
' clears the room, works out envelope losses as area times temperature difference over R-value,
' then floor and foundation losses by structure type and foundation model, and finally scales the
' floor loss down by tubing coverage. The AVFG foundation model hands slab and basement work to
' the CSA 2012 calculations through the conversion helpers imported from
' QuickDesignHeatlossCSA2012. Infiltration runs last, after the room loop, because it needs
' project-wide exposed area and volume and writes both room and project totals.
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ASHRAE
Imports Belderio.HeatLoss.ASHRAE.ASHRAEInfiltration
Imports Belderio.HeatLoss.ASHRAE.UnitLeakage
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.HeatLoss.CSA2012.CSABuilding
Imports Belderio.LoopCAD.QuickDesignHeatlossCSA2012
Imports Belderio.Units

Public Class QuickDesignHeatlossASHRAE
    ''' <summary>
    ''' Calc the heatloss for rooms in quick design floorplans
    ''' </summary>
    Public Sub UpdateHeatloss(project As CADDocument)

        Dim groundTemp = project.DesignSettings.DesignLocation.MeanSoilTemp
        ' The soil factor is used only by the CSA slab and basement FoundationFactor calculations
        ' further down.
        Dim Ff = project.DesignSettings.SoilType.Factor

        ' Runs once, before any room is cleared or recomputed.
        ASHRAEHeatloss.ValidateLocation(project)

        For Each floorplan As FloorplanDrawing In project.Floorplans
            Dim rooms As QuickDesignAreaCollection = floorplan.QuickDesignAreas

            For Each room As QuickDesignArea In rooms

                ' Clearing first keeps values from an earlier run from surviving when a branch
                ' below does not assign a component.
                room.ClearHeatloss()
                ' The indoor design temperature minus the outdoor design temperature; for example
                ' 21 °C indoors and -20 °C outdoors gives 41 K. The crawlspace floor cases later
                ' reassign this variable for the floor only.
                Dim DeltaT As Measure(Of UnitTemperatureDiff) = room.HeatingDesignTemperature - room.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp

                Dim heatloss As New Belderio.HeatLoss.HeatlossSummary

                ' Unheated rooms get no envelope, floor or tubing calculation, and
                ' DoInfiltrationCalc also zeroes their infiltration.
                If Not room.IsHeated Then
                    room.ClearHeatloss()
                    Continue For
                End If

                ' For a manual room only the components listed here are zeroed and no envelope
                ' losses are calculated. The foundation block further down still runs unless the
                ' project-level manual flag is set.
                If room.IsManualHeatloss Then
                    ' clear auto components
                    room.InfiltrationHeatloss.Clear()

                    room.WindowLoss = UnitPower.Zero
                    room.DoorLoss = UnitPower.Zero
                    room.BelowGradeWallLoss = UnitPower.Zero

                    room.BasementAboveGradeWallLoss = UnitPower.Zero
                    room.BelowGradeWallLoss = UnitPower.Zero
                Else
                    If room.SpaceAboveHeated = False Then
                        ' A negative net ceiling area is clamped to zero so it cannot produce a
                        ' negative loss.
                        Dim ceilArea As Measure(Of UnitArea) = Measure(Of UnitArea).Max(UnitArea.Zero, room.NetCeilingArea)
                        ' Loss = area × ΔT / R; for example 10 m² × 41 K / 5 m²·K/W gives 82 W.
                        room.CeilingLoss = ceilArea * DeltaT / room.Constructions.Roof.Rv
                    Else
                        room.CeilingLoss = UnitPower.Zero
                    End If

                    ' Windows, skylights and doors each use their own construction R-value, and
                    ' all of them share the same room ΔT.
                    room.WindowLoss = room.WindowArea * DeltaT / room.Constructions.Window.Rv

                    room.SkylightLoss = room.SkylightArea * DeltaT / room.Constructions.Skylight.Rv

                    room.DoorLoss = room.DoorArea * DeltaT / room.Constructions.Door.Rv

                    'calculate wall losses
                    Dim wallArea As Measure(Of UnitArea)

                    'remove windows and doors from exposed wall area
                    wallArea = room.AboveGradeExposedWallArea - room.DoorArea - room.WindowArea
                    ' Example: 20 m² of exposed wall less 4 m² of windows and 2 m² of doors leaves
                    ' 14 m². If openings exceed the wall area, the result is clamped to zero.
                    wallArea = Measure(Of UnitArea).Max(UnitArea.Zero, wallArea)

                    room.AboveGradeWallLoss = wallArea * DeltaT / room.Constructions.Wall.Rv

                    'Below grade heatloss 
                    Dim BMB6RicRs As Measure(Of UnitRValue)

                    'Use calculate Rval for soil insulation

                    BMB6RicRs = 6 * UnitLength.Inches / BuildingMaterials.Predefined.MaterialsUnitThicknessList.AM222.Conductivity

                    ' Only the FoundationFactor model gives a basement above-grade wall loss here.
                    ' The other models set it to zero, and the AVFG cases below set it to zero
                    ' again.
                    If project.DesignSettings.FoundationLossModel = FoundationLossModel.FoundationFactor Then
                        ' The 6-inch soil layer resistance is added in series to the basement wall
                        ' insulation.
                        Dim resistanceInsulatedWall As Measure(Of UnitRValue) = room.Constructions.CSABasement.WallInsulation + BMB6RicRs
                        ' ΔT over the combined resistance gives a flux per unit area, which is
                        ' multiplied by the basement wall area above grade.
                        Dim PerimeterheatlossAB = (DeltaT / resistanceInsulatedWall) * room.BasementAreaAboveGrade

                        room.BasementAboveGradeWallLoss = PerimeterheatlossAB
                    Else
                        room.BasementAboveGradeWallLoss = UnitPower.Zero
                    End If
                End If

                ' This block needs the project-level manual flag to be off. The room-level manual
                ' flag is checked separately above.
                If Not room.Document.DesignSettings.IsManualHeatloss Then
                    ' Each branch below sets the floor loss itself, so the floor value from the
                    ' cleared room is always replaced for an automatic project.
                    Select Case room.StructureType
                        Case FloorplanStructureType.Crawlspace
                            ' Starts from zero, so space-below types that match no case below
                            ' leave the crawlspace room with no floor loss.
                            room.BelowGradeWallLoss = 0 * UnitPower.Watts
                            room.FloorLoss = 0 * UnitPower.Watts

                            Select Case room.ExposedSpaceBelow.ID
                                Case SpaceBelowType.ConditionedBasement.ID
                                    ' Top floor is exposed
                                    room.FloorLoss = UnitPower.Zero
                                Case SpaceBelowType.HeatedSpace.ID
                                    'below grade room is heated by the room below, the temp is the same so no heatloss
                                    room.FloorLoss = UnitPower.Zero
                                ' The floor sees the full outdoor design temperature through
                                ' SpaceBelowDeltaT. A radiant room uses its panel assembly R-value
                                ' instead of the unheated floor construction.
                                Case SpaceBelowType.OpenCrawlSpace.ID

                                    ' Top floor is exposed
                                    DeltaT = SpaceBelowDeltaT(room)
                                    If room.HeatingType = HeatingType.Radiant Then
                                        room.FloorLoss = room.Area * DeltaT / room.FloorHeatingPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv
                                    Else
                                        room.FloorLoss = room.Area * DeltaT / room.Constructions.UnheatedFloor.Rv
                                    End If
                                ' These spaces are taken to sit halfway between indoor and
                                ' outdoor, so with 21 °C and -20 °C the floor ΔT is 20.5 K instead
                                ' of 41 K.
                                Case SpaceBelowType.SealedCrawlSpace.ID, SpaceBelowType.UnConditionedBasement.ID

                                    DeltaT = SpaceBelowDeltaT(room)
                                    If room.HeatingType = HeatingType.Radiant Then
                                        room.FloorLoss = room.Area * DeltaT / room.FloorHeatingPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv
                                    Else
                                        room.FloorLoss = room.Area * DeltaT / room.Constructions.UnheatedFloor.Rv
                                    End If
                            End Select
                        Case FloorplanStructureType.Slab

                            ' The exposed wall length is the slab perimeter used by the CSA slab
                            ' calculation.
                            Dim Per As Measure(Of UnitLength) = room.ExposedWallLength

                            'include all floor area, because we assume uo ins separately
                            Select Case project.DesignSettings.FoundationLossModel
                                Case FoundationLossModel.AVFG
                                    'Calculate with AVFG Limit Heatloss
                                    room.FloorLoss = CalculateRoomSlabLoss(project, room)
                                    room.BasementAboveGradeWallLoss = UnitPower.Zero
                                Case FoundationLossModel.FoundationFactor
                                    ' The FoundationFactor path uses perimeter, floor area, soil
                                    ' temperature, indoor design temperature and the soil factor.
                                    room.FloorLoss = room.Constructions.CSASlab.CalculateSlabLoss(Per, room.Area, room.Document.DesignSettings.SoilTemperature, room.HeatingDesignTemperature, Ff)
                                    room.BelowGradeWallLoss = 0 * UnitPower.Watts
                            End Select

                        Case FloorplanStructureType.Basement
                            Select Case project.DesignSettings.FoundationLossModel
                                Case FoundationLossModel.AVFG
                                    'Calculate with AVFG Limit Heatloss 
                                    Dim rmloss = CalculateRoomBelowGradeLoss(project, room)
                                    room.BelowGradeWallLoss = rmloss.WallLoss
                                    room.FloorLoss = rmloss.Floorloss
                                    room.BasementAboveGradeWallLoss = UnitPower.Zero

                                Case FoundationLossModel.FoundationFactor
                                    ' Depths at or below one inch are treated as no real
                                    ' below-grade wall.
                                    Dim DiscreteDepth = 1 * UnitLength.Inches

                                    ' For a deep basement, wall and floor losses are kept
                                    ' separate.
                                    If room.AverageDepthBelowGrade > DiscreteDepth Then
                                        room.BelowGradeWallLoss = room.Constructions.CSABasement.CalculateWallLoss(room.AverageDepthBelowGrade, room.ExposedWallLength, room.Document.DesignSettings.SoilTemperature, room.HeatingDesignTemperature, Ff)
                                        room.FloorLoss = room.Constructions.CSABasement.CalculateFloorLoss(room.AverageDepthBelowGrade, room.Area, room.Document.DesignSettings.SoilTemperature, room.HeatingDesignTemperature, Ff)
                                    Else
                                        ' For a shallow basement, for example 0.5 in deep, the
                                        ' wall result and the floor result are summed into
                                        ' FloorLoss and BelowGradeWallLoss is zero.
                                        room.FloorLoss = room.Constructions.CSABasement.CalculateWallLoss(room.AverageDepthBelowGrade, room.ExposedWallLength, room.Document.DesignSettings.SoilTemperature, room.HeatingDesignTemperature, Ff)
                                        room.FloorLoss += room.Constructions.CSABasement.CalculateFloorLoss(room.AverageDepthBelowGrade, room.Area, room.Document.DesignSettings.SoilTemperature, room.HeatingDesignTemperature, Ff)
                                        room.BelowGradeWallLoss = UnitPower.Zero
                                    End If
                            End Select
                        ' Other structure types have no foundation or floor loss.
                        Case Else
                            room.BelowGradeWallLoss = 0 * UnitPower.Watts
                            room.FloorLoss = 0 * UnitPower.Watts
                    End Select

                    ' Runs after every structure-type branch, so it scales whichever floor loss
                    ' was just set.
                    If room.IsFloorHeated Then
                        'reduce floor losses based on % of floor area that has pipes in it
                        Dim pctPipes = Math.Min(1, (room.FloorHeatingPanel.TubingArea / room.Area).DimensionlessValue)
                        ' Coverage above 98 % counts as full coverage, which removes the floor
                        ' loss entirely.
                        If pctPipes > 0.98 Then pctPipes = 1
                        'pct pipe coverage will usually be less than 100%, but will typically exceed 98% when floor has only one heating circuit

                        room.FloorLoss = room.FloorLoss * (1 - pctPipes)

                    End If
                End If

            Next

        Next

        'Sort out the infiltration
        DoInfiltrationCalc(project)
    End Sub

    ''' <summary>
    ''' Builds the CSA building and room models from the project and this room, runs the CSA
    ''' basement calculation, and packs the non-heated floor loss and the wall loss into one result.
    ''' The building is converted again on every call.
    ''' </summary>
    Public Shared Function CalculateRoomBelowGradeLoss(project As CADDocument, room As QuickDesignArea) As QuickDesignHeatlossCSA2012.BelowGradeLoss
        Dim csaBld As CSABuilding = ConvertBuildingCSA(project)
        Dim csaRoom As Room = ConvertRoomCSA(room)

        Calculations.CalculateBasementLoss(csaRoom, csaBld)

        Dim mx As New BelowGradeLoss(csaRoom.BasementFloor.NonHeatedFloorLoss, csaRoom.BasementFloor.WallLoss)
        Return mx
    End Function

    ''' <summary>
    ''' Same conversion as the basement helper, but it runs the CSA slab calculation and returns
    ''' only the non-heated slab loss.
    ''' </summary>
    Public Shared Function CalculateRoomSlabLoss(project As CADDocument, room As QuickDesignArea) As Measure(Of UnitPower)
        Dim csaBld As CSABuilding = ConvertBuildingCSA(project)
        Dim csaRoom As Room = ConvertRoomCSA(room)

        Calculations.CalculateSlabFloor(csaRoom, csaBld)
        Return csaRoom.SlabFloor.NonHeatedLoss
    End Function

    ''' <summary>
    ''' Returns zero for conditioned or heated spaces below. Every other type returns the indoor
    ''' design temperature minus SpaceBelowTemp, so overriding SpaceBelowTemp changes these results
    ''' too.
    ''' </summary>
    Public Overridable Function SpaceBelowDeltaT(room As QuickDesignArea) As Measure(Of UnitTemperatureDiff)
        Select Case room.ExposedSpaceBelow.ID
            Case SpaceBelowType.ConditionedBasement.ID
                'is not additional exposure of below grade room to design conditions
                Return UnitTemperatureDiff.Zero
            Case SpaceBelowType.HeatedSpace.ID
                'below grade room is heated by the room below, the temp is the same so no heatloss
                Return UnitTemperatureDiff.Zero
            Case SpaceBelowType.OpenCrawlSpace.ID
                Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
            Case SpaceBelowType.SealedCrawlSpace.ID, SpaceBelowType.UnConditionedBasement.ID
                Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
            Case Else
                Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
        End Select
    End Function

    ''' <summary>
    ''' Gives the assumed temperature of the space under the room. Types that match no case fall
    ''' back to the outdoor design temperature.
    ''' </summary>
    Public Overridable Function SpaceBelowTemp(room As QuickDesignArea) As Measure(Of UnitTemperature)
        'stimulated from last floor deltaT
        Select Case room.ExposedSpaceBelow.ID
            Case SpaceBelowType.ConditionedBasement.ID
                Return room.HeatingDesignTemperature
            Case SpaceBelowType.HeatedSpace.ID
                Return room.HeatingDesignTemperature
            Case SpaceBelowType.OpenCrawlSpace.ID
                Return room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
            Case SpaceBelowType.SealedCrawlSpace.ID, SpaceBelowType.UnConditionedBasement.ID

                ' Half the indoor-outdoor difference, so 21 °C and -20 °C give 20.5 K and a
                ' space-below temperature of 0.5 °C.
                Dim deltaT As Measure(Of UnitTemperatureDiff) = (room.HeatingDesignTemperature - room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp) / 2
                Return room.HeatingDesignTemperature - deltaT
            Case Else
                Return room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        End Select
    End Function

    ''' <summary>
    ''' When the project-level manual flag is set, all project and room infiltration is zeroed.
    ''' Otherwise one building flow rate is computed and split across heated rooms in proportion to
    ''' room volume.
    ''' </summary>
    Protected Overridable Sub DoInfiltrationCalc(project As CADDocument)

        Dim numberOfFirePlaces As Integer = project.InfiltrationSettings.ASHRAE.NumFirePlaces

        If project.DesignSettings.IsManualHeatloss Then

            project.InfiltrationHeatLoss.LatentHeatloss = UnitPower.Zero
            project.InfiltrationHeatLoss.SensibleHeatloss = UnitPower.Zero

            For Each floorplan As FloorplanDrawing In project.Floorplans
                For Each room As QuickDesignArea In floorplan.QuickDesignAreas
                    room.InfiltrationHeatloss.SensibleHeatloss = UnitPower.Zero
                    room.InfiltrationHeatloss.LatentHeatloss = UnitPower.Zero
                Next
            Next

        Else

            Dim outDoorDesignTemp As Measure(Of UnitTemperature) = project.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp

            ' The stack height above grade is passed as the height input of the ASHRAE flow-rate
            ' calculation.
            Dim numberStories As Measure(Of UnitLength) = project.StackHeightAboveGrade
            Dim structureType As UnitLeakageAreaItem = project.InfiltrationSettings.ASHRAE.ConstructionCategory

            ' The exposed envelope area summed by CalculateBuildingAreaQD feeds the leakage-area
            ' flow calculation.
            Dim constructionArea As Measure(Of UnitArea) = CalculateBuildingAreaQD(project)
            ' Building infiltration uses the above-grade room temperature, not each room's own
            ' design temperature.
            Dim deltaT As Measure(Of UnitTemperatureDiff) = project.DesignSettings.RoomTempAboveGrade - outDoorDesignTemp
            Dim constructionVolume As Measure(Of UnitVolume)

            Dim mechVent As MechanicalVentilationData
            Dim infloss As HeatLoss.InfiltrationHeatLoss

            Dim buildingFlowrate As Measure(Of UnitVolumetricFlowRate)

            ' With no exposed area, the ASHRAE calls are skipped and the result is an empty loss
            ' with zero flow.
            If constructionArea.RawValue > 0 Then
                mechVent = project.InfiltrationSettings.HeatingVentilation
                buildingFlowrate = ASHRAEInfiltration.InfiltrationFlowRate(constructionArea, structureType, numberOfFirePlaces, deltaT, numberStories)

                ' Indoor humidity is stored as a percent and converted to a fraction here.
                infloss = ASHRAEInfiltration.CalculateInfiltration(buildingFlowrate, mechVent, project.DesignSettings.RoomTempAboveGrade, project.DesignSettings.IndoorHumidityPercent_Heating / 100, project.DesignSettings.DesignLocation)
            Else
                infloss = New HeatLoss.InfiltrationHeatLoss
                buildingFlowrate = 0 * UnitVolumetricFlowRate.CFM
            End If

            ' The project total is rebuilt from scratch and only non-manual heated rooms add to
            ' it. Manual rooms keep their own values without feeding the total.
            project.InfiltrationHeatLoss = New HeatLoss.InfiltrationHeatLoss
            project.InfiltrationHeatLoss.InfiltrationFlowRate = buildingFlowrate

            'assume the flow is uniform per unit volume
            constructionVolume = project.CalculateTotalVolume

            For Each floorplan As FloorplanDrawing In project.Floorplans
                For Each room As QuickDesignArea In floorplan.QuickDesignAreas

                    If room.IsHeated Then

                        ' The room's share of the total volume; for example 50 m³ out of 400 m³
                        ' gives 0.125 of the building's sensible and latent loss.
                        Dim uf As Double = (room.Volume / constructionVolume).DimensionlessValue

                        ' The object is created before use so the assignments below can write into
                        ' it.
                        If room.InfiltrationHeatloss Is Nothing Then
                            room.InfiltrationHeatloss = New HeatLoss.InfiltrationHeatLoss
                        End If

                        If room.IsManualHeatloss Then
                            ' load will be what is set in the room
                        Else
                            With room.InfiltrationHeatloss
                                .LatentHeatloss = infloss.LatentHeatloss * uf
                                .SensibleHeatloss = infloss.SensibleHeatloss * uf
                            End With

                            project.InfiltrationHeatLoss.SensibleHeatloss += room.InfiltrationHeatloss.SensibleHeatloss
                            project.InfiltrationHeatLoss.LatentHeatloss += room.InfiltrationHeatloss.LatentHeatloss

                        End If

                        Dim tot = room.InfiltrationHeatloss.TotalHeatloss

                    Else
                        ' Unheated rooms are zeroed so they keep no infiltration from an earlier
                        ' run.
                        room.InfiltrationHeatloss.LatentHeatloss = UnitPower.Zero
                        room.InfiltrationHeatloss.SensibleHeatloss = UnitPower.Zero
                    End If
                Next
            Next

        End If
    End Sub

    ''' <summary>
    ''' Sums the exposed envelope area of heated rooms: above-grade walls, basement wall above
    ''' grade, the ceiling area when nothing heated is above, and the crawlspace exposure below.
    ''' </summary>
    Private Function CalculateBuildingAreaQD(project As CADDocument)
        Dim area As Measure(Of UnitArea) = 0 * UnitArea.Meters2

        For Each floorplan As FloorplanDrawing In project.Floorplans
            For Each room As QuickDesignArea In floorplan.QuickDesignAreas

                If room.IsHeated Then

                    area += room.AboveGradeExposedWallArea

                    If room.StructureType = FloorplanStructureType.Basement Then
                        area += room.BasementAreaAboveGrade
                    End If

                    If room.SpaceAboveHeated = False Then
                        area += room.Area
                    End If

                    If room.StructureType = FloorplanStructureType.Crawlspace Then
                        Select Case room.ExposedSpaceBelow.ID
                            Case SpaceBelowType.ConditionedBasement.ID
                                ' The exposure is the perimeter times the crawlspace wall height,
                                ' for example 12 m × 0.6 m = 7.2 m². Sealed crawlspaces and
                                ' unconditioned basements use the same product.
                                area += room.ExposedWallLength * room.CrawlSpaceBelowWallHeight

                            Case SpaceBelowType.HeatedSpace.ID
                                'below grade room is heated by the room below, the temp is the same so no heatloss
                            Case SpaceBelowType.OpenCrawlSpace.ID
                                ' An open crawlspace exposes the whole floor area instead of the
                                ' walls.
                                area += room.Area
                            Case SpaceBelowType.SealedCrawlSpace.ID
                                area += room.ExposedWallLength * room.CrawlSpaceBelowWallHeight

                            Case SpaceBelowType.UnConditionedBasement.ID
                                area += room.ExposedWallLength * room.CrawlSpaceBelowWallHeight

                        End Select

                    End If
                End If

            Next
        Next

        Return area
    End Function

End Class
