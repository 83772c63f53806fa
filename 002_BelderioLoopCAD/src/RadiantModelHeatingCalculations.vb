' Computes the heating design of a radiant hydronic model and writes the results onto the model
' objects. For each room it derives the panel's design unit output, surface temperature and
' required mean water temperature, capping them by the panel's allowed surface temperature and by
' the water temperature the attachment method and system allow. It then sets each circuit's
' required supply temperature, assigns manifolds to one or two water supply levels, and solves
' each circuit's flow, outlet temperature and area outputs according to its delta-T mode, raising
' flow to the system minimum and computing head loss. Manifold totals follow, and each room's
' supplemental heating becomes the part of the design load the tubing does not deliver. Panel
' physics is delegated to the held PanelTempsCalculation, which a caller can replace through the
' constructor or a subclass through the overridable methods.
Imports System.ServiceModel
Imports Belderio.Duct
Imports Belderio.Heatloss
Imports Belderio.Quotation.Methods
Imports Belderio.Radiant
Imports Belderio.Radiant.RadiantModel
Imports Belderio.Radiant.RadiantModel.Panel
Imports Belderio.StockCutting
Imports Belderio.Units

Public Class RadiantModelHeatingCalculations

    ''' <summary>
    ''' Panel model that the surface-temperature, water-temperature and output calculations in this
    ''' class forward to; assigned by the constructor.
    ''' </summary>
    Protected m_PanelTemps As PanelTempsCalculation

    ''' <summary>
    ''' The default constructor uses a new PanelTempsCalculation; the second overload lets a caller
    ''' supply a different panel model.
    ''' </summary>
    Sub New()
        Me.New(New PanelTempsCalculation)
    End Sub

    Sub New(panelTemps As PanelTempsCalculation)
        m_PanelTemps = panelTemps
    End Sub

    ''' <summary>
    ''' Runs the heating pass in a fixed order, each stage reading what the previous one wrote: room
    ''' and tubing-area design values, then circuit required supply temperatures, manifold mains and
    ''' supply levels, then circuit flows and head losses, then manifold totals, and finally room
    ''' supplemental heating from the areas' actual output. Nothing is returned; every result is
    ''' stored on the model.
    ''' </summary>
    Public Sub CalculateProjectHeating(ByVal radiantModelHVACSystem As RadiantModelHVACSystem)

        ' Heat loss method for the system, handed to the back-loss step for every room.
        Dim selheatloss As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(radiantModelHVACSystem.HeatLossMethodID)

        For Each floor As RadiantFloorplan In radiantModelHVACSystem.Floorplans
            For Each room As RadiantRoom In floor.Rooms

                Dim unitpower As Measure(Of UnitPowerFlux)
                Dim tempsurface As Measure(Of UnitTemperature)
                Dim tempaveragewater As Measure(Of UnitTemperature)

                ' Auto-supplemental rooms treat a missing design load as zero flux and size the
                ' panel against the full load. Other rooms size against the design load minus the
                ' room's supplemental heating.
                If room.IsAutoSupplemental Then

                    If room.DesignHeatingLoad IsNot Nothing Then
                        ' Unit flux is the load spread over the panel's active heat transfer area;
                        ' for example, 6000 Btu/h over 200 ft² gives 30 Btu/h·ft².
                        unitpower = room.DesignHeatingLoad / room.Floor.FloorRadiantPanel.ActiveHeatTransferArea
                    Else
                        unitpower = UnitPowerFlux.Zero
                    End If
                    tempsurface = CalculateRadiantPanelSurfaceTemperature(unitpower, room.HeatingDesignTemperature)

                    'Determine the radiant supply temperature required to create the heating surface supply 
                    room.Floor.FloorRadiantPanel.Heating.SurfaceTemp_Design = tempsurface

                    ' When the floor would run hotter than its allowed surface temperature, the
                    ' flux is cut back to what the panel emits at that maximum. The shortfall
                    ' shows up as supplemental heating at the end of this method.
                    If tempsurface > room.Floor.FloorRadiantPanel.Heating.SurfaceTemp_MaxAllowed Then
                        'Find the allowable Unit Heat load and required area based on the maximum surface temperature
                        'and the area required by that unit heat load
                        unitpower = CalculateMaxPanelOutputAtSurfaceTemp(room.Floor.FloorRadiantPanel.Heating.SurfaceTemp_MaxAllowed, room.HeatingDesignTemperature)
                    End If

                    ' Mean water temperature needed to push the possibly capped flux through this
                    ' room's panel build-up, tube type and average spacing.
                    tempaveragewater = CalculateRadiantDesignWaterTemp(room, unitpower)

                    Dim attachMeth As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(room.Floor.FloorRadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)
                    Dim maxwatertemp As Measure(Of UnitTemperature) = attachMeth.MaxWaterTemperature
                    ' The water limit is the lower of the attachment method's maximum and the
                    ' system's heating maximum.
                    maxwatertemp = Measure(Of UnitTemperature).Min(attachMeth.MaxWaterTemperature, radiantModelHVACSystem.MaxWaterTemperature_Heating)
                    ' Supply water is taken as the mean plus half the panel's heating delta-T. For
                    ' example, a 110 °F mean with a 20 °F delta-T needs 120 °F supply, so a 115 °F
                    ' limit triggers the cap.
                    If tempaveragewater + room.Floor.FloorRadiantPanel.RadiantPanel.Heating_DeltaT / 2 > maxwatertemp Then
                        Dim MaxWaterTempWithWaterDeltaT As Measure(Of UnitTemperature)
                        MaxWaterTempWithWaterDeltaT = maxwatertemp
                        ' The capped mean sits half the delta-T below the limit, which is 105 °F
                        ' in the example above. The flux is reduced to the panel output at that
                        ' mean only when that output is lower.
                        MaxWaterTempWithWaterDeltaT -= room.Floor.FloorRadiantPanel.RadiantPanel.Heating_DeltaT / 2
                        Dim MaxLoadWithWaterDeltaT As Measure(Of UnitPowerFlux) = CalculateMaxRoomOutputAtWaterTemp(room, MaxWaterTempWithWaterDeltaT)

                        ' The mean is set to the capped value even when the output at that mean
                        ' exceeds the current flux.
                        tempaveragewater = MaxWaterTempWithWaterDeltaT

                        If MaxLoadWithWaterDeltaT < unitpower Then
                            unitpower = MaxLoadWithWaterDeltaT
                        End If
                    End If


                    'Hold the room supplemental forced to be at the minimum of the allowable surface TempSpread. 
                    tempsurface = CalculateRadiantPanelSurfaceTemperature(unitpower, room.HeatingDesignTemperature)
                Else

                    ' Net of supplemental heating. SupplementalHeating is rewritten at the end of
                    ' this method, so a later run reads the previous run's result here.
                    unitpower = (room.DesignHeatingLoad - room.SupplementalHeating) / room.Floor.FloorRadiantPanel.ActiveHeatTransferArea
                    tempsurface = CalculateRadiantPanelSurfaceTemperature(unitpower, room.HeatingDesignTemperature)

                    'Determine the radiant supply temperature required to create the heating surface supply 
                    room.Floor.FloorRadiantPanel.Heating.SurfaceTemp_Design = tempsurface

                    If tempsurface > room.Floor.FloorRadiantPanel.Heating.SurfaceTemp_MaxAllowed Then
                        'Find the allowable Unit Heat load and required area based on the maximum surface temperature
                        'and the area required by that unit heat load
                        unitpower = CalculateMaxPanelOutputAtSurfaceTemp(room.Floor.FloorRadiantPanel.Heating.SurfaceTemp_MaxAllowed, room.HeatingDesignTemperature)
                    End If

                    ' A supplemental heat larger than the design load gives negative flux. It is
                    ' clamped to zero before the water temperature is derived.
                    If unitpower < 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                        unitpower = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                    End If

                    tempaveragewater = CalculateRadiantDesignWaterTemp(room, unitpower)

                    'Enforce setting the maximum temperature based on attachement method
                    Dim attachMeth As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(room.Floor.FloorRadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)
                    ' Same water temperature cap as the auto-supplemental branch.
                    Dim maxwatertemp As Measure(Of UnitTemperature) = Measure(Of UnitTemperature).Min(attachMeth.MaxWaterTemperature, radiantModelHVACSystem.MaxWaterTemperature_Heating)
                    If tempaveragewater + room.Floor.FloorRadiantPanel.RadiantPanel.Heating_DeltaT / 2 > maxwatertemp Then
                        Dim MaxWaterTempWithWaterDeltaT As Measure(Of UnitTemperature)
                        MaxWaterTempWithWaterDeltaT = maxwatertemp
                        MaxWaterTempWithWaterDeltaT -= room.Floor.FloorRadiantPanel.RadiantPanel.Heating_DeltaT / 2
                        Dim MaxLoadWithWaterDeltaT As Measure(Of UnitPowerFlux) = CalculateMaxRoomOutputAtWaterTemp(room, MaxWaterTempWithWaterDeltaT)

                        tempaveragewater = MaxWaterTempWithWaterDeltaT

                        If MaxLoadWithWaterDeltaT < unitpower Then
                            unitpower = MaxLoadWithWaterDeltaT
                        End If
                    End If

                    'Hold the room supplemental forced to be at the minimum of the allowable surface TempSpread. 
                    tempsurface = CalculateRadiantPanelSurfaceTemperature(unitpower, room.HeatingDesignTemperature)
                End If

                ' These three panel values are the room's design results. SurfaceTemp_Design is
                ' overwritten here with the surface temperature recomputed from the final flux.
                room.Floor.FloorRadiantPanel.Heating.SurfaceTemp_Design = tempsurface
                room.Floor.FloorRadiantPanel.Heating.DesignUnitPanelOutput = unitpower
                room.Floor.FloorRadiantPanel.Heating.DesignRequiredWaterTemp = tempaveragewater

                'Calculate floor panel Backloss
                CalculateFloorPanelBackLoss(room, selheatloss)

                'Now calculate for each tubing area 
                For Each area As RadiantTubingArea In room.Floor.FloorRadiantPanel.RadiantTubingAreas
                    ' Each tubing area gets its own required mean water temperature from its own
                    ' spacing and its circuit's tube type, but with the room's final surface
                    ' temperature, covering and flux.
                    area.Heating.TemperatureAverageRequired = CalculateRadiantDesignWaterTemp(area.Room.Floor.FloorRadiantPanel.RadiantPanel.PanelStructure, area.Circuit.TubeType, area.Spacing, tempsurface, area.Room.HeatingDesignTemperature, room.Floor.FloorCoveringRV, unitpower)
                Next
            Next
        Next

        'First estimate the required heating temperature for each circuit
        For Each manifold As RadiantManifold In radiantModelHVACSystem.Manifolds
            For Each circuit As RadiantCircuit In manifold.Circuits
                ' Circuits with no tubing areas get no required supply temperature.
                If circuit.TubingAreas.Count > 0 Then
                    ' Required supply is the required mean plus half the design delta-T, raised to
                    ' at least 75 °F and to at least the warmest room served plus the full design
                    ' delta-T. For example, a 95 °F mean with a 20 °F delta-T gives 105 °F; a 72
                    ' °F room sets a 92 °F floor, so 105 °F stands.
                    Dim reqTemp As Measure(Of UnitTemperature) = circuit.Heating.AverageTemperature_Required + circuit.Heating.DeltaT_Design / 2
                    ' If the sum is Nothing, it is stored as Nothing without applying either
                    ' floor.
                    If reqTemp IsNot Nothing Then
                        If reqTemp < 75 * UnitTemperature.Fahernheit Then
                            reqTemp = 75 * UnitTemperature.Fahernheit
                        End If
                        If reqTemp < circuit.TubingAreas.Heating.MaxRoomTemperature + circuit.Heating.DeltaT_Design Then
                            reqTemp = circuit.TubingAreas.Heating.MaxRoomTemperature + circuit.Heating.DeltaT_Design
                        End If
                    End If
                    circuit.Heating.SupplyTemperature_Required = reqTemp
                Else
                    circuit.Heating.SupplyTemperature_Required = Nothing
                End If
            Next
        Next

        ' Manifold required supply temperatures must exist before supplies are assigned, because
        ' the supply split compares against manifold.Heating.SupplyTempRequired.
        SetupRadiantHeatingWaterTempMains(radiantModelHVACSystem)
        SetupRadiantHeatingWaterTempSupplies(radiantModelHVACSystem, radiantModelHVACSystem.Manifolds)

        ' A manifold with circuits that still has no supply is matched to an existing one, and
        ' otherwise given a new supply. After this loop, each manifold with circuits has a supply
        ' before any flows are solved.
        For Each manifold As RadiantManifold In radiantModelHVACSystem.Manifolds
            If manifold.NumberOfCircuits > 0 AndAlso manifold.WaterTemperatureSupply Is Nothing Then
                manifold.WaterTemperatureSupply = radiantModelHVACSystem.WaterSupplyTemperatures.Heating.FindWaterTempForManifold(manifold)
                If manifold.WaterTemperatureSupply Is Nothing Then
                    AddWaterSupply(manifold, radiantModelHVACSystem)
                End If
            End If
        Next
        'Next, calculate the heating side 
        For Each manifold As RadiantManifold In radiantModelHVACSystem.Manifolds
            For Each circuit As RadiantCircuit In manifold.Circuits

                ' A circuit with no manifold gets zero flow, power and head loss, its outlet
                ' temperature equals its supply temperature, and its areas' back loss is zero.
                If circuit.Manifold Is Nothing Then

                    circuit.Heating.Flowrate = 0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
                    circuit.Heating.TotalRequiredPower = UnitPower.Zero
                    circuit.Heating.HeadLoss = 0 * UnitPressure.Psi
                    circuit.Heating.TemperatureOut = circuit.Heating.SupplyTemperature
                    For Each area As RadiantTubingArea In circuit.TubingAreas
                        area.Heating.Backloss = UnitPower.Zero
                    Next
                Else

                    ' Only circuits whose areas require output are solved; the rest are zeroed in
                    ' the same way as circuits with no manifold.
                    If circuit.TubingAreas.Heating.TotalRequiredOutput > UnitPower.Zero Then

                        ' Back loss is set to zero for each area. Areas with no floor area also
                        ' get zero actual unit output.
                        For Each area As RadiantTubingArea In circuit.TubingAreas
                            If area.Area.RawValue > 0 Then
                                Dim Backloss As Measure(Of UnitPower)
                                Backloss = UnitPower.Zero
                                Dim area1 As Measure(Of UnitArea) = area.Room.Floor.FloorRadiantPanel.ActiveHeatTransferArea
                                area.Heating.Backloss = Backloss
                            Else
                                area.Heating.ActualUnitOutput = UnitPowerFlux.Zero
                                area.Heating.Backloss = UnitPower.Zero
                            End If
                        Next

                        'Find the Delta T for the circuit based on load
                        Select Case circuit.DeltaTMode
                            ' FixedLongDeltaT keeps the incoming Flowrate. The other three solvers
                            ' compute a new Flowrate from total actual power and a delta-T. A mode
                            ' not listed here leaves the circuit's values untouched.
                            Case CircuitDeltaTMode.FixedCircuitFlowrate
                                'Since the flowrate is locked we simply need to find the actual delta T based on the required water temperature
                                'and the locked circuit flowrate. This value is not used for sizing but to estimate the heat output
                                RecalculateDeltaTFlowrate_FixedDeltaT(circuit)
                            Case CircuitDeltaTMode.FixedDeltaT_Flowrate_Design
                                'Design deltaT required so example standard PEX does not apply
                                RecalculateDeltaTFlowrate_FixedDeltaT_Design(circuit)
                            Case CircuitDeltaTMode.FixedLongDeltaT_Design
                                'Design deltaT required so example standard PEX does not apply
                                RecalculateDeltaTFlowrate_FixedLongDeltaT_Design(circuit)
                            Case CircuitDeltaTMode.FixedLongDeltaT
                                'in this case we do not need to calculate deltaT actual on each pass
                                'Simply set based on requested output and the overall circuit
                                RecalculateDeltaTFlowrate_FixedLongDeltaT(circuit)
                        End Select

                        Dim MinFlowRate As Measure(Of UnitVolumetricFlowRate)
                        ' Minimum flow is either the minimum velocity times the tube's
                        ' cross-sectional area or a fixed system flow. Any other mode falls back
                        ' to the fixed flow.
                        Select Case radiantModelHVACSystem.MinCircuitFlowMode
                            Case RadiantModelHVACSystem.CircuitMinFlowMode.CircuitMinimumVelocity
                                MinFlowRate = radiantModelHVACSystem.MinCircuitVelocity * circuit.TubeType.CrossSectionalArea
                            Case RadiantModelHVACSystem.CircuitMinFlowMode.CircuitMinimumFlowmode
                                MinFlowRate = radiantModelHVACSystem.MinCircuitFlow
                            Case Else
                                MinFlowRate = radiantModelHVACSystem.MinCircuitFlow
                        End Select

                        ' After flow is raised to the minimum, the fixed-long solver is rerun so
                        ' that outlet temperature and area outputs match the new flow, whatever
                        ' the circuit's delta-T mode.
                        If circuit.Heating.Flowrate < MinFlowRate Then
                            circuit.Heating.Flowrate = MinFlowRate
                            RecalculateDeltaTFlowrate_FixedLongDeltaT(circuit)
                        End If

                        ' The actual mean is supply minus half the actual delta-T. It is left
                        ' Nothing if either end temperature is missing.
                        If circuit.Heating.SupplyTemperature Is Nothing Or circuit.Heating.TemperatureOut Is Nothing Then
                            circuit.Heating.AverageTemperature_Actual = Nothing
                        Else
                            circuit.Heating.AverageTemperature_Actual = circuit.Heating.SupplyTemperature - circuit.Heating.DeltaT_Actual / 2
                        End If

                        'Set values
                        circuit.Heating.TotalRequiredPower = circuit.TubingAreas.Heating.TotalRequiredPower
                        ' Head loss is computed from the final flow, after any minimum-flow raise.
                        circuit.Heating.HeadLoss = CalculateCircuitHeadloss_Heating(circuit)

                    Else

                        circuit.Heating.Flowrate = 0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
                        circuit.Heating.TotalRequiredPower = UnitPower.Zero
                        circuit.Heating.HeadLoss = 0 * UnitPressure.Psi
                        circuit.Heating.TemperatureOut = circuit.Heating.SupplyTemperature
                        For Each area As RadiantTubingArea In circuit.TubingAreas
                            area.Heating.Backloss = UnitPower.Zero
                        Next

                    End If
                End If

                ' Design head loss and flow are copied from the heating results for every circuit,
                ' including zeroed ones.
                circuit.HeadLoss_Design = circuit.Heating.HeadLoss
                circuit.Flowrate_Design = circuit.Heating.Flowrate

            Next

        Next
        'Calculate manifold values based on the circuit values 
        For Each manifold As RadiantManifold In radiantModelHVACSystem.Manifolds
            ' Manifold totals are computed by the add-on's shared calculation from the circuit
            ' values set above.
            LoopCADAddOnBase.RadiantModelLoopCADCalculations.CalculateManifold(manifold)
        Next

        Dim originalRequiredPower As Measure(Of UnitPower)
        Dim design_Heat_SurfaceTemperature As Measure(Of UnitPowerFlux)
        For Each flr As RadiantFloorplan In radiantModelHVACSystem.Floorplans
            For Each rm As RadiantRoom In flr.Rooms
                ' Supplemental heating is the part of the design load the areas' actual output
                ' does not cover, floored at zero. For example, a 6000 Btu/h load with 5200 Btu/h
                ' delivered leaves 800 Btu/h.
                originalRequiredPower = rm.Floor.FloorRadiantPanel.RadiantTubingAreas.Heating.TotalActualOutput
                If rm.Floor.FloorRadiantPanel.RadiantTubingAreas.Heating.TotalRequiredOutput < originalRequiredPower Then
                    originalRequiredPower = rm.Floor.FloorRadiantPanel.RadiantTubingAreas.Heating.TotalActualOutput
                End If
                design_Heat_SurfaceTemperature = rm.Floor.FloorRadiantPanel.RadiantTubingAreas.Heating.TotalActualUnitOutput
                rm.SupplementalHeating = rm.DesignHeatingLoad - originalRequiredPower
                ' The actual surface temperature comes from the areas' total actual unit output,
                ' which is a flux despite the variable's name.
                rm.Floor.FloorRadiantPanel.Heating.SurfaceTemp_Actual = CalculateRadiantPanelSurfaceTemperature(design_Heat_SurfaceTemperature, rm.HeatingDesignTemperature)
                If rm.SupplementalHeating.RawValue < 0 Then
                    rm.SupplementalHeating = UnitPower.Zero
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Unit output the panel gives at a given surface and room temperature; used to cap flux at the
    ''' maximum allowed surface temperature.
    ''' </summary>
    Public Overridable Function CalculateMaxPanelOutputAtSurfaceTemp(surfaceTemp As Measure(Of UnitTemperature), roomTemp As Measure(Of UnitTemperature)) As Measure(Of UnitPowerFlux)

        Return m_PanelTemps.PanelOutputAtSurfaceTemp(surfaceTemp, roomTemp)

    End Function

    ''' <summary>
    ''' Surface temperature needed to emit a given unit flux into a room at the given temperature.
    ''' It is overridable so a subclass can substitute its own relation.
    ''' </summary>
    Public Overridable Function CalculateRadiantPanelSurfaceTemperature(requiredUnitHeatLoad As Measure(Of UnitPowerFlux), tempAmbient As Measure(Of UnitTemperature)) As Measure(Of UnitTemperature)

        Return m_PanelTemps.TempSurfacePanel(requiredUnitHeatLoad, tempAmbient)

    End Function

    ''' <summary>
    ''' Room-level shortcut: derives the surface temperature from the flux, looks up the panel's
    ''' tube type by ID and uses the panel's average spacing, then calls the full overload.
    ''' </summary>
    Friend Function CalculateRadiantDesignWaterTemp(ByVal radiantRoom As RadiantRoom, ByVal unitLoad As Measure(Of UnitPowerFlux)) As Measure(Of UnitTemperature)

        Dim temppanelsurface As Measure(Of UnitTemperature) = CalculateRadiantPanelSurfaceTemperature(unitLoad, radiantRoom.HeatingDesignTemperature)
        Dim calcTubetype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(radiantRoom.Floor.FloorRadiantPanel.RadiantPanel.TubeTypeID)
        Dim actspacing As Measure(Of UnitLength) = radiantRoom.Floor.FloorRadiantPanel.TubeSpacing_Average

        Return CalculateRadiantDesignWaterTemp(radiantRoom.Floor.FloorRadiantPanel.RadiantPanel.PanelStructure,
                                               calcTubetype, actspacing,
                                               temppanelsurface,
                                               radiantRoom.HeatingDesignTemperature,
                                               radiantRoom.Floor.FloorCoveringRV,
                                               unitLoad)

    End Function

    ''' <summary>
    ''' Both the room pass and the per-tubing-area pass reach the panel model's
    ''' mean-water-temperature calculation through this overload.
    ''' </summary>
    Public Function CalculateRadiantDesignWaterTemp(ByVal panelStructure As RadiantPanelStructure, tubeType As TubeType, spacing As Measure(Of UnitLength), ByVal tempPanelSurface As Measure(Of UnitTemperature), ByVal tempAmbient As Measure(Of UnitTemperature), ByVal RvCovering As Measure(Of UnitRValue), requiredUnitLoad As Measure(Of UnitPowerFlux)) As Measure(Of UnitTemperature)

        Return m_PanelTemps.TempWaterMean(panelStructure, tubeType, spacing, tempPanelSurface, tempAmbient, RvCovering, requiredUnitLoad)
    End Function

    ''' <summary>
    ''' Reverse of the water temperature calculation for a room: the unit output at a given mean
    ''' water temperature, using the room panel's tube type and average spacing. It is used to cap
    ''' flux when the water temperature is limited.
    ''' </summary>
    Protected Function CalculateMaxRoomOutputAtWaterTemp(ByVal room As RadiantRoom, waterTemp As Measure(Of UnitTemperature)) As Measure(Of UnitPowerFlux)

        Dim calcTubetype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(room.Floor.FloorRadiantPanel.RadiantPanel.TubeTypeID)
        Dim actspacing As Measure(Of UnitLength) = room.Floor.FloorRadiantPanel.TubeSpacing_Average
        Return PanelOutputAtWaterTemp(waterTemp, room.Floor.FloorRadiantPanel.RadiantPanel.PanelStructure, calcTubetype, actspacing, room.HeatingDesignTemperature, room.Floor.FloorCoveringRV)

    End Function

    ''' <summary>
    ''' Every area-output calculation in the circuit solvers goes through this overridable method.
    ''' </summary>
    Public Overridable Function PanelOutputAtWaterTemp(waterTemperature As Measure(Of UnitTemperature), panelStructure As RadiantPanelStructure, tubeType As TubeType, spacing As Measure(Of UnitLength), tempAmbient As Measure(Of UnitTemperature), RvCovering As Measure(Of UnitRValue)) As Measure(Of UnitPowerFlux)

        Return m_PanelTemps.PanelOutputAtWaterTemp(waterTemperature, panelStructure, tubeType, spacing, tempAmbient, RvCovering)

    End Function

    Protected Sub CalculateFloorPanelBackLoss(ByVal room As RadiantRoom, hlm As IHeatlossMethod)

        ' The panel's total back loss is reset to zero for each room.
        room.Floor.FloorRadiantPanel.Heating.TotalBackLoss = UnitPower.Zero

    End Sub

    ''' <summary>
    ''' Copies each manifold's required supply temperature from its circuits. It defaults to 0 °C
    ''' when there is none, so the supply split always has a value to compare.
    ''' </summary>
    Private Sub SetupRadiantHeatingWaterTempMains(ByVal radiantModelHVACSystem As RadiantModelHVACSystem)


        For Each manifold In radiantModelHVACSystem.Manifolds
            manifold.Heating.SupplyTempRequired = manifold.Circuits.Heating.RequiredSupplyTemp
            If manifold.Heating.SupplyTempRequired Is Nothing Then
                manifold.Heating.SupplyTempRequired = 0 * UnitTemperature.Celcius
            End If
        Next

    End Sub

    ''' <summary>
    ''' Estimates each area's output at the circuit's required mean, sizes flow from the total
    ''' actual power and a delta-T, then passes that flow to the fixed-long solver to settle outlet
    ''' temperature and outputs.
    ''' </summary>
    Private Sub RecalculateDeltaTFlowrate_FixedLongDeltaT_Design(ByVal radiantCircuit As RadiantCircuit)

        Dim tubesupplytemp As Measure(Of UnitTemperature) = radiantCircuit.Heating.AverageTemperature_Required

        For Each area As RadiantTubingArea In radiantCircuit.TubingAreas
            ' Areas with no floor area keep their earlier output. Areas whose room is warmer than
            ' the water emit nothing, and negative panel results are clamped to zero.
            If area.Area.RawValue > 0 Then
                If tubesupplytemp < area.Room.HeatingDesignTemperature Then
                    area.Heating.ActualUnitOutput = UnitPowerFlux.Zero
                Else
                    area.Heating.ActualUnitOutput = PanelOutputAtWaterTemp(tubesupplytemp,
                                                                           area.Room.Floor.FloorRadiantPanel.RadiantPanel.PanelStructure,
                                                                           radiantCircuit.TubeType,
                                                                           area.Spacing,
                                                                           area.Room.HeatingDesignTemperature,
                                                                           area.Room.Floor.FloorCoveringRV)

                    If area.Heating.ActualUnitOutput < UnitPowerFlux.Zero Then
                        area.Heating.ActualUnitOutput = UnitPowerFlux.Zero
                    End If
                End If
            End If
        Next

        ' The delta-T is the smaller of the design delta-T and the drop from required supply to
        ' the warmest room served. For example, 100 °F supply, a 72 °F room and a 20 °F design
        ' give 20 °F; with 85 °F supply the result is 13 °F.
        Dim deltaTWithReqWaterTemp As Measure(Of UnitTemperatureDiff) = radiantCircuit.Heating.SupplyTemperature_Required - radiantCircuit.TubingAreas.Heating.MaxRoomTemperature()
        Dim deltaTResolved As Measure(Of UnitTemperatureDiff) = Measure(Of UnitTemperatureDiff).Min(deltaTWithReqWaterTemp, radiantCircuit.Heating.DeltaT_Design)
        ' Flow is power / (specific heat × delta-T × density), with fluid properties taken at 30
        ' °C, as in every flow calculation in this class. A zero or negative delta-T is replaced
        ' by 1 °F, which gives the largest flow.
        If deltaTResolved.RawValue > 0 Then
            radiantCircuit.Heating.Flowrate = radiantCircuit.TubingAreas.Heating.TotalActualPower / radiantCircuit.Fluid.HeatCapacity(30 * UnitTemperature.Celcius) / deltaTResolved / radiantCircuit.Fluid.Density(30 * UnitTemperature.Celcius)
        Else
            radiantCircuit.Heating.Flowrate = radiantCircuit.TubingAreas.Heating.TotalActualPower / radiantCircuit.Fluid.HeatCapacity(30 * UnitTemperature.Celcius) / (1 * UnitTemperatureDiff.Fahernheit) / radiantCircuit.Fluid.Density(30 * UnitTemperature.Celcius)
        End If

        RecalculateDeltaTFlowrate_FixedLongDeltaT(radiantCircuit)

    End Sub

    ''' <summary>
    ''' Holds the circuit flow fixed and iterates outlet temperature against area outputs. A delta-T
    ''' from power and flow sets the outlet; the resulting mean sets each area's output; the new
    ''' total power gives a new delta-T. It stops when successive delta-Ts differ by under 0.005 in
    ''' raw value, or after 31 passes.
    ''' </summary>
    Private Sub RecalculateDeltaTFlowrate_FixedLongDeltaT(ByVal radiantCircuit As RadiantCircuit)

        Dim delatT As Measure(Of UnitTemperatureDiff)
        Dim actualDeltaT As Measure(Of UnitTemperatureDiff)
        Dim ActualOutput As Measure(Of UnitPower) = Nothing
        Dim i As Integer
        Dim circuitFluid As Radiant.Fluid = radiantCircuit.Fluid
        Dim fluidDensity As Measure(Of UnitDensity) = circuitFluid.Density(30 * UnitTemperature.Celcius)
        Dim fluidHeatCapacity As Measure(Of UnitSpecificHeat) = circuitFluid.HeatCapacity(30 * UnitTemperature.Celcius)
        Dim lowesttemperatureout As Measure(Of UnitTemperature) = radiantCircuit.Heating.TemperatureOut_LowestAvailable
        ' Most power the flow can carry when cooling from supply to the lowest available outlet
        ' temperature (flow × density × specific heat × drop), floored at zero.
        Dim MaxPowerOutput As Measure(Of UnitPower) = radiantCircuit.Heating.Flowrate * fluidDensity * fluidHeatCapacity * (radiantCircuit.Heating.SupplyTemperature - lowesttemperatureout)
        MaxPowerOutput = Measure(Of UnitPower).Max(UnitPower.Zero, MaxPowerOutput)

        'Estimate the deltaT based on required power and flow
        Do
            i += 1
            ' The first pass starts from required power capped at that maximum. Later passes use
            ' the areas' actual power from the previous pass.
            If ActualOutput IsNot Nothing Then
                ActualOutput = radiantCircuit.TubingAreas.Heating.TotalActualPower
            Else
                ActualOutput = Measure(Of UnitPower).Min(radiantCircuit.TubingAreas.Heating.TotalRequiredPower, MaxPowerOutput)
            End If

            delatT = ActualOutput / fluidHeatCapacity / radiantCircuit.Heating.Flowrate / fluidDensity
            radiantCircuit.Heating.TemperatureOut = radiantCircuit.Heating.SupplyTemperature - delatT
            ' The guessed outlet is not allowed below the lowest available temperature.
            If radiantCircuit.Heating.TemperatureOut < lowesttemperatureout Then
                radiantCircuit.Heating.TemperatureOut = lowesttemperatureout
            End If
            ' Area outputs are evaluated at supply minus half of DeltaT_Actual. A room warmer than
            ' that mean gets zero, and negative panel results are clamped to zero.
            Dim averagecurtemp As Measure(Of UnitTemperature) = radiantCircuit.Heating.SupplyTemperature - radiantCircuit.Heating.DeltaT_Actual / 2
            'Estimate unit heat output for each area based on temperatureout
            For Each area As RadiantTubingArea In radiantCircuit.TubingAreas
                If averagecurtemp < area.Room.HeatingDesignTemperature Then
                    area.Heating.ActualUnitOutput = UnitPowerFlux.Zero
                Else
                    area.Heating.ActualUnitOutput = PanelOutputAtWaterTemp(averagecurtemp, area.Room.Floor.FloorRadiantPanel.RadiantPanel.PanelStructure,
                                                                           radiantCircuit.TubeType,
                                                                           area.Spacing,
                                                                           area.Room.HeatingDesignTemperature,
                                                                           area.Room.Floor.FloorCoveringRV)
                    If area.Heating.ActualUnitOutput < UnitPowerFlux.Zero Then
                        area.Heating.ActualUnitOutput = UnitPowerFlux.Zero
                    End If
                End If
            Next

            actualDeltaT = radiantCircuit.TubingAreas.Heating.TotalActualPower / fluidHeatCapacity / radiantCircuit.Heating.Flowrate / fluidDensity
            ' The outlet is reset from the actual power before the convergence test, so the last
            ' pass leaves it consistent with the area outputs.
            radiantCircuit.Heating.TemperatureOut = radiantCircuit.Heating.SupplyTemperature - actualDeltaT
            If Math.Abs(actualDeltaT.RawValue - delatT.RawValue) < 0.005 Or i > 30 Then
                Exit Do
            End If
        Loop

        ' If the outlet still ends below the lowest available temperature, the available power
        ' (the maximum less total back loss) is shared among areas in proportion to their current
        ' actual output. The outlet is then recomputed; for example, areas at 3000 and 1000 Btu/h
        ' with 2000 Btu/h available get 1500 and 500.
        If radiantCircuit.Heating.TemperatureOut < radiantCircuit.Heating.TemperatureOut_LowestAvailable Then
            'First, calculate outputs at lowest possible temperature
            Dim TotalRequiredOutput As Measure(Of UnitPower) = radiantCircuit.TubingAreas.Heating.TotalActualOutput
            For Each area As RadiantTubingArea In radiantCircuit.TubingAreas
                If area.Area.RawValue > 0 Then
                    area.Heating.ActualUnitOutput = Measure(Of UnitPowerFlux).Max(UnitPowerFlux.Zero, (area.Heating.ActualOutput / TotalRequiredOutput * (MaxPowerOutput - radiantCircuit.TubingAreas.Heating.TotalBackloss)) / area.Area)
                Else
                    area.Heating.ActualUnitOutput = UnitPowerFlux.Zero
                End If
            Next
            'Now recalculate the deltaT
            radiantCircuit.Heating.TemperatureOut = radiantCircuit.Heating.SupplyTemperature - radiantCircuit.TubingAreas.Heating.TotalActualPower / fluidHeatCapacity / radiantCircuit.Heating.Flowrate / fluidDensity
        End If


    End Sub

    ''' <summary>
    ''' The outlet starts at supply minus the design delta-T, lowered further by twice the excess of
    ''' supply over required supply so the mean stays at the required mean. For example, 120 °F
    ''' supply, 115 °F required and a 20 °F design give 90 °F, a 105 °F mean.
    ''' </summary>
    Private Sub RecalculateDeltaTFlowrate_FixedDeltaT(ByVal radiantCircuit As RadiantCircuit)

        radiantCircuit.Heating.TemperatureOut = radiantCircuit.Heating.SupplyTemperature - radiantCircuit.Heating.DeltaT_Design - ((radiantCircuit.Heating.SupplyTemperature - radiantCircuit.Heating.SupplyTemperature_Required) * 2)
        ' The outlet is held no lower than the lowest available temperature. Otherwise, when
        ' DeltaT_Actual is under 5 °F, the outlet is set 5 °F below supply.
        If radiantCircuit.Heating.TemperatureOut < radiantCircuit.Heating.TemperatureOut_LowestAvailable Then
            radiantCircuit.Heating.TemperatureOut = radiantCircuit.Heating.TemperatureOut_LowestAvailable
        ElseIf radiantCircuit.Heating.DeltaT_Actual < 5 * UnitTemperatureDiff.Fahernheit Then
            radiantCircuit.Heating.TemperatureOut = radiantCircuit.Heating.SupplyTemperature - 5 * UnitTemperatureDiff.Fahernheit
        End If

        RecalculateDeltaTFlowrate_FixedDeltaT_Common(radiantCircuit)
        ' The common step does not move the outlet, so this repeats the lower bound after flow is
        ' set.
        If radiantCircuit.Heating.TemperatureOut < radiantCircuit.Heating.TemperatureOut_LowestAvailable Then
            radiantCircuit.Heating.TemperatureOut = radiantCircuit.Heating.TemperatureOut_LowestAvailable
        End If

    End Sub

    ''' <summary>
    ''' The outlet is supply minus the design delta-T, not below the lowest available temperature;
    ''' the common step then derives the outputs and the flow.
    ''' </summary>
    Private Sub RecalculateDeltaTFlowrate_FixedDeltaT_Design(ByVal radiantCircuit As RadiantCircuit)

        radiantCircuit.Heating.TemperatureOut = radiantCircuit.Heating.SupplyTemperature - radiantCircuit.Heating.DeltaT_Design
        If radiantCircuit.Heating.TemperatureOut < radiantCircuit.Heating.TemperatureOut_LowestAvailable Then
            radiantCircuit.Heating.TemperatureOut = radiantCircuit.Heating.TemperatureOut_LowestAvailable
        End If
        RecalculateDeltaTFlowrate_FixedDeltaT_Common(radiantCircuit)

    End Sub

    ''' <summary>
    ''' Evaluates every area's output at the circuit's mean water temperature and sets flow to carry
    ''' the total power at DeltaT_Actual. Areas are not filtered by floor area or room temperature
    ''' here, and outputs are not clamped at zero.
    ''' </summary>
    Private Sub RecalculateDeltaTFlowrate_FixedDeltaT_Common(ByVal radiantCircuit As RadiantCircuit)

        ' The tube type is looked up again through the provider by the circuit's tube type ID.
        Dim tempTubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(radiantCircuit.TubeType.ID)
        Dim tempaveragewatertemp As Measure(Of UnitTemperature) = radiantCircuit.Heating.SupplyTemperature - radiantCircuit.Heating.DeltaT_Actual / 2
        For Each area As RadiantTubingArea In radiantCircuit.TubingAreas
            area.Heating.ActualUnitOutput = PanelOutputAtWaterTemp(tempaveragewatertemp,
                                                                   area.Room.Floor.FloorRadiantPanel.RadiantPanel.PanelStructure,
                                                                   tempTubeType,
                                                                   area.Spacing,
                                                                   area.Room.HeatingDesignTemperature,
                                                                   area.Room.Floor.FloorCoveringRV)
        Next

        radiantCircuit.Heating.Flowrate = radiantCircuit.TubingAreas.Heating.TotalActualPower / radiantCircuit.Fluid.HeatCapacity(30 * UnitTemperature.Celcius) / radiantCircuit.Heating.DeltaT_Actual / radiantCircuit.Fluid.Density(30 * UnitTemperature.Celcius)

    End Sub

    ''' <summary>
    ''' Darcy–Weisbach head loss using the overload that takes no explicit roughness. It is
    ''' overridable.
    ''' </summary>
    Overridable Function PexPipeHeadloss(Tubetype As TubeType, length As Measure(Of UnitLength), flowRate As Measure(Of UnitVolumetricFlowRate), temperature As Measure(Of UnitTemperature), fluid As Radiant.Fluid) As Measure(Of UnitPressure)

        Return Headloss.CircuitHeadloss_DarcyWeisbach(flowRate, temperature, length, Tubetype.SizeID, fluid)

    End Function

    ''' <summary>
    ''' Picks the head-loss model by tube material. Copper, PEX and any unlisted material use
    ''' PexPipeHeadloss; Inset and IDT pass their own wall roughness to Darcy–Weisbach.
    ''' </summary>
    Public Function PipeHeadloss(Tubetype As TubeType, length As Measure(Of UnitLength), flowRate As Measure(Of UnitVolumetricFlowRate), temperature As Measure(Of UnitTemperature), fluid As Radiant.Fluid) As Measure(Of UnitPressure)

        Select Case Tubetype.TubeTypeFamily.Material
            Case TubeFamily.MaterialType.Copper
                PipeHeadloss = PexPipeHeadloss(Tubetype, length, flowRate, temperature, fluid)
            Case TubeFamily.MaterialType.PEX
                PipeHeadloss = PexPipeHeadloss(Tubetype, length, flowRate, temperature, fluid)
            Case TubeFamily.MaterialType.Inset
                Dim roughness As Measure(Of UnitLength) = 0.00152 * UnitLength.Millimeters
                PipeHeadloss = Headloss.CircuitHeadloss_DarcyWeisbach(flowRate, temperature, length, Tubetype.SizeID, roughness, fluid)
            Case TubeFamily.MaterialType.IDT
                'Use a roughness of 0.0018 inches or 0.0457 mm which is the roughness of drawn copper and brass 
                Dim roughness As Measure(Of UnitLength) = 0.0457 * UnitLength.Millimeters
                PipeHeadloss = Headloss.CircuitHeadloss_DarcyWeisbach(flowRate, temperature, length, Tubetype.SizeID, roughness, fluid)
            Case Else
                PipeHeadloss = PexPipeHeadloss(Tubetype, length, flowRate, temperature, fluid)
        End Select

    End Function

    ''' <summary>
    ''' Head loss over the circuit's full length at its heating flow, with fluid properties
    ''' evaluated at the supply temperature.
    ''' </summary>
    Protected Function CalculateCircuitHeadloss_Heating(ByVal circuit As RadiantCircuit) As Measure(Of UnitPressure)

        Dim circuitHeadloss As Measure(Of UnitPressure) = PipeHeadloss(circuit.TubeType, circuit.Length, circuit.Heating.Flowrate, circuit.Heating.SupplyTemperature, circuit.Fluid)

        CalculateCircuitHeadloss_Heating = circuitHeadloss

    End Function
    ''' <summary>
    ''' When supplies are unlocked or none exist, the supply list is rebuilt to one or two levels
    ''' and every manifold is assigned. Otherwise the locked supplies are kept and only manifolds
    ''' without one are filled.
    ''' </summary>
    Protected Overridable Sub SetupRadiantHeatingWaterTempSupplies(ByVal radiantModelHVACSystem As RadiantModelHVACSystem, allmanifolds As RadiantManifoldCollection)

        Dim NumberOfLevels As Integer

        If Not radiantModelHVACSystem.WaterSupplyTemperatures.Heating.IsLocked Or radiantModelHVACSystem.WaterSupplyTemperatures.Count = 0 Then

            ' Two levels are used when the spread of manifold required temperatures exceeds
            ' RadiantHeatingWaterSupplySpread. For example, manifolds needing 95 °F and 130 °F
            ' span 35 °F and get two supplies.
            If allmanifolds.Heating.TemperatureRange > RadiantHeatingWaterSupplySpread Then
                NumberOfLevels = 2
            Else
                NumberOfLevels = 1
            End If

            ' The list is grown with new supplies, or trimmed from the end, until it holds exactly
            ' that many.
            If radiantModelHVACSystem.WaterSupplyTemperatures.Count < NumberOfLevels Then
                For i As Integer = 1 To NumberOfLevels - radiantModelHVACSystem.WaterSupplyTemperatures.Count
                    radiantModelHVACSystem.WaterSupplyTemperatures.Add(New RadiantWaterSupply)
                Next
            ElseIf radiantModelHVACSystem.WaterSupplyTemperatures.Count > NumberOfLevels Then
                Do Until radiantModelHVACSystem.WaterSupplyTemperatures.Count = NumberOfLevels
                    radiantModelHVACSystem.WaterSupplyTemperatures.RemoveAt(radiantModelHVACSystem.WaterSupplyTemperatures.Count - 1)
                Loop
            End If

            If NumberOfLevels = 2 Then
                ' Manifolds below the midpoint of the range go on the first supply and the rest on
                ' the second; with 95 °F to 130 °F the split is 112.5 °F. Manifolds without
                ' circuits go on the first supply.
                Dim TempSplit As Measure(Of UnitTemperature) = allmanifolds.Heating.LowestRequiredTemp + allmanifolds.Heating.TemperatureRange / 2
                For Each manifold In allmanifolds
                    If manifold.NumberOfCircuits > 0 Then
                        If manifold.Heating.SupplyTempRequired < TempSplit Then
                            manifold.WaterTemperatureSupply = radiantModelHVACSystem.WaterSupplyTemperatures.Item(0)
                        Else
                            manifold.WaterTemperatureSupply = radiantModelHVACSystem.WaterSupplyTemperatures.Item(1)
                        End If
                    Else
                        manifold.WaterTemperatureSupply = radiantModelHVACSystem.WaterSupplyTemperatures.Item(0)
                    End If
                Next
            Else
                Dim curWaterTemperature As RadiantWaterSupply = radiantModelHVACSystem.WaterSupplyTemperatures.Item(0)
                For Each manifold In allmanifolds
                    ' With one level only that supply remains, so every manifold not already on it
                    ' is set to it.
                    If manifold.WaterTemperatureSupply IsNot curWaterTemperature Then
                        manifold.WaterTemperatureSupply = curWaterTemperature
                    End If
                Next
            End If
        Else
            For Each manifold In allmanifolds
                If manifold.NumberOfCircuits > 0 AndAlso manifold.WaterTemperatureSupply Is Nothing Then
                    manifold.WaterTemperatureSupply = radiantModelHVACSystem.WaterSupplyTemperatures.Heating.FindWaterTempForManifold(manifold)
                End If
                ' On the locked path, a manifold still without a supply falls back to the first
                ' one, if any exist.
                If manifold.WaterTemperatureSupply Is Nothing And radiantModelHVACSystem.WaterSupplyTemperatures.Count > 0 Then
                    manifold.WaterTemperatureSupply = radiantModelHVACSystem.WaterSupplyTemperatures.Item(0)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Creates an empty supply, adds it to the system's list and assigns it to the manifold. It is
    ''' used when no existing supply matches.
    ''' </summary>
    Private Sub AddWaterSupply(ByVal radiantManifold As RadiantManifold, radiantModelHVACSystem As RadiantModelHVACSystem)
        Dim tempwaterSupply As New RadiantWaterSupply
        radiantModelHVACSystem.WaterSupplyTemperatures.Add(tempwaterSupply)
        radiantManifold.WaterTemperatureSupply = tempwaterSupply
    End Sub

    ''' <summary>
    ''' Largest spread of manifold required temperatures that a single supply level serves before a
    ''' second level is created.
    ''' </summary>
    Public ReadOnly Property RadiantHeatingWaterSupplySpread() As Measure(Of UnitTemperatureDiff)
        Get
            Return 25 * UnitTemperatureDiff.Fahernheit
        End Get
    End Property
End Class
