Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Units

Partial Public Class RadiantCalculations

    ''' <summary>
    ''' Order matters. Area temperatures and backloss come first, then zone temps, supply
    ''' assignment, circuit flows, tee numbers, manifolds, and finally each water supply.
    ''' </summary>
    Public Sub CalculateProjectSnowMelt()
        Dim snowMeltTemp As Measure(Of UnitTemperature) = 40 * UnitTemperature.Fahernheit
        Dim manifolds = New ManifoldCollection()


        Dim document = Application.App.ApplicationWorkspace.CurrentDocument

        Dim snowMeltMethod As IRadiantSnowMeltMethod = LoopCADAddOnBase.Instance().SafeGetSnowMeltMethod(document)
        snowMeltMethod.ValidateSettings(document)
        For Each floorPlan As FloorplanDrawing In document.Floorplans
            For Each smArea As SnowMeltArea In floorPlan.SnowMeltAreas
                Dim heatedArea = smArea.HeatedArea
                Dim snowMeltLoad = smArea.UnitLoad
                Dim snowMeltCalcs = snowMeltMethod.SnowMeltCalcs
                smArea.RadiantPanel.Heating_RequiredUnitLoad = snowMeltLoad
                Dim tubeTypeID As String
                ' Without circuit segments, the tube type comes from the panel in quick design,
                ' otherwise from the default snow-melt panel. With segments, the first segment's
                ' circuit decides.
                If smArea.RadiantPanel.CircuitSegments.Count = 0 Then
                    If smArea.Document.RadiantQuickDesign Then
                        tubeTypeID = smArea.RadiantPanel.RadiantPanel.TubeTypeID
                    Else
                        tubeTypeID = smArea.Document.RadiantDesignDefaults.DefaultSnowMeltPanel.TubeTypeID
                    End If
                Else
                    tubeTypeID = smArea.RadiantPanel.CircuitSegments(0).Circuit.TubeTypeID
                End If
                Dim tubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tubeTypeID)

                Dim waterMeanSupplyTempSnowMelt = snowMeltCalcs.TempWaterMeanSnowMelt(smArea.RadiantPanel.RadiantPanel.PanelStructure, tubeType, smArea.AverageSpacing, snowMeltLoad, smArea.DesignSurfaceTemperature)
                smArea.SnowMeltPanel.DesignRequiredWaterTemp = waterMeanSupplyTempSnowMelt

                ' The Select has no Case Else, so any other mode keeps the existing Backloss.
                Select Case smArea.BacklossMode
                    Case BackLossMode.Calculated
                        ' Drawing-only documents skip the loss calculation and use zero backloss.
                        If Not document.DesignSettings.DrawingOnly Then
                            Dim outdoorTemp = Application.App.AW.CurrentDocument.RadiantDesignDefaults.SnowMeltSettings.OutdoorDesignTemp
                            smArea.Backloss = BelderioSnowMeltLossCalculations.GetHeatLossSnowMelt(smArea.RadiantPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer, outdoorTemp, waterMeanSupplyTempSnowMelt, heatedArea)
                        Else
                            smArea.Backloss = UnitPower.Zero
                        End If

                    Case BackLossMode.Percent
                        ' Percent mode scales the area's snow-melt load by the manual percentage.
                        smArea.Backloss = BelderioSnowMeltLossCalculations.GetPercentSnowMeltBackLoss(smArea.SnowMeltLoad, smArea.ManualBacklossPercent)
                End Select


                For Each rta As RadiantTubingArea In smArea.SnowMeltPanel.TubingAreas
                    Dim tubingTubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(rta.Circuit.TubeTypeID)
                    Dim spacing = rta.Spacing
                    ' Each tubing area uses its own tube type and spacing. Its required
                    ' temperature can therefore differ from the area's design value set above.
                    rta.Heating_TemperatureAverageRequired =
                        snowMeltCalcs.TempWaterMeanSnowMelt(rta.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure, tubingTubeType, spacing, snowMeltLoad, smArea.DesignSurfaceTemperature)

                    ' Backloss is shared among tubing areas in proportion to their area. For
                    ' example, 1000 Btu/h over a 500 ft2 area gives a 100 ft2 tubing area 200
                    ' Btu/h.
                    rta.Heating_Backloss = CType(CType(smArea.Backloss / smArea.Area, MeasureBase) * rta.Area, Measure(Of UnitPower))
                Next
            Next
            ' Manifolds from every floor plan are gathered so supplies can be assigned across the
            ' whole project.
            manifolds.Add(floorPlan.Manifolds)
        Next

        Call CalculateZoneTemps(document)

        Dim rhs = document.RadiantHeatingSystem
        rhs.WaterTempSupplies.ClearCachedTemps()
        If rhs.WaterTempSupplies.IsLocked = False Then
            'we need to add subdivide the supplies and return from what is required.
            Dim rangeExceedsMax As Integer
            ' A required temperature range wider than SnowMeltWaterSupplySpread needs two
            ' supplies. Otherwise one supply serves all manifolds.
            If manifolds.Heating_TemperatureRange > SnowMeltWaterSupplySpread Then
                rangeExceedsMax = 2
            Else
                rangeExceedsMax = 1
            End If
            ' The supply count is made to match exactly. Surplus supplies are removed from the
            ' end, so supplies 0 and 1 keep their identity.
            If rhs.WaterTempSupplies.Count < rangeExceedsMax Then
                Dim itemsToAdd As Integer = rangeExceedsMax - rhs.WaterTempSupplies.Count
                For j As Integer = 1 To itemsToAdd
                    rhs.WaterTempSupplies.Add(New WaterTemperatureSupply)
                Next
            ElseIf rhs.WaterTempSupplies.Count > rangeExceedsMax Then
                Do While rhs.WaterTempSupplies.Count > rangeExceedsMax
                    rhs.WaterTempSupplies.RemoveAt(rhs.WaterTempSupplies.Count - 1)
                Loop
            End If

            If rangeExceedsMax = 2 Then
                ' Splits manifolds at the middle of the required range. For example, lowest 100F
                ' and range 30F give a 115F midpoint: below 115F uses supply 0, otherwise supply
                ' 1. Manifolds without circuits always take supply 0.
                Dim tempmidpoint As Measure(Of UnitTemperature) = manifolds.Heating_LowestRequiredTemp + manifolds.Heating_TemperatureRange / 2
                For Each manifold In manifolds
                    If manifold.NumberOfCircuits > 0 Then
                        If manifold.Heating_SupplyTempRequired < tempmidpoint Then
                            manifold.WaterTemperatureSupply = rhs.WaterTempSupplies(0)
                        Else
                            manifold.WaterTemperatureSupply = rhs.WaterTempSupplies(1)
                        End If
                    Else
                        manifold.WaterTemperatureSupply = rhs.WaterTempSupplies(0)
                    End If
                Next
            Else
                'all manifolds will use supply1
                Dim wts = rhs.WaterTempSupplies(0)
                For Each manifold In manifolds
                    ' With one supply, every manifold uses supply 0, including any that held a
                    ' supply no longer in the list.
                    If manifold.WaterTemperatureSupply IsNot wts Then manifold.WaterTemperatureSupply = wts
                Next
            End If
        Else
            'match the supply temp to the manifold Supply Temp required for heating 
            For Each manifold In manifolds
                ' A locked supply list is never resized. Manifolds are matched only against
                ' supplies of the default snow-melt fluid.
                Dim wts As WaterTempSupplyCollection = rhs.WaterTempSupplies.FilterByFluid(document.RadiantDesignDefaults.DefaultSnowMeltFluid)

                ' Only manifolds with circuits and no supply yet look for a matching temperature.
                If manifold.NumberOfCircuits > 0 Then
                    If manifold.WaterTemperatureSupply Is Nothing Then
                        'only get new temp if we have a circuit that 
                        Dim foundTemp = wts.FindWaterTempForManifold(manifold, MaxCircuitsPerSnowmeltWaterTemp)
                        If (foundTemp IsNot Nothing) Then manifold.WaterTemperatureSupply = foundTemp
                    End If
                End If
                If manifold.WaterTemperatureSupply Is Nothing And rhs.WaterTempSupplies.Count > 0 Then
                    'This is a bit of a hack situation where we are assigning the first temp to dewpoint control or manifolds that don't yet have a defined temp
                    'The problem is that we often don't have control over the  WaterTemp so it can't be sorted out via the option above
                    'if no supplies of that fluid exist then rely on the first supply to get a temp to assign to the manifold
                    Dim wtswithfluid = wts

                    If wtswithfluid.Count > 0 Then
                        manifold.WaterTemperatureSupply = wtswithfluid(0)
                    Else
                        AssignFirstWaterTemp(manifold, document)
                    End If
                End If

            Next
        End If
        For Each circuit As Circuit In document.GetEntitiesByType(GetType(Circuit))
            'find all the circuits in the manifolds and use heating calcs to find the flow rates and determine the required backloss and the unit output of the heatedPanels and snowmeltPanels
            If circuit.Manifold Is Nothing Then
                circuit.FlowRate = 0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
                circuit.Heating_TotalRequiredPower = UnitPower.Zero
                circuit.Headloss = 0 * UnitPressure.Psi
                circuit.Heating_Tout = circuit.Heating_SupplyTemperature
                circuit.ValveSetting = String.Empty
            Else

                ' Only circuits with a positive required output get flow calculations. The rest
                ' are zeroed like unconnected circuits.
                If circuit.TubingAreas.Heating_TotalRequiredOutput > UnitPower.Zero Then
                    If circuit.TubeTypeID = String.Empty Then
                        ' A circuit without a tube type stores the ID the provider returns. The
                        ' lookup below and later runs then use that stored ID.
                        circuit.TubeTypeID = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType("").ID
                    End If
                    'can be zero flow if there is no heating load in the first place such as in maint mode during the summer
                    Dim mintemp As Measure(Of UnitTemperature) = circuit.TubingAreas.Heating_MaxRequiredAverageTemp

                    ' The Select has no Case Else, so any other mode leaves the circuit flow as it
                    ' was.
                    Select Case circuit.DeltaTMode
                        Case CircuitDeltaTMode.ManifoldSupplySpread, CircuitDeltaTMode.DefaultDeltaT
                            CalculateCircuitFlowRate_SnowMelt(circuit)
                        Case CircuitDeltaTMode.ManualDeltaT
                            CalculateCircuitFlowRateDTMan(circuit)
                        Case CircuitDeltaTMode.ManualFlow
                            CalculateCircuitDTManualFlow(circuit)
                        Case CircuitDeltaTMode.MinimumFlowRate
                            CalculateCircuitFlowRateAtMinFlow(circuit)
                    End Select

                    Dim tubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
                    'overrides flowrate if hitting one of these min flow conditions.
                    Dim minflow As Measure(Of UnitVolumetricFlowRate)
                    Select Case document.RadiantDesignDefaults.MinCircuitFlowMode
                        Case CircuitMinFlowMode.MinCircuitFlow
                            minflow = document.RadiantDesignDefaults.MinCircuitFlow
                        Case CircuitMinFlowMode.MinCircuitVelocity
                            minflow = document.RadiantDesignDefaults.MinCircuitVelocity * tubeType.CrossSectionalArea
                        Case CircuitMinFlowMode.LaminarMinFlow
                            Dim fluid = circuit.Fluid
                            Dim testTemp = circuit.HeadLossCalculationTemp
                            ' The minimum flow keeps the Reynolds number at
                            ' HeadLossCalculationTemp at the laminar threshold: flow = Re *
                            ' viscosity * area / (density * inner diameter).
                            Dim reynolds = LoopCADAddOnBase.RadiantCalculations.LaminarReynoldsNumber
                            'laminar flow is turbulent flow<2300
                            'so if 2300=rho*v*d/mu
                            '2300=rho* fr/Acirc*d/mu
                            'so fr=2300*acirc*mu/(d*rho)
                            minflow = fluid.Viscosity(testTemp) * tubeType.CrossSectionalArea * reynolds / fluid.Density(testTemp) / tubeType.SizeID
                        Case Else
                            minflow = document.RadiantDesignDefaults.MinCircuitFlow
                    End Select

                    ' Manual-flow circuits are never raised to the minimum. Every other mode can
                    ' be raised, which overrides the flow set by the delta T mode above.
                    If circuit.FlowRate < minflow And Not circuit.DeltaTMode = CircuitDeltaTMode.ManualFlow Then
                        circuit.FlowRate = minflow
                        'recalcs the delta t with the min flow rates the DeltaTMode zero will not calculate this value
                        CalculateCircuitDTManualFlow(circuit)
                    End If

                    ' Power and headloss are set only after the flow is final, including any raise
                    ' to the minimum.
                    circuit.Heating_TotalRequiredPower = circuit.TubingAreas.Heating_TotalActualPower
                    circuit.Headloss = CalculateCircuitHeadloss(circuit)

                Else
                    'set tubing Temps to Zero.  No Temp change at all, even central tubing should have some dT
                    circuit.FlowRate = 0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
                    circuit.Heating_TotalRequiredPower = UnitPower.Zero
                    circuit.Headloss = 0 * UnitPressure.Psi
                    circuit.Heating_Tout = circuit.Heating_SupplyTemperature
                    circuit.ValveSetting = String.Empty
                End If
            End If 'no manifold

        Next 'circuit

        'loop through each floorplan and update the ceiling panels GPM
        For Each floorPlan In document.Floorplans
            For Each smArea As SnowMeltArea In floorPlan.SnowMeltAreas
                'Do this last because it requires the circuit and rta Heating_Backloss be solved. otherwise it would be 
                If smArea.SnowMeltPanel.CircuitSegments.Count > 0 Then
                    Dim heatOutput = smArea.RadiantPanel.TubingAreas.Heating_UnitOutput
                End If
            Next
        Next

        Call DetermineCircuitTeeNumbers(document)

        For Each manifold In manifolds
            LoopCADAddOnBase.Instance().CalculateManifold(manifold)
        Next
        document.RadiantHeatingSystem.IsRadiantDesignValid = True

        ' Supplies are processed only after every circuit and manifold above has been calculated.
        For Each wts As WaterTemperatureSupply In document.RadiantHeatingSystem.WaterTempSupplies
            wts.MaxHeadloss = CalculateWTMaxHeadloss(wts)
            Call UpdateValveSettings(wts)
            Call PostProcessWaterTemperature(wts)
        Next

        RaiseEvent RadiantCalculationsUpdated(Me, Nothing)

    End Sub
    ''' <summary>
    ''' Lists rooms with floor tubing whose heating differential exceeds the smallest positive
    ''' differential in their zone by more than 1 Btu/h/ft2. For example, 10, 10.5 and 12 list only
    ''' the 12 room.
    ''' </summary>
    Public Function FindControlIssues() As RoomCollection
        Dim List As New RoomCollection
        Dim tubedRooms As New RoomCollection
        Dim minTank As Measure(Of UnitPowerFlux) = Nothing
        'first take all floor panels of heated rooms
        For Each fp As FloorplanDrawing In Application.App.AW.CurrentDocument.Floorplans
            For Each room As Room In fp.Rooms()
                If room.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then
                    tubedRooms.Add(room)
                End If
            Next
        Next

        For Each z As Zone In Application.App.AW.CurrentDocument.Zones
            minTank = Nothing
            Dim zoneRooms As New RoomCollection
            zoneRooms.Clear()
            For Each room As Room In tubedRooms
                ' Rooms are grouped by zone ID, and each room is checked against its own zone
                ' only.
                If room.Zone.ID = z.ID Then
                    zoneRooms.Add(room)
                End If
            Next

            'find the smallest differential and then show the rooms that are exceeding that differential by more than 1 
            For Each room As Room In zoneRooms
                Dim unitLoad = room.FloorRadiantPanel.HeatingDifferential
                ' Zero and negative differentials never set the minimum.
                If minTank IsNot Nothing Then
                    If unitLoad > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 AndAlso unitLoad < minTank Then
                        minTank = unitLoad
                    End If
                ElseIf unitLoad > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                    minTank = unitLoad
                End If
            Next
            ' A zone with no positive differential adds no rooms.
            If minTank IsNot Nothing AndAlso minTank > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                'gather all rooms that have a load that exceeds the minimum by more than 1 btu/h/ft2
                For Each room As Room In zoneRooms
                    Dim unitLoad = room.FloorRadiantPanel.HeatingDifferential
                    If unitLoad - minTank > (1 * UnitPowerFlux.Btu_per_Hour_per_ft2) Then
                        List.Add(room)
                    End If
                Next
            End If
        Next
        Return List
    End Function
    ''' <summary>
    ''' Same rule as FindControlIssues, applied to the cooling differential.
    ''' </summary>
    Public Function FindControlIssues_Cooling() As RoomCollection
        Dim List As New RoomCollection
        Dim tubedRooms As New RoomCollection
        Dim minTank As Measure(Of UnitPowerFlux) = Nothing
        'first take all floor panels of heated rooms
        For Each fp As FloorplanDrawing In Application.App.AW.CurrentDocument.Floorplans
            For Each room As Room In fp.Rooms()
                If room.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then
                    tubedRooms.Add(room)
                End If
            Next
        Next

        For Each z As Zone In Application.App.AW.CurrentDocument.Zones
            minTank = Nothing
            Dim zoneRooms As New RoomCollection
            zoneRooms.Clear()
            For Each room As Room In tubedRooms
                If room.Zone.ID = z.ID Then
                    zoneRooms.Add(room)
                End If
            Next

            'find the smallest differential and then show the rooms that are exceeding that differential by more than 1 
            For Each room As Room In zoneRooms
                Dim unitLoad = room.FloorRadiantPanel.CoolingDifferential
                If minTank IsNot Nothing Then
                    If unitLoad > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 AndAlso unitLoad < minTank Then
                        minTank = unitLoad
                    End If
                ElseIf unitLoad > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                    minTank = unitLoad
                End If
            Next
            If minTank IsNot Nothing AndAlso minTank > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                'gather all rooms that have a load that exceeds the minimum by more than 1 btu/h/ft2
                For Each room As Room In zoneRooms
                    Dim unitLoad = room.FloorRadiantPanel.CoolingDifferential
                    If unitLoad - minTank > (1 * UnitPowerFlux.Btu_per_Hour_per_ft2) Then
                        List.Add(room)
                    End If
                Next
            End If
        Next
        Return List
    End Function

    ''' <summary>
    ''' Drawing-only documents skip the heat loss method and get zero exterior and interior
    ''' backloss.
    ''' </summary>
    Protected Sub CalculateFloorPanelBackLoss(room As DrawingEntities.Room)
        If Not room.Document.DesignSettings.DrawingOnly Then
            Dim heatlossMethod As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(room.Document)

            heatlossMethod.CalculateRoomBackLoss(room)
        Else
            room.FloorRadiantPanel.Heating_BacklossExterior = UnitPower.Zero
            room.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
        End If
    End Sub

End Class
