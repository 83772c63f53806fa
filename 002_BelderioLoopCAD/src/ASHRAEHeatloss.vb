' Computes ASHRAE-style design heat loss for a CAD project and exposes it through IHeatlossMethod.
' CalculateHeatloss walks every floorplan and room, writes conductive losses onto walls, openings,
' skylights, floors and ceilings, and sums them into each room. It then calls DoInfiltrationCalc,
' which spreads one building infiltration load over the heated rooms by volume. Floor and
' foundation losses follow the project's FoundationLossModel: either the Early1980s slab and
' basement routines, or the CSA2012 calculations fed by ConvertBuildingCSA and ConvertRoomCSA.
' CalculateRoomBackLoss applies the same models to radiant panel back loss. ValidateLocation and
' ValidateProject keep the climate data and the permafrost limit consistent with these
' calculations.
Imports Belderio.CAD.Document
Imports Belderio.Library
Imports Belderio.Units
Imports Belderio.Units.Extensions
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ASHRAE
Imports Belderio.Heatloss.UI
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports Belderio.HeatLoss.ASHRAE.BuildingMaterials
Imports System.Text

''' <summary>
''' Summary description for ASHRAEHeatloss.
''' </summary>
Public Class ASHRAEHeatloss
    Implements IHeatlossMethod
    Private m_CSAPanelLossCalculations As New CSAPanelLossCalculations


    ''' <summary>
    ''' Shared so callers can read the identifier without an instance; the instance ID property
    ''' returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property MethodID As String
        Get
            Return Belderio.HeatLoss.ASHRAE.ASHRAE.MethodID
        End Get
    End Property

    ''' <summary>
    ''' One instance per ASHRAEHeatloss object, returned unchanged each time
    ''' ConstructionSelectionControls is read.
    ''' </summary>
    Private m_HeatlossConstructionSelectionControls As New ASHRAEHeatlossConstructionSelectionControls

#Region "IHeatlossMethod Implementation"


    ''' <summary>
    ''' Project needs to be calculated for radiant and make sure radiant panel design (if radiant applications) has been updated since the last heatloss re calculation.
    ''' </summary>
    ''' <param name="project"></param>
    Public Overridable Sub CalculateHeatloss(project As CADDocument) Implements IHeatlossMethod.CalculateHeatloss
        ' Stays True for the whole run, so comparing it with wall.IsExposed below is simply a test
        ' for exposed walls.
        Dim runRadiantCalculations As Boolean = True
        Dim sb As New Text.StringBuilder
        Dim s As Stopwatch = Stopwatch.StartNew()
        Try

            ' Read once for the whole project and passed to every Early1980s slab and basement
            ' call, so all rooms use the same soil factor.
            Dim soilFactor As Double = project.DesignSettings.SoilType.Factor

            Dim OutdoorTemp As Measure(Of UnitTemperature) = project.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
            ' Project-wide difference between the above-grade room temperature and the outdoor
            ' design temperature. Each heated room replaces it with its own value before any wall
            ' work, so later terms use that room's design temperature.
            Dim tDiffHeated As Measure(Of UnitTemperatureDiff) = project.DesignSettings.RoomTempAboveGrade - OutdoorTemp
            For Each flrplan As FloorplanDrawing In project.Floorplans
                ' Refreshed before any room on this floorplan is processed, because the wall loop
                ' below reads the walls' exposed surfaces and exposed lengths.
                flrplan.UpdateExposedSurfaces()
                ' Rooms on crawl floorplans are never visited, so whatever losses they already
                ' hold are left as they are.
                If flrplan.StructureType = FloorplanStructureType.Crawl Then Continue For
                For Each rm As Room In flrplan.Rooms()
                    ' Runs for every visited room, heated or not, before the heated check. The
                    ' floating floor loss reads ExposedFloorAreas and the ceiling loss reads
                    ' GrossExposedCeilingArea, both produced here.
                    CalculateRoomExposedFloorCeilingAreas(rm)
                    sb = New Text.StringBuilder()
                    If rm.IsHeated Then
                        ' A manual room gets its figures from ManualHeatlossMethod and skips all
                        ' of the geometry below. Its InfiltrationHeatLoss object is not replaced
                        ' here, and DoInfiltrationCalc does not overwrite manual rooms.
                        If rm.IsManualHeatloss Then
                            ManualHeatlossMethod.CalcManualRoomHeatloss(rm)
                            Continue For
                        End If

                        'HEATED ROOM
                        sb.AppendLine("Heated Room")
                        sb.AppendLine("Room Volume:" & rm.Volume.ConvertTo(UnitVolume.Feet3))
                        ' A new object per heated room, so infiltration figures from an earlier
                        ' run cannot survive. DoInfiltrationCalc fills in this room's share
                        ' afterwards.
                        rm.InfiltrationHeatLoss = New Belderio.HeatLoss.InfiltrationHeatLoss
                        ' Running sum of every conductive term for the room: walls, openings,
                        ' generic surfaces, ceiling, skylights, then below-grade wall and floor
                        ' loss. It becomes ConductiveHeatloss at the end.
                        Dim btuhTotal As Measure(Of UnitPower) = UnitPower.Zero
                        ' Real-world length of the exposed walls plus the heated cold partitions.
                        ' The Early1980s basement branch passes it as the wall length for
                        ' below-grade wall loss.
                        Dim RoomTotalHeatedWallLength As Measure(Of UnitLength) = 0.0 * UnitLength.Meters
                        ' For example, a 70 °F room with a -10 °F outdoor design temperature gives
                        ' 80 °F. Every exposed wall, opening, generic surface, ceiling and
                        ' skylight of this room uses this difference.
                        tDiffHeated = rm.HeatingDesignTemperature - OutdoorTemp
                        sb.AppendLine("Room DeltaT:" & tDiffHeated.ConvertTo(UnitTemperatureDiff.Fahernheit))
                        For Each wall As Wall In rm.BoundingWalls
                            '?? LOSS BELOW GRADE
                            wall.BelowGradeHeatloss = UnitPower.Zero
                            ' Both foundation fields are cleared before the wall is classified, so
                            ' a wall that is no longer exposed cannot keep a foundation value from
                            ' an earlier run.
                            wall.BasementAboveGradeHeatloss = UnitPower.Zero
                            Dim WallHeated As Boolean = True
                            ' Exposed walls: the loss is summed per above-grade exposed surface,
                            ' and the wall's openings are added separately below.
                            If runRadiantCalculations = wall.IsExposed Then
                                wall.BelowGradeHeatloss = UnitPower.Zero
                                wall.BasementAboveGradeHeatloss = UnitPower.Zero
                                'EXPOSED WALL
                                Dim btuWallLoss As Measure(Of UnitPower) = 0 * UnitPower.Watts
                                For Each surf As WallExposedSurface In wall.AboveGradeExposedSurfaces
                                    ' Surfaces flagged as basement wall are foundation wall
                                    ' standing above grade. They use the basement wall insulation
                                    ' instead of the surface's own construction.
                                    If surf.BasementWall = True Then
                                        ' foundation exposed wlls
                                        Dim totalInsulation As Measure(Of UnitRValue) = 6 * UnitLength.Inches / BuildingMaterials.Predefined.MaterialsUnitThicknessList.AM222.Conductivity
                                        Dim rTotalWithMembraneInsulation As Measure(Of UnitRValue) = rm.Basement.WallInsulation + totalInsulation
                                        Dim lossBelowGrade As Measure(Of UnitPower)
                                        ' Under the CSA model these surfaces add nothing here.
                                        ' Basement wall loss for CSA comes from
                                        ' CalculateBasementLoss in the Basement case and is then
                                        ' spread over the exterior walls.
                                        If wall.Document.DesignSettings.FoundationLossModel = FoundationLossModel.CSA Then
                                            lossBelowGrade = UnitPower.Zero
                                        Else
                                            ' Worked example: an 80 °F difference across a
                                            ' combined R 20 on 50 ft² gives 80 / 20 × 50 = 200
                                            ' Btu/h.
                                            lossBelowGrade = tDiffHeated / rTotalWithMembraneInsulation * surf.Area
                                        End If
                                        btuWallLoss += lossBelowGrade
                                        'foundation wall exposed above grade
                                        wall.BasementAboveGradeHeatloss += lossBelowGrade

                                    Else
                                        ' Ordinary above-grade surface: ΔT / R × area. For
                                        ' example, 80 °F, R 14 and 140 ft² give 800 Btu/h.
                                        btuWallLoss += tDiffHeated / surf.Construction.Rv * surf.Area
                                    End If
                                Next
                                ' The wall's stored above-grade loss covers all of its exposed
                                ' surfaces, including any basement-wall share added above.
                                wall.AboveGradeHeatloss = btuWallLoss
                                sb.AppendLine("AbovegradeBasementWallExposedheatloss:" & wall.AboveGradeHeatloss.ConvertTo(UnitPower.Btu_per_Hour))
                                btuhTotal += btuWallLoss
                                ' ConvertFromWorld turns the drawing length into a real length
                                ' before it is added to the room total.
                                RoomTotalHeatedWallLength += flrplan.ConvertFromWorld(wall.ExposedVector.Length)

                                ' Calcuate window loss 
                                For Each wo As WallOpening In wall.WallOpenings
                                    ' Each opening uses its own construction R and full area; 15
                                    ' ft² at 80 °F through R 2 gives 600 Btu/h. The opening loss
                                    ' is stored on the opening and added to the room total, not to
                                    ' the wall's loss.
                                    wo.Heatloss = wo.Area * tDiffHeated / wo.Construction.Rv
                                    btuhTotal += wo.Heatloss
                                Next
                            Else
                                ' WallHeated is always True, so this branch takes walls marked as
                                ' cold partitions. Walls that are neither exposed nor cold
                                ' partitions fall to the final Else and are zeroed.
                                If WallHeated = wall.IsColdPartition Then
                                    'Cold Partiton
                                    'no heatloss from cold side room
                                    If wall.ColdSideRoom IsNot rm Then

                                        ' Difference between this room and the cold side; a 70 °F
                                        ' room against a 50 °F cold side gives 20 °F.
                                        Dim wallDiffT As Measure(Of UnitTemperatureDiff) = rm.HeatingDesignTemperature - wall.ColdSideTemperature
                                        Dim btuWallLoss As Measure(Of UnitPower) = 0 * UnitPower.Watts
                                        ' Only a positive difference produces loss. For example,
                                        ' 20 °F through R 10 on 100 ft² of net area gives 200
                                        ' Btu/h; a cold side at or above room temperature gives
                                        ' none.
                                        If wallDiffT > 0 * UnitTemperatureDiff.Celcius Then
                                            btuWallLoss += wallDiffT / wall.AboveGradeConstruction.Rv * wall.TotalNetArea
                                            wall.AboveGradeHeatloss = btuWallLoss
                                            btuhTotal += btuWallLoss
                                            ' The full wall length is added here, not the exposed
                                            ' length used for exterior walls.
                                            RoomTotalHeatedWallLength += flrplan.ConvertFromWorld(wall.Vector.Length)
                                            For Each wo As WallOpening In wall.WallOpenings
                                                wo.Heatloss = wo.Area * wallDiffT / wo.Construction.Rv
                                                btuhTotal += wo.Heatloss
                                            Next

                                        Else
                                            ' A cold side at least as warm as the room gives the
                                            ' wall and all its openings zero loss, so no earlier
                                            ' value is left behind.
                                            btuWallLoss = 0 * UnitPower.Watts
                                            wall.AboveGradeHeatloss = btuWallLoss
                                            For Each wo As WallOpening In wall.WallOpenings
                                                wo.Heatloss = UnitPower.Zero
                                            Next
                                        End If

                                    End If
                                    ' A partition with no cold-side room ends with zero stored
                                    ' above-grade loss.
                                    If wall.ColdSideRoom Is Nothing Then
                                        wall.AboveGradeHeatloss = UnitPower.Zero
                                    End If
                                Else
                                    ' Interior walls carry no loss: their above- and below-grade
                                    ' values and all their openings are reset to zero.
                                    wall.AboveGradeHeatloss = UnitPower.Zero
                                    wall.BelowGradeHeatloss = UnitPower.Zero
                                    'Unheated Room - reset wall opening losses (wall opening losses already added to room heatloss above)
                                    For Each wo As WallOpening In wall.WallOpenings
                                        wo.Heatloss = UnitPower.Zero
                                    Next
                                End If
                            End If
                        Next

                        ' Additional Heatloss Areas
                        For Each wall As GenericHeatlossSurfaces.GenericWall In rm.AdditionalHeatlossSurfaces.Walls
                            ' User-added surfaces use the room's difference and their own
                            ' construction: ΔT / R × net area, with each window costed the same
                            ' way.
                            Dim units As Measure(Of UnitPower) = tDiffHeated / wall.Construction.Rv * wall.NetArea
                            Dim tdelta As Measure(Of UnitTemperatureDiff) = tDiffHeated
                            wall.HeatLoss = units
                            btuhTotal += units
                            ' Heat gain is zeroed on every generic wall and window, because this
                            ' method reports no cooling.
                            wall.HeatGain = UnitPower.Zero
                            For Each wnd As GenericHeatlossSurfaces.GenericWindow In wall.Windows
                                wnd.Heatloss = wnd.Area * tdelta / wnd.Construction.Rv
                                btuhTotal += wnd.Heatloss
                                wnd.HeatGain = UnitPower.Zero
                            Next
                        Next

                        ' A heated slab or basement room on a permafrost location stops the whole
                        ' calculation. Every room's conductive and infiltration loss is cleared,
                        ' the project infiltration is reset, and the Return skips the remaining
                        ' rooms and DoInfiltrationCalc. ValidateProject reports the same condition
                        ' as an error.
                        If (rm.StructureType = FloorplanStructureType.SlabOnGrade Or rm.StructureType = FloorplanStructureType.Basement) AndAlso project.DesignSettings.DesignLocation.Permafrost Then
                            ' IN CSA 2012 WE CHECK PERMAFROST CONDITION - BuildingCSA - BUILDINGCSA_DOYouHave_POOR_DRAINAGE_Change
                            ClearRoomHeatLossConductivePortion(project)
                            project.InfiltrationHeatLoss = New InfiltrationHeatLoss
                            Return
                        End If

                        ' Floor and below-grade wall loss depend on the room's structure type.
                        ' Each branch sets both FloorLoss and BelowGradeWallLoss before they are
                        ' added to the total.
                        Select Case rm.StructureType
                            Case FloorplanStructureType.Floating
                                ' Zeroed first, so a floating room whose space below needs no loss
                                ' ends with zero floor and below-grade wall loss.
                                rm.BelowGradeWallLoss = 0 * UnitPower.Watts
                                rm.FloorLoss = 0 * UnitPower.Watts

                                ' When a floorplan lies below, only the floor area marked as
                                ' exposed loses heat. The difference uses the space-below rules in
                                ' SpaceBelowDeltaT.
                                If rm.Floorplan.FloorplanBelow IsNot Nothing Then
                                    Dim exposedFloorArea As Measure(Of UnitArea) = rm.Floorplan.ConvertAreaFromWorld(rm.ExposedFloorAreas.TotalArea)
                                    Dim deltaT As Measure(Of UnitTemperatureDiff) = SpaceBelowDeltaT(rm)
                                    ' Radiant rooms use the R of the radiant panel assembly in
                                    ' place of the room's floor construction.
                                    If rm.HeatingType = HeatingType.Radiant Then
                                        rm.FloorLoss = exposedFloorArea * deltaT / rm.FloorRadiantPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv

                                    Else
                                        rm.FloorLoss = exposedFloorArea * deltaT / rm.FloorConstruction.Rv
                                    End If
                                Else
                                    ' With no floorplan below, the loss depends on the kind of
                                    ' space under the room. Conditioned or heated space gives
                                    ' zero, and crawl spaces or unconditioned basements use the
                                    ' exposed gross area.
                                    Select Case rm.ExposedSpaceBelow.ID
                                        Case SpaceBelowType.ConditionedBasement.ID
                                            rm.FloorLoss = UnitPower.Zero
                                        Case SpaceBelowType.HeatedSpace.ID
                                            rm.FloorLoss = UnitPower.Zero
                                        ' Open crawl space: SpaceBelowDeltaT returns the full
                                        ' room-to-outdoor difference.
                                        Case SpaceBelowType.OpenCrawlSpace.ID
                                            Dim deltaT As Measure(Of UnitTemperatureDiff) = SpaceBelowDeltaT(rm)
                                            If rm.HeatingType = HeatingType.Radiant Then
                                                rm.FloorLoss = rm.ExposedGrossArea * deltaT / rm.FloorRadiantPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv
                                            Else
                                                rm.FloorLoss = rm.ExposedGrossArea * deltaT / rm.FloorConstruction.Rv
                                            End If
                                        ' Sealed crawl space and unconditioned basement:
                                        ' SpaceBelowDeltaT returns half the room-to-outdoor
                                        ' difference.
                                        Case SpaceBelowType.SealedCrawlSpace.ID, SpaceBelowType.UnConditionedBasement.ID
                                            Dim deltaT As Measure(Of UnitTemperatureDiff) = SpaceBelowDeltaT(rm)
                                            If rm.HeatingType = HeatingType.Radiant Then
                                                rm.FloorLoss = rm.ExposedGrossArea * deltaT / rm.FloorRadiantPanel.RadiantPanel.PanelStructure.PanelAssembly.Rv
                                            Else
                                                rm.FloorLoss = rm.ExposedGrossArea * deltaT / rm.FloorConstruction.Rv
                                            End If
                                    End Select
                                End If
                            ' Slab on grade: the floor loss comes from the selected foundation
                            ' model, and BelowGradeWallLoss is always zero.
                            Case FloorplanStructureType.SlabOnGrade
                                Select Case project.DesignSettings.FoundationLossModel
                                    Case FoundationLossModel.CSA
                                        ' CSA REGULATION CALCULATION WILL BE USED ONLY ON CSA PROJECTS
                                        Dim building As CSA2012.CSABuilding = ConvertBuildingCSA(rm.Document)
                                        Dim room As CSA2012.Room = ConvertRoomCSA(rm)
                                        CSA2012.Calculations.CalculateSlabFloor(room, building)
                                        rm.FloorLoss = room.SlabFloor.NonHeatedLoss
                                        rm.BelowGradeWallLoss = UnitPower.Zero

                                    Case FoundationLossModel.Early1980s
                                        ' The slab perimeter is the sum of the exposed lengths of
                                        ' the room's exterior walls.
                                        Dim totalExtPerimeterLf As Measure(Of UnitLength) = 0.0 * UnitLength.Meters
                                        For Each wall In rm.ExteriorWalls
                                            totalExtPerimeterLf += wall.ExposedLength
                                        Next
                                        ' CalculateSlabLoss gets the perimeter, the gross floor
                                        ' area, the project soil temperature, the room design
                                        ' temperature and the soil factor read at the start.
                                        rm.FloorLoss = rm.Slab.CalculateSlabLoss(totalExtPerimeterLf, rm.GrossArea, rm.Document.DesignSettings.SoilTemperature, rm.HeatingDesignTemperature, soilFactor)
                                        rm.BelowGradeWallLoss = 0 * UnitPower.Watts
                                End Select

                            ' Basement: floor and below-grade wall loss come from the selected
                            ' model. The wall loss is then spread over the exterior walls.
                            Case FloorplanStructureType.Basement
                                Select Case project.DesignSettings.FoundationLossModel
                                    Case FoundationLossModel.CSA
                                        ' CSA REGULATION CALCULATION WILL BE USED ONLY ON CSA PROJECTS
                                        Dim building As CSA2012.CSABuilding = ConvertBuildingCSA(rm.Document)
                                        Dim room As CSA2012.Room = ConvertRoomCSA(rm)
                                        ' CalculateBasementLoss fills BasementFloor with both the
                                        ' floor loss and the wall loss used below.
                                        CSA2012.Calculations.CalculateBasementLoss(room, building)
                                        rm.FloorLoss = room.BasementFloor.NonHeatedFloorLoss

                                        rm.BelowGradeWallLoss = room.BasementFloor.WallLoss
                                        ' The CSA wall loss is shared over both below-grade area
                                        ' and basement wall area above grade.
                                        Dim totalWallAreas As Measure(Of UnitArea) = rm.TotalWallAreaBelowGrade + rm.TotalBasementWallAreaAboveGrade
                                        For Each wall In rm.ExteriorWalls
                                            'If': BUILDINGCSA_DOYouHave_POOR_DRAINAGE_Change
                                            If (totalWallAreas > 1 * UnitArea.Inches2) Then
                                                ' Each wall's share is proportional to its own area.
                                                ' A wall with 100 ft² of a 400 ft² total receives
                                                ' 25% of the room's below-grade wall loss.
                                                wall.BelowGradeHeatloss = rm.BelowGradeWallLoss * ((wall.AreaBelowGrade + wall.AreaBasementAboveGrade) / totalWallAreas).DimensionlessValue '- END
                                            Else
                                                wall.BelowGradeHeatloss = UnitPower.Zero
                                            End If

                                        Next

                                    Case FoundationLossModel.Early1980s
                                        ' Rooms deeper than one inch below grade get separate wall
                                        ' and floor losses. Shallower rooms put both results into
                                        ' FloorLoss and leave BelowGradeWallLoss at zero.
                                        If rm.AverageDepthBelowGrade > 1 * UnitLength.Inches Then
                                            rm.BelowGradeWallLoss = _
                                            rm.Basement.CalculateWallLoss(rm.AverageDepthBelowGrade, RoomTotalHeatedWallLength, rm.Document.DesignSettings.SoilTemperature, rm.HeatingDesignTemperature, soilFactor)
                                            rm.FloorLoss = _
                                                rm.Basement.CalculateFloorLoss(rm.AverageDepthBelowGrade, rm.GrossArea, rm.Document.DesignSettings.SoilTemperature, rm.HeatingDesignTemperature, soilFactor)
                                        Else
                                            'temp
                                            rm.FloorLoss = _
                                            rm.Basement.CalculateWallLoss(rm.AverageDepthBelowGrade, RoomTotalHeatedWallLength, rm.Document.DesignSettings.SoilTemperature, rm.HeatingDesignTemperature, soilFactor)
                                            rm.FloorLoss += _
                                                rm.Basement.CalculateFloorLoss(rm.AverageDepthBelowGrade, rm.GrossArea, rm.Document.DesignSettings.SoilTemperature, rm.HeatingDesignTemperature, soilFactor)
                                            rm.BelowGradeWallLoss = UnitPower.Zero
                                        End If

                                        ' Under this model only below-grade wall area decides each
                                        ' wall's share; basement wall area above grade is left
                                        ' out.
                                        Dim totalWallAreaBelowGrade As Measure(Of UnitArea) = rm.TotalWallAreaBelowGrade

                                        For Each wall In rm.ExteriorWalls
                                            '- FOUNDATION - REMOVED_BELOWGRADEHEATLOSS -  BUILDINGCSA_DOYouHave_POOR_DRAINAGE_Change
                                            If (totalWallAreaBelowGrade > 1 * UnitArea.Inches2) Then
                                                ' Same proportional split as the CSA case. For
                                                ' example, a room loss of 1,200 Btu/h and a wall
                                                ' holding 150 of 600 ft² below grade give 300 Btu/h.
                                                wall.BelowGradeHeatloss = rm.BelowGradeWallLoss * (wall.AreaBelowGrade / rm.TotalWallAreaBelowGrade).DimensionlessValue
                                            Else
                                                wall.BelowGradeHeatloss = UnitPower.Zero
                                            End If

                                        Next
                                End Select

                            ' Any other structure type has no floor or below-grade wall loss.
                            Case Else
                                rm.BelowGradeWallLoss = 0 * UnitPower.Watts
                                rm.FloorLoss = 0 * UnitPower.Watts
                        End Select

                        ' Radiant rooms under Early1980s, or any floating radiant room, have floor
                        ' loss reduced by the share of floor covered by the radiant panel.
                        If (project.DesignSettings.FoundationLossModel = FoundationLossModel.Early1980s Or
                                rm.StructureType = FloorplanStructureType.Floating) AndAlso rm.HeatingType Is HeatingType.Radiant Then
                            'viription - adjusted to 98% INT - FLOOR - FLOORHEATLOSSREDUCTIONFROMCOVERAGE
                            Dim percentUnheated As Double = Math.Min(1, (rm.FloorRadiantPanel.HeatedArea / rm.InteriorArea).DimensionlessValue)
                            ' The ratio is the heated share of interior area, capped at 1, and
                            ' anything above 98% counts as full coverage.
                            If percentUnheated > 0.98 Then percentUnheated = 1
                            ' For example, 90 of 100 ft² heated keeps 10% of the floor loss, while
                            ' 99 of 100 ft² removes it entirely.
                            rm.FloorLoss *= 1 - percentUnheated
                        End If

                        ' Ceiling loss uses the gross exposed ceiling area from
                        ' CalculateRoomExposedFloorCeilingAreas and the room's ceiling
                        ' construction R.
                        rm.CeilingLoss = tDiffHeated / rm.CeilingConstruction.Rv * rm.GrossExposedCeilingArea
                        btuhTotal += rm.CeilingLoss

                        ' Skylights with zero area are given zero loss so no earlier value
                        ' remains; the others are ΔT / R × area.
                        For Each sk As Skylight In rm.Skylights
                            If sk.Area > UnitArea.Zero Then
                                sk.Heatloss = tDiffHeated / sk.Construction.Rv * sk.Area
                            Else
                                sk.Heatloss = UnitPower.Zero
                            End If
                            btuhTotal += sk.Heatloss
                        Next

                        ' Below-grade wall loss and floor loss are added only after all wall,
                        ' opening, surface, ceiling and skylight terms are in.
                        btuhTotal = btuhTotal + rm.BelowGradeWallLoss + rm.FloorLoss
                        ' The room's AdditionalLoss is added on top, giving the stored conductive
                        ' total; infiltration is kept separately.
                        rm.ConductiveHeatloss = btuhTotal + rm.AdditionalLoss
                    Else
                        ''UNHEATED ROOM
                        rm.ConductiveHeatloss = 0 * UnitPower.Btu_per_Hour

                        ' Unheated room: its conductive total is zero, and losses on its exposed
                        ' walls and openings are cleared.
                        For Each wall As Wall In rm.BoundingWalls
                            Dim WallHeated As Boolean = True
                            If runRadiantCalculations = wall.IsExposed Then
                                ' Then wall.BoundingRoom is exposed
                                wall.BelowGradeHeatloss = UnitPower.Zero
                                wall.AboveGradeHeatloss = UnitPower.Zero
                                'Unheated Room - reset wall opening losses (wall opening losses already added to room heatloss above)
                                For Each wo As WallOpening In wall.WallOpenings
                                    wo.Heatloss = UnitPower.Zero
                                Next
                            ElseIf WallHeated = wall.IsColdPartition Then
                                'Cold Partiton
                                'no heatloss from cold side room
                                Dim RoomColdSide1 As Room = wall.LeftArea
                                ' A cold partition is cleared only when rooms exist on both sides
                                ' and neither is heated. A partition shared with a heated room
                                ' keeps the values set while that heated room was processed.
                                Dim RoomColdSide2 As Room = wall.RightArea
                                ' `And` evaluates both null checks, and `AndAlso` only reads
                                ' IsHeated once both sides are known to be rooms.
                                If (RoomColdSide1 IsNot Nothing And RoomColdSide2 IsNot Nothing) AndAlso (RoomColdSide1.IsHeated = False And RoomColdSide2.IsHeated = False) Then
                                    wall.BelowGradeHeatloss = UnitPower.Zero
                                    wall.AboveGradeHeatloss = UnitPower.Zero
                                    'Unheated Room - reset wall opening losses (wall opening losses already added to room heatloss above)
                                    For Each wo As WallOpening In wall.WallOpenings
                                        wo.Heatloss = UnitPower.Zero
                                    Next
                                End If
                            End If
                        Next

                        ' Additional Heatloss Areas
                        For Each wall As GenericHeatlossSurfaces.GenericWall In rm.AdditionalHeatlossSurfaces.Walls
                            ' Generic surfaces of unheated rooms carry no loss or gain.
                            wall.HeatLoss = UnitPower.Zero
                            wall.HeatGain = UnitPower.Zero
                            For Each wnd As GenericHeatlossSurfaces.GenericWindow In wall.Windows
                                wnd.Heatloss = UnitPower.Zero
                                wnd.HeatGain = UnitPower.Zero
                            Next
                        Next
                    End If

                Next
            Next
            s.Stop()

            ' Infiltration runs only after every room is done, because it needs the exterior area
            ' summed over all heated rooms and the project's total volume.
            DoInfiltrationCalc(project)
        Catch ex As Exception
            ' On any exception, the radiant design is invalidated and every room's conductive and
            ' infiltration loss is reset to zero. Later steps then see empty results instead of a
            ' partly computed project.
            project.RadiantHeatingSystem.InvalidateRadiantDesign()
            'Validate all rooms have Heatloss = 0
            ClearRoomHeatLossConductivePortion(project)
        End Try

    End Sub


    ''' <summary>
    ''' Temperature Difference Between Heated and Conditioned Spaces
    ''' </summary>
    ''' <param name="room"></param>
    ''' <returns>When room is a heated room, return Temperature that is equivalent to temperature difference in ASHRAE 2005 p26.9 (or p25.25) Table 4 or Equivalent ASHRAE
    ''' 2005 p26.10 (or p25.26) Table 5 <p> 
    ''' If room is unheated, this method will be overloaded by ASHRAE Legacy method to return room temperature. </p></returns>
    ''' <remarks></remarks>
    Public Overridable Function SpaceBelowTemp(ByVal room As Room) As Measure(Of UnitTemperature)
        'Assumes room is unheated 
        Select Case room.ExposedSpaceBelow.ID
            ' Conditioned or heated space below counts as being at the room's own design
            ' temperature, so SpaceBelowDeltaT gives zero for it.
            Case SpaceBelowType.ConditionedBasement.ID
                Return room.HeatingDesignTemperature
            Case SpaceBelowType.HeatedSpace.ID
                Return room.HeatingDesignTemperature
            Case SpaceBelowType.OpenCrawlSpace.ID
                ' Open crawl space is treated as outdoors.
                Return room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
            Case SpaceBelowType.SealedCrawlSpace.ID, SpaceBelowType.UnConditionedBasement.ID
                ' The temperature below is the midpoint between room and outdoor. A 70 °F room
                ' with -10 °F outdoors gives a difference of 80 °F and a temperature of 70 - 40 =
                ' 30 °F.
                Dim deltaT As Measure(Of UnitTemperatureDiff) = room.HeatingDesignTemperature - room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
                Return room.HeatingDesignTemperature - (deltaT / 2)
            Case Else
                ' Any unlisted space type is treated as outdoors.
                Return room.Floorplan.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        End Select

    End Function

    ''' <summary>
    ''' Difference between the room's design temperature and the space below, worked out from
    ''' SpaceBelowTemp. With 70 °F inside and -10 °F outdoors it gives 0 for conditioned or heated
    ''' space, 40 °F for sealed crawl or unconditioned basement, and 80 °F for open crawl or other
    ''' types.
    ''' </summary>
    Public Overridable Function SpaceBelowDeltaT(ByVal room As Room) As Measure(Of UnitTemperatureDiff)
        'Assumes room is unheated 
        Select Case room.ExposedSpaceBelow.ID
            Case SpaceBelowType.ConditionedBasement.ID
                Return UnitTemperatureDiff.Zero
            Case SpaceBelowType.HeatedSpace.ID
                Return UnitTemperatureDiff.Zero
            Case SpaceBelowType.OpenCrawlSpace.ID
                ' Because this calls the overridable SpaceBelowTemp, a derived class that changes
                ' the temperature also changes this difference.
                Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
            Case SpaceBelowType.SealedCrawlSpace.ID, SpaceBelowType.UnConditionedBasement.ID
                Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
            Case Else
                Return room.HeatingDesignTemperature - SpaceBelowTemp(room)
        End Select

    End Function


#End Region


    ''' <summary>
    ''' Calculate the room height used in heatloss calculations. Room height is depended on the room type.
    ''' </summary>
    Public Shared Sub CalculateRoomExposedFloorCeilingAreas(rm As Room)

        ' Floor areas are found before ceiling areas; both are stored on the room for the floor,
        ' ceiling and infiltration work.
        Call ExposedAreaCalculator.CalculateExposedFloorAreas(rm)
        Call ExposedAreaCalculator.CalculateExposedCeilingAreas(rm)

    End Sub

    ''' <summary>
    ''' A heated room always qualifies. An unheated room qualifies only when its design temperature
    ''' is at least 10 °F above the outdoor design temperature; a 55 °F room with 50 °F outdoors
    ''' does not.
    ''' </summary>
    Private Shared Function RoomSizedForHeatloss(ByVal room As Room) As Boolean

        'Calculate room height and area for all heated rooms.
        If room.IsHeated Then Return True

        'Calculate room height and area for heated rooms, except floating slabs.
        If room.HeatingDesignTemperature - room.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp < 10 * UnitTemperatureDiff.Fahernheit Then Return False

        Return True


    End Function

#Region " Infiltration "
    ''' <summary>
    ''' Sets every room's conductive loss to zero and gives it a new, empty infiltration object. It
    ''' is used on the permafrost stop and after an exception.
    ''' </summary>
    Private Sub ClearRoomHeatLossConductivePortion(project As CADDocument)
        For Each flrplan As FloorplanDrawing In project.Floorplans
            For Each rm As Room In flrplan.Rooms()
                rm.ConductiveHeatloss = UnitPower.Zero
                rm.InfiltrationHeatLoss = New InfiltrationHeatLoss
            Next
        Next
    End Sub

    ''' <summary>
    ''' Works out one building-wide infiltration load from exterior area, construction leakage,
    ''' fireplaces, temperature difference and stack height. It then gives each heated, non-manual
    ''' room a share by volume and builds the project totals from those shares.
    ''' </summary>
    Protected Overridable Sub DoInfiltrationCalc(project As CADDocument)
        ' The fireplace count comes from the ASHRAE infiltration settings and feeds the flow-rate
        ' calculation.
        Dim fplaces As Integer = project.InfiltrationSettings.ASHRAE.NumFirePlaces

        ' In manual projects all infiltration is zeroed on the existing project and room objects,
        ' and nothing is calculated.
        If project.DesignSettings.IsManualHeatloss Then
            project.InfiltrationHeatLoss.LatentHeatloss = UnitPower.Zero
            project.InfiltrationHeatLoss.SensibleHeatloss = UnitPower.Zero
            For Each flrplan As FloorplanDrawing In project.Floorplans
                For Each rm As Room In flrplan.Rooms()
                    rm.InfiltrationHeatloss.SensibleHeatloss = UnitPower.Zero
                    rm.InfiltrationHeatloss.LatentHeatloss = UnitPower.Zero
                Next
            Next
            Return
        End If

        Dim OutdoorTemp As Measure(Of UnitTemperature) = project.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        ' Stack height above grade is one input to the stack part of the infiltration flow rate.
        Dim stackHeight = project.StackHeightAboveGrade

        Dim constructionCategory As UnitLeakage.UnitLeakageAreaItem = project.InfiltrationSettings.ASHRAE.ConstructionCategory
        ' Above-grade envelope area of heated rooms, from CalcExteriorWallArea. Zero area means no
        ' infiltration at all.
        Dim exteriorWallArea As Measure(Of UnitArea) = CalcExteriorWallArea(project)

        ' The above-grade room temperature is used for the whole building here, not each room's
        ' design temperature.
        Dim tDiff As Measure(Of UnitTemperatureDiff) = project.DesignSettings.RoomTempAboveGrade - OutdoorTemp
        Dim btuhLoss As InfiltrationHeatLoss
        Dim infiltrationDetails As MechanicalVentilationData
        Dim MinimumWindayOutdoorAirFlowRate As Measure(Of UnitVolumetricFlowRate)

        If exteriorWallArea.RawValue > 0 Then
            infiltrationDetails = project.InfiltrationSettings.HeatingVentilation
            ' The flow rate is found first and then turned into sensible and latent loss using the
            ' indoor conditions and the design location.
            MinimumWindayOutdoorAirFlowRate = ASHRAEInfiltration.InfiltrationFlowRate(exteriorWallArea, constructionCategory, fplaces, tDiff, stackHeight)
            ' The humidity setting is a percentage, so 40 becomes 0.4 before it is passed on.
            btuhLoss = ASHRAEInfiltration.CalculateInfiltration _
                    (
                        MinimumWindayOutdoorAirFlowRate,
                        infiltrationDetails,
                        project.DesignSettings.RoomTempAboveGrade,
                        project.DesignSettings.IndoorHumidityPercent_Heating / 100,
                        project.DesignSettings.DesignLocation
                    )
        Else
            ' With no exterior area the load and the flow rate are both zero, but rooms are still
            ' visited below so their shares are reset.
            btuhLoss = New InfiltrationHeatLoss
            MinimumWindayOutdoorAirFlowRate = 0 * UnitVolumetricFlowRate.CFM
        End If

        'New structure to avoid object reference.  Cloning clones default as well
        project.InfiltrationHeatLoss = New InfiltrationHeatLoss
        ' The flow rate is stored on the project even though the losses are accumulated room by
        ' room below.
        project.InfiltrationHeatLoss.InfiltrationFlowRate = MinimumWindayOutdoorAirFlowRate

        ' add infiltration loss to total heatloss
        Dim totalVolume = project.CalculateTotalVolume()

        For Each flrplan As FloorplanDrawing In project.Floorplans
            For Each rm As Room In flrplan.Rooms()
                If rm.IsHeated Then
                    ' A room's share is its volume over the project's total volume; 300 ft³ of
                    ' 1,200 ft³ gets 25% of both sensible and latent loss.
                    Dim proportion As Double = (rm.Volume / totalVolume).DimensionlessValue
                    ' Heated rooms that have no infiltration object get one here before their
                    ' share is written.
                    If rm.InfiltrationHeatloss Is Nothing Then rm.InfiltrationHeatloss = New InfiltrationHeatLoss
                    ' Manual rooms keep the infiltration values they already have and are left out
                    ' of the project totals.
                    If Not rm.IsManualHeatloss Then

                        With rm.InfiltrationHeatloss
                            .LatentHeatloss = btuhLoss.LatentHeatloss * proportion
                            .SensibleHeatloss = btuhLoss.SensibleHeatloss * proportion
                        End With

                        ' The project totals are built from the room shares, so they equal the sum
                        ' over heated, non-manual rooms.
                        project.InfiltrationHeatLoss.SensibleHeatloss += rm.InfiltrationHeatloss.SensibleHeatloss
                        project.InfiltrationHeatLoss.LatentHeatloss += rm.InfiltrationHeatloss.LatentHeatloss

                    End If
                    Dim ttl = rm.InfiltrationHeatloss.TotalHeatloss
                Else
                    ' Unheated rooms have their infiltration set to zero.
                    rm.InfiltrationHeatloss.LatentHeatloss = UnitPower.Zero
                    rm.InfiltrationHeatloss.SensibleHeatloss = UnitPower.Zero
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Adds up the above-grade envelope area of heated rooms that infiltration is based on: exposed
    ''' walls, partitions to unheated or missing cold sides, exposed ceilings, and the exposed
    ''' perimeter or floor of floating rooms over unheated space. The sum is returned boxed as
    ''' Object.
    ''' </summary>
    Private Function CalcExteriorWallArea(project As CADDocument) As Object
        Dim exteriorWallArea As Measure(Of UnitArea) = 0 * UnitArea.Meters2
        ' 1.Record in database or Construction code value as in circle.mdb
        For Each flrplan As FloorplanDrawing In project.Floorplans
            For Each rm As Room In flrplan.Rooms()
                If rm.IsHeated Then
                    For Each wall As Wall In rm.BoundingWalls
                        If wall.IsExposed Then
                            ' Only the above-grade part of an exposed wall counts: (average height
                            ' - depth below grade) × exposed length, so a 9 ft wall buried 3 ft
                            ' over 20 ft gives 120 ft².
                            Dim thisWallArea As Measure(Of UnitArea) = (wall.AverageHeight - wall.DepthBelowGrade) * wall.ExposedLength
                            exteriorWallArea += thisWallArea
                        Else
                            If wall.IsColdPartition Then
                                ' A partition counts when this room is not the cold side and the
                                ' cold side is missing or unheated. Its full height × length is
                                ' used.
                                If wall.ColdSideRoom IsNot rm Then
                                    Dim include As Boolean = False
                                    If (wall.ColdSideRoom IsNot Nothing AndAlso wall.ColdSideRoom.IsHeated) Then
                                        include = True
                                    End If
                                    If include = False Then
                                        ' 2.Code value
                                        Dim thisWallArea As Measure(Of UnitArea) = wall.AverageHeight * wall.Length
                                        exteriorWallArea += thisWallArea
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' Exposed ceiling area of each heated room is part of the envelope.
                    exteriorWallArea += rm.GrossExposedCeilingArea
                    ' Exposed wall length is scaled by the share of floor that is exposed. For
                    ' example, 50 of 200 ft² exposed with 80 ft of exposed wall gives 20 ft.
                    Dim totalWallLengthGrade As Measure(Of UnitLength) = rm.ExposedGrossArea / rm.GrossArea * rm.TotalWallExposeLength

                    ' Floating rooms add envelope area for the space below: scaled perimeter ×
                    ' crawl wall height for conditioned basements, sealed crawls and unconditioned
                    ' basements, nothing for heated space.
                    If rm.StructureType = FloorplanStructureType.Floating Then
                        Select Case rm.ExposedSpaceBelow.ID
                            Case SpaceBelowType.ConditionedBasement.ID
                                exteriorWallArea += totalWallLengthGrade * rm.CrawlSpaceBelowWallHeight
                            Case SpaceBelowType.HeatedSpace.ID
                                'do nothing 
                            Case SpaceBelowType.OpenCrawlSpace.ID
                                ' For an open crawl space the exposed floor area itself is added.
                                exteriorWallArea += rm.ExposedGrossArea
                            Case SpaceBelowType.SealedCrawlSpace.ID
                                exteriorWallArea += totalWallLengthGrade * rm.CrawlSpaceBelowWallHeight
                            Case SpaceBelowType.UnConditionedBasement.ID
                                exteriorWallArea += totalWallLengthGrade * rm.CrawlSpaceBelowWallHeight
                        End Select
                    End If
                End If
            Next
        Next
        Return exteriorWallArea
    End Function
#End Region

    Public Overridable ReadOnly Property Name As String Implements IHeatlossMethod.Name
        Get

            Return Belderio.HeatLoss.ASHRAE.ASHRAE.Name

        End Get
    End Property

    ''' <summary>
    ''' Returns a fixed literal, independent of Name.
    ''' </summary>
    Public Overridable ReadOnly Property Description As String Implements IHeatlossMethod.Description
        Get
            Return "ASHREA"
        End Get
    End Property

    Public Overridable ReadOnly Property ID As String Implements IHeatlossMethod.ID
        Get
            Return MethodID
        End Get
    End Property

    ''' <summary>
    ''' Offers the shared climate location collection to the settings UI.
    ''' </summary>
    Public Overridable ReadOnly Property DesignLocations As DesignLocationCollection Implements IHeatlossMethod.DesignLocations
        Get
            Return ClimateData.Locations
        End Get
    End Property

    ''' <summary>
    ''' Fixed False; this method calculates heat loss from geometry, with manual rooms handled per
    ''' room.
    ''' </summary>
    Public ReadOnly Property IsManual As Boolean Implements IHeatlossMethod.IsManual
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property Disclaimer As String Implements IHeatlossMethod.Disclaimer
        Get
            Return ASHRAEData.Disclaimer
        End Get
    End Property

    Public Overridable ReadOnly Property Logo As Image Implements IHeatlossMethod.Logo
        Get
            Return ASHRAEData.Logo
        End Get
    End Property

    Public Overridable ReadOnly Property Logo_Small As Image Implements IHeatlossMethod.Logo_Small
        Get
            Return ASHRAEData.Logo_Small
        End Get
    End Property

#Region "Additional settings"

    ''' <summary>
    ''' Make sure the value of design location used is compatible with requested heatlosss method.
    ''' </summary>
    ''' <param name="project"></param>
    ''' <remarks></remarks>
    Public Sub ValidateSettings(project As CADDocument) Implements IHeatlossMethod.ValidateSettings
        ' The only check made here is on the design location.
        ValidateLocation(project)
    End Sub

    ''' <summary>
    ''' Original ASHRAE method uses http://www.cuill.com/climate.html database.
    ''' Legacybuilder however customizes the ASHRAE database leaving out some entries and adding some custom entries.
    ''' ASHRAE "SPECIAL" CITIES, NOTE: THIS IS A KLUDGE TO REPLICATE RESULTS OF ASHRAE COMPUTER PROGRAM
    ''' ASHRAE Program provides only 3 decimal place for Design Temp, thus we need override to get same result 
    ''' </summary>
    ''' <param name="project"></param>
    ''' <remarks></remarks>
    Public Shared Sub ValidateLocation(project As CADDocument)
        ' Runs only under the CSA foundation model. The location is replaced by the result of
        ' SafeFindEquivalentLocation, with "Chicago" as the second argument, whenever its source
        ' or data does not fit.
        If (project.DesignSettings.FoundationLossModel = FoundationLossModel.CSA) Then

            ' Custom locations must have the source "ASHRAECustom"; built-in ones must have a
            ' source starting with "ASHRAE Fundamentals 20".
            If project.DesignSettings.DesignLocation.IsCustomLocation Then
                If project.DesignSettings.DesignLocation.Source <> "ASHRAECustom" Then
                    project.DesignSettings.DesignLocation = ClimateData.Locations.SafeFindEquivalentLocation(project.DesignSettings.DesignLocation, "Chicago")
                End If
            Else
                If Not project.DesignSettings.DesignLocation.Source.StartsWith("ASHRAE Fundamentals 20") Then
                    project.DesignSettings.DesignLocation = ClimateData.Locations.SafeFindEquivalentLocation(project.DesignSettings.DesignLocation, "Chicago")
                End If
            End If

            ' Checked after the source test, so a location that passed it is still replaced when
            ' it has no May average air temperature.
            If project.DesignSettings.DesignLocation.AvgAirTempMay Is Nothing Then
                project.DesignSettings.DesignLocation = ClimateData.Locations.SafeFindEquivalentLocation(project.DesignSettings.DesignLocation, "Chicago")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets the radiant floor panel's exterior and interior back loss, either as a fixed percentage
    ''' of the required panel output or from panel loss calculations. The calculation depends on
    ''' structure type and foundation model.
    ''' </summary>
    Public Sub CalculateRoomBackLoss(room As Room) Implements IHeatlossMethod.CalculateRoomBackLoss
        Dim ps As RadiantPanelStructure = room.FloorRadiantPanel.RadiantPanel.PanelStructure
        Dim airTemp As Measure(Of UnitTemperature) = room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
        Dim panelLossCalculations As IPanelLossCalculations

        ' Drawing-only projects get zero back loss, and no panel calculation is attempted.
        If room.Document.DesignSettings.DrawingOnly Then
            room.FloorRadiantPanel.Heating_BacklossExterior = UnitPower.Zero
            room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
            Return
        End If

        ' !!!! NOTE: RADIANTPANEL_CATALOG_BACKLOSSCALCULATIONS
        panelLossCalculations = New CSAPanelLossCalculations

        Dim airDeltaT As Measure(Of UnitTemperatureDiff) = room.HeatingDesignTemperature - room.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp
        Dim deltaT As Measure(Of UnitTemperature)

        ' Both values are zeroed first, so structure types not handled below end with zero back
        ' loss.
        room.FloorRadiantPanel.Heating_BacklossExterior = UnitPower.Zero
        room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero

        ' In absolute mode the back loss is BacklossPercent of the required panel output,
        ' independent of construction.
        If room.BacklossMode = BackLossMode.UseAbsolute Then

            Select Case room.StructureType
                Case FloorplanStructureType.Floating
                    If room.Floorplan.FloorplanBelow Is Nothing Then
                        ' For example, 10,000 Btu/h output at 5% gives 500 Btu/h, all counted as
                        ' exterior.
                        room.FloorRadiantPanel.Heating_BacklossExterior = room.FloorRadiantPanel.Heating_RequiredPanelOutput * room.BacklossPercent / 100
                        room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
                    Else
                        Dim exposedFloorArea As Measure(Of UnitArea) = room.Floorplan.ConvertAreaFromWorld(room.ExposedFloorAreas.TotalArea)
                        Dim unexposedFloorArea As Measure(Of UnitArea) = room.GrossArea - exposedFloorArea
                        ' When the panel covers at least the exposed floor, the fixed back loss is
                        ' split by area. With 200 ft² heated, 50 ft² exposed and 500 Btu/h,
                        ' exterior gets 500 × 50 / 200 = 125 and interior gets 375.
                        If room.FloorRadiantPanel.HeatedArea >= exposedFloorArea Then
                            unexposedFloorArea = room.FloorRadiantPanel.HeatedArea - exposedFloorArea
                            Dim absoluteBackloss As Measure(Of UnitPower) = room.FloorRadiantPanel.Heating_RequiredPanelOutput * room.BacklossPercent / 100
                            If exposedFloorArea.RawValue > 0 Then
                                room.FloorRadiantPanel.Heating_BacklossExterior = absoluteBackloss * exposedFloorArea / room.FloorRadiantPanel.HeatedArea
                            Else
                                room.FloorRadiantPanel.Heating_BacklossExterior = UnitPower.Zero
                            End If
                            If unexposedFloorArea.RawValue > 0 Then
                                room.FloorRadiantPanel.Heating_BacklossInteriors = absoluteBackloss * unexposedFloorArea / room.FloorRadiantPanel.HeatedArea
                            Else
                                room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
                            End If
                        Else
                            ' A panel smaller than the exposed floor puts the whole fixed back
                            ' loss on the exterior.
                            room.FloorRadiantPanel.Heating_BacklossExterior = room.FloorRadiantPanel.Heating_RequiredPanelOutput * room.BacklossPercent / 100
                            room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
                        End If
                    End If
                ' Slab and basement rooms put the whole fixed back loss on the exterior.
                Case FloorplanStructureType.SlabOnGrade, FloorplanStructureType.Basement
                    room.FloorRadiantPanel.Heating_BacklossExterior = room.FloorRadiantPanel.Heating_RequiredPanelOutput * room.BacklossPercent / 100
                    room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
                Case Else
                    room.FloorRadiantPanel.Heating_BacklossExterior = room.FloorRadiantPanel.Heating_RequiredPanelOutput * room.BacklossPercent / 100
                    room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
            End Select


        Else
            ' Calculated mode uses the panel loss routines with the real surface temperature,
            ' panel structure and floor covering.
            Select Case room.StructureType
                Case FloorplanStructureType.Floating
                    If room.Floorplan.FloorplanBelow Is Nothing Then
                        ' A new ASHRAEHeatloss instance is used, so SpaceBelowTemp here follows
                        ' this class's rules even when a derived class overrides it.
                        Dim csa As New ASHRAEHeatloss
                        deltaT = csa.SpaceBelowTemp(room)
                        room.FloorRadiantPanel.Heating_BacklossExterior = panelLossCalculations.PanelLossSuspended(ps, room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput, room.FloorRadiantPanel.HeatedArea, airTemp, deltaT, room.FloorCovering.Rv)
                    Else
                        Dim bssmntTemp As Measure(Of UnitTemperature)
                        ' The unexposed part of the floor faces the floor below. That floor is
                        ' taken to be at above-grade room temperature when it is floating, and at
                        ' basement room temperature otherwise.
                        If room.Floorplan.FloorplanBelow.StructureType = FloorplanStructureType.Floating Then
                            bssmntTemp = room.Document.DesignSettings.RoomTempAboveGrade
                        Else
                            bssmntTemp = room.Document.DesignSettings.RoomTempBasement
                        End If

                        deltaT = room.Document.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp

                        Dim csa As New ASHRAEHeatloss
                        ' Exposed floor area loses to the space-below temperature from
                        ' SpaceBelowTemp.
                        deltaT = csa.SpaceBelowTemp(room)

                        Dim exposedFloorArea As Measure(Of UnitArea) = room.Floorplan.ConvertAreaFromWorld(room.ExposedFloorAreas.TotalArea)
                        Dim unexposedFloorArea As Measure(Of UnitArea) = room.GrossArea - exposedFloorArea

                        ' We assume that loss from the unexposed floor area overlaps with the exposed are losses. 
                        If room.FloorRadiantPanel.HeatedArea >= exposedFloorArea Then
                            ' all of unexposedFloorarea is heated
                            ' only exposed losses assigned to main back loss item.

                            room.FloorRadiantPanel.Heating_BacklossExterior = panelLossCalculations.PanelLossSuspended(ps, room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput, exposedFloorArea, airTemp, deltaT, room.FloorCovering.Rv)
                            ' The heated area beyond the exposed floor is costed against the
                            ' floor-below temperature and reported as interior back loss.
                            unexposedFloorArea = room.FloorRadiantPanel.HeatedArea - exposedFloorArea
                            room.FloorRadiantPanel.Heating_BacklossInteriors = panelLossCalculations.PanelLossSuspended(ps, room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput, unexposedFloorArea, airTemp, bssmntTemp, room.FloorCovering.Rv)
                        Else
                            ' A panel smaller than the exposed floor loses only to the space
                            ' below, and interior back loss stays zero.
                            room.FloorRadiantPanel.Heating_BacklossExterior = panelLossCalculations.PanelLossSuspended(ps, room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput, room.FloorRadiantPanel.HeatedArea, airTemp, deltaT, room.FloorCovering.Rv)
                        End If
                    End If


                Case FloorplanStructureType.SlabOnGrade
                    Select Case room.Document.DesignSettings.FoundationLossModel
                        Case FoundationLossModel.CSA
                            ' CSA REGULATION CALCULATION WILL BE USED ONLY ON CSA PROJECTS
                            Dim buildingCSA As CSA2012.CSABuilding = ConvertBuildingCSA(room.Document)
                            Dim roomCSA As CSA2012.Room = ConvertRoomCSA(room)

                            ' Tubing-layer temperature found from the required surface temperature
                            ' plus the rise through the covering and the layers above the tubing.
                            ' R 1.5 × 30 Btu/h·ft² adds 45 °F, so an 80 °F surface gives 125 °F.
                            Dim slabTemp As Measure(Of UnitTemperature) = (room.FloorCovering.Rv + room.FloorRadiantPanel.RadiantPanel.PanelStructure.RvAboveTubingLayer) * room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput + room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                            roomCSA.SlabFloor.SlabTemperature = slabTemp
                            roomCSA.SlabFloor.SurfaceTemperature = room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                            ' CSA slab calculation with the panel temperatures set; its
                            ' HeatedPanelBackLoss becomes the exterior back loss.
                            CSA2012.Calculations.CalculateSlabFloor(roomCSA, buildingCSA)
                            room.FloorRadiantPanel.Heating_BacklossExterior = roomCSA.SlabFloor.HeatedPanelBackLoss
                            room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
                        Case FoundationLossModel.Early1980s

                            Dim totalExtPerimeterLf As Measure(Of UnitLength) = 0.0 * UnitLength.Meters
                            For Each wall In room.ExteriorWalls
                                totalExtPerimeterLf += wall.ExposedLength
                            Next
                            ' Early1980s slab back loss uses the summed exposed perimeter, the
                            ' heated area, the soil temperature and the project soil factor.
                            room.FloorRadiantPanel.Heating_BacklossExterior = panelLossCalculations.PanelLossSlab(ps, room.Slab, room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput, room.FloorRadiantPanel.HeatedArea, totalExtPerimeterLf, airTemp, room.FloorCovering.Rv, room.Document.DesignSettings.SoilTemperature, room.Document.DesignSettings.SoilType.Factor)
                            room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
                    End Select


                Case FloorplanStructureType.Basement
                    Select Case room.Document.DesignSettings.FoundationLossModel
                        Case FoundationLossModel.CSA
                            ' CSA REGULATION CALCULATION WILL BE USED ONLY ON CSA PROJECTS
                            Dim buildingCSA As CSA2012.CSABuilding = ConvertBuildingCSA(room.Document)
                            Dim roomCSA As CSA2012.Room = ConvertRoomCSA(room)

                            ' INITIALIZE BASEMENT DATA
                            Dim btuAppliedToFloor As Measure(Of UnitTemperature) = (room.FloorCovering.Rv + room.FloorRadiantPanel.RadiantPanel.PanelStructure.RvAboveTubingLayer) * room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput + room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                            ' Same tubing-layer temperature as the slab case, stored on the CSA
                            ' basement floor before CalculateBasementLoss reads it.
                            roomCSA.BasementFloor.SlabTemperature = btuAppliedToFloor
                            roomCSA.BasementFloor.SurfaceTemperature = room.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                            CSA2012.Calculations.CalculateBasementLoss(roomCSA, buildingCSA)

                            ' BACK LOSS FROM BASEMENT
                            room.FloorRadiantPanel.Heating_BacklossExterior = roomCSA.BasementFloor.HeatedFloorBackloss
                            room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
                        Case FoundationLossModel.Early1980s
                            Dim bssmntTotalExposedLength As Measure(Of UnitLength) = 0.0 * UnitLength.Meters
                            For Each wall In room.ExteriorWalls
                                bssmntTotalExposedLength += wall.ExposedLength
                            Next
                            ' Early1980s basement back loss also needs the room's average depth
                            ' below grade and the summed exposed wall length.
                            room.FloorRadiantPanel.Heating_BacklossExterior = panelLossCalculations.PanelLossBasement(ps, room.Basement, room.FloorRadiantPanel.Heating_RequiredUnitPanelOutput, room.FloorRadiantPanel.HeatedArea, bssmntTotalExposedLength, room.AverageDepthBelowGrade, airTemp, room.FloorCovering.Rv, room.Document.DesignSettings.SoilTemperature, room.Document.DesignSettings.SoilType.Factor)
                            room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero

                    End Select


            End Select
        End If
    End Sub

#End Region

#Region "Design Validation"
    ''' <summary>
    ''' Reports one error when the location has permafrost and any room is slab on grade or
    ''' basement. This matches the case in which CalculateHeatloss stops and clears all results.
    ''' </summary>
    Public Function ValidateProject(project As CADDocument) As DesignErrorCollection Implements IHeatlossMethod.ValidateProject
        Dim errors As New DesignErrorCollection

        'Check if the method is used in permafrost and the design has basement with wall
        If project.DesignSettings.DesignLocation.Permafrost Then
            For Each floorplan In project.Floorplans
                For Each rm In floorplan.Rooms
                    If rm.StructureType = FloorplanStructureType.SlabOnGrade Or rm.StructureType = FloorplanStructureType.Basement Then
                        ' IN CSA 2012 WE CHECK PERMAFROST CONDITION - BuildingCSA - BUILDINGCSA_DOYouHave_POOR_DRAINAGE_Change
                        If Not errors.Contains("PERMAFROST") Then
                            ' The Contains check keeps the error to a single entry across all
                            ' floorplans.
                            errors.Add(New Belderio.CAD.Document.DesignValidation.DesignErrorSimpleNoSolution("PERMAFROST", "Permafrost", "Heat load calculation cannot be performed for slab applications when the design location has permafrost.", ErrorSeverity.ActionRequired))
                        End If
                        ' Leaves only this floorplan's room loop; later floorplans are still
                        ' scanned, but the Contains check stops duplicates.
                        Exit For
                    End If
                Next
            Next
        End If

        Return errors
    End Function  'ValidateProject
#End Region

#Region "Settings Tabs"

    ''' <summary>
    ''' Settings Tab for UI.
    ''' </summary>
    Public Overridable ReadOnly Property InfiltrationUI As ISettingsTab Implements IHeatlossMethod.InfiltrationUI
        Get
            ' A new control is built on every read, so callers should keep the instance they get.
            Return New InfiltrationSettingsASHRAEControl
        End Get
    End Property
    Public ReadOnly Property ConstructionUI As ISettingsTab Implements IHeatlossMethod.ConstructionUI
        Get
            Return New ConstructionSettingsASHRAE
        End Get
    End Property

#End Region

#Region "Reports"
    ''' <summary>
    ''' An empty collection; this method provides no reports of its own.
    ''' </summary>
    Public ReadOnly Property Reports As ReportCollection Implements IHeatlossMethod.Reports
        Get
            Return New ReportCollection
        End Get
    End Property
#End Region

    Public Overridable ReadOnly Property IsCoolingAvailable As Boolean Implements IHeatlossMethod.IsCoolingAvailable
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsLegacy As Boolean Implements IHeatlossMethod.IsLegacy
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property ConstructionSelectionControls As HeatlossConstructionSelectionControls Implements IHeatlossMethod.ConstructionSelectionControls
        Get
            ' Always the same instance created with this object.
            Return m_HeatlossConstructionSelectionControls
        End Get
    End Property

    Public Sub ResetConstructionDefaults(project As CADDocument) Implements IHeatlossMethod.ResetConstructionDefaults
        ' Replaces the project's construction defaults with the embedded ASHRAE defaults resource,
        ' read through a memory stream.
        project.ConstructionDefaults.Load(New System.IO.MemoryStream(My.Resources.ASHRAEDefaults))
    End Sub

#Region "CSA Compatibility"

    ''' <summary>
    ''' Builds a CSA2012 building from the document's design location, CSA soil type, water table
    ''' and soil temperature. The slab and basement CSA calculations need it alongside
    ''' ConvertRoomCSA.
    ''' </summary>
    Public Shared Function ConvertBuildingCSA(doc As CADDocument) As CSA2012.CSABuilding
        Dim CSA As New CSA2012.CSABuilding
        Dim dl = CSA.DesignLocation
        CSA.DesignLocation = doc.DesignSettings.DesignLocation
        CSA.SoilType = doc.DesignSettings.CSASettings.SoilType
        CSA.WaterTable = doc.DesignSettings.CSASettings.WaterTable
        ' Sets the mean soil temperature on the design location the building now refers to, after
        ' that location has been assigned.
        CSA.DesignLocation.MeanSoilTemp = doc.DesignSettings.SoilTemperature

        Return CSA
    End Function

    ''' <summary>
    ''' Convert FloorplanEntity of the required floorplan structure type to the corresponding room
    ''' </summary>
    ''' <param name="LCRoom"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertRoomCSA(LCRoom As Room) As CSA2012.Room

        ' Rooms that are neither heated nor cooled come back as an empty CSA room with none of
        ' these fields set.
        Dim CSARoom As New CSA2012.Room
        If LCRoom.IsHeated Or LCRoom.IsCooled Then
            With CSARoom
                .SourceObject = LCRoom
                .Name = LCRoom.Name
                .AverageHeight = LCRoom.CeilingHeight

                .Area = LCRoom.GrossArea
                .IsCooled = LCRoom.IsCooled
                .IsHeated = LCRoom.IsHeated
                .HeatingDesignTemperature = LCRoom.HeatingDesignTemperature

                .AdditionalHeatLoad = LCRoom.AdditionalLoss

                ' Floor data is filled only for basement and slab rooms with some exposed floor
                ' area. Floating rooms enter this block but match no case, so they get no floor
                ' object.
                If LCRoom.ExposedFloorAreas.TotalArea > 0 Or LCRoom.StructureType = FloorplanStructureType.Floating Then

                    With CSARoom

                        Select Case LCRoom.StructureType

                            Case FloorplanStructureType.Basement
                                ' IN 2012 REGULATION CIEWREPLACEBASEMENT WE REPLACED 
                                ' WORD CSABASEMENT BY BASEMENT-FLOORPLANENTITY-MODIFICATION -CSABASEMENT
                                .BasementFloor = New CSA2012.BasementFloor

                                With .BasementFloor
                                    ' REMOVED COVERING -CSABASEMENT
                                    ' REMOVED  -CSABASEMENT

                                    .Settings = LCRoom.CSABasementFoundation
                                    .DepthBelowGrade = UnitLength.Zero
                                    .ExposedLength = LCRoom.TotalSlabExposedLength
                                    .Area = LCRoom.GrossArea
                                    .DepthBelowGrade = LCRoom.AverageDepthBelowGrade
                                    .TotalHeight = LCRoom.AverageBasementWallHeight
                                    ' The total perimeter comes from the room boundary polygon,
                                    ' converted from drawing units.
                                    .TotalPerimeter = LCRoom.Floorplan.ConvertFromWorld(LCRoom.RoomBoundary.GrossAreaPolygon.Permimeter)

                                    If LCRoom.IsRadiantHeating Then
                                        .PanelDescription = LCRoom.FloorRadiantPanel.RadiantPanel.PanelStructure.Name
                                        ' Radiant rooms use the required surface temperature when
                                        ' it is known. CalculateRoomBackLoss later overwrites this
                                        ' with the tubing-layer temperature.
                                        If LCRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp IsNot Nothing Then
                                            .SlabTemperature = LCRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                                        Else
                                            ' With no surface temperature yet, the slab is taken
                                            ' as 25 °F above the room design temperature; a 70 °F
                                            ' room gives 95 °F.
                                            .SlabTemperature = LCRoom.HeatingDesignTemperature + 25 * UnitTemperatureDiff.Fahernheit
                                        End If
                                        .AdditionalRadiantPanelInsulation = LCRoom.FloorRadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer_NotIncludingSlabLayers
                                        ' Heated share of the interior area; 90 of 120 ft² gives
                                        ' 0.75.
                                        .HeatedPortion = (LCRoom.FloorRadiantPanel.HeatedArea / LCRoom.InteriorArea).DimensionlessValue
                                        .IsRadiantHeated = True
                                    Else
                                        ' Non-radiant floors are taken to be at the room design
                                        ' temperature and get no extra panel insulation.
                                        .SlabTemperature = LCRoom.HeatingDesignTemperature
                                        .AdditionalRadiantPanelInsulation = 0 * UnitRValue.R
                                    End If
                                End With

                            Case FloorplanStructureType.SlabOnGrade
                                .SlabFloor = New CSA2012.SlabFloor

                                With .SlabFloor
                                    .ExposedLength = LCRoom.TotalSlabExposedLength
                                    .Area = LCRoom.GrossArea
                                    .SlabSettings = LCRoom.CSASlabFoundation
                                    .ExposedLength = LCRoom.TotalSlabExposedLength
                                    .TotalPerimeter = LCRoom.Floorplan.ConvertFromWorld(LCRoom.RoomBoundary.GrossAreaPolygon.Permimeter)

                                    If LCRoom.IsRadiantHeating Then
                                        .PanelDescription = LCRoom.FloorRadiantPanel.RadiantPanel.PanelStructure.Name
                                        If LCRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp IsNot Nothing Then
                                            .SlabTemperature = LCRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                                        Else
                                            ' Same 25 °F default as the basement case when the
                                            ' radiant surface temperature is unknown.
                                            .SlabTemperature = LCRoom.HeatingDesignTemperature + 25 * UnitTemperatureDiff.Fahernheit
                                        End If
                                        .AdditionalRadiantPanelInsulation = LCRoom.FloorRadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer_NotIncludingSlabLayers
                                        .HeatedPortion = (LCRoom.FloorRadiantPanel.HeatedArea / LCRoom.InteriorArea).DimensionlessValue
                                        .IsRadiantHeated = True
                                    Else
                                        .SlabTemperature = LCRoom.HeatingDesignTemperature
                                        .AdditionalRadiantPanelInsulation = 0 * UnitRValue.R
                                    End If
                                End With

                        End Select

                    End With
                End If
            End With
        End If

        Return CSARoom
    End Function
#End Region

End Class
