Option Strict Off
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Units

Partial Public Class RadiantCalculations

#Region "Vars"

    ''' <summary>
    ''' This is one of the two bounds for the clamp on required unit output in auto-supplemental
    ''' rooms.
    ''' </summary>
    Private m_MinimumUnitOutput As Measure(Of UnitPowerFlux)

    ''' <summary>
    ''' This is the other bound for that clamp.
    ''' </summary>
    Private m_MaximumUnitOutput As Measure(Of UnitPowerFlux)

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Calculate only the required water temperatures but DO NOT size the pipe.
    ''' </summary>
    ''' <remarks>This gets called when a quotation is created from a project. 
    ''' We obviously dont want to change pipe sizes, etc. of the project without the
    ''' user knowing and applying it.</remarks>
    Private Sub XcalculateRequiredSurfaceTemps_OnlyWaterTemp(ByVal proj As CADDocument)
        Dim man As New ManifoldCollection
        For Each fp2 As FloorplanDrawing In proj.Floorplans
            For Each rr As Room In fp2.Rooms
                Dim unitOutputRequired As Measure(Of UnitPowerFlux)
                Dim tsRequired As Measure(Of UnitTemperature)
                If rr.HeatingType <> Belderio.HeatLoss.HeatingType.Radiant Then
                    ' This room isnt radiant heating. Reset to default values!
                    rr.FloorRadiantPanel.SetToNotHeated()
                    tsRequired = rr.HeatingDesignTemperature
                    unitOutputRequired = UnitPowerFlux.Zero
                Else
                    Dim area As Measure(Of UnitArea)
                    ' Before any tubing areas exist, the estimated heated area stands in for
                    ' the actual one.
                    If rr.FloorRadiantPanel.RadiantTubingAreas.Count = 0 Then
                        area = rr.FloorRadiantPanel.EstimatedHeatedArea
                    Else
                        area = rr.FloorRadiantPanel.ActualHeatedArea
                    End If

                    ' First pass, make sure room can be heated only using radiant!
                    Dim roomWaterTemp As Measure(Of UnitTemperature)
                    If rr.IsAutoSupplemental Then
                        ' Auto supplemental heating!
                        ' To Determine the WaterTemp, target the radiant surface temp to the target surface temp for the floor covering.
                        If Not rr.Heatloss Is Nothing Then
                            unitOutputRequired = rr.Heatloss / area
                        Else
                            unitOutputRequired = UnitPowerFlux.Zero
                        End If
                        ' The output is clamped to the range between m_MinimumUnitOutput and m_MaximumUnitOutput
                        ' before the surface temperature is derived from it.
                        unitOutputRequired = Measure(Of UnitPowerFlux).Clamp(unitOutputRequired, m_MinimumUnitOutput, m_MaximumUnitOutput) ' This is needed as the outputwith require extermely low floor temp
                        tsRequired = CalculateRadiantPanelSurfaceTemperature(unitOutputRequired, rr.HeatingDesignTemperature)
                        rr.FloorRadiantPanel.Heating_RequiredSurfaceTemp = tsRequired
                        If tsRequired > rr.FloorRadiantPanel.Heating_TargetSurfaceTemp Then
                            unitOutputRequired = CalculateMaxPanelOutputAtSurfaceTemp(rr.FloorRadiantPanel.Heating_TargetSurfaceTemp, rr.HeatingDesignTemperature)
                        End If

                        ' Make sure the room water temp is not too high.
                        ' If so, then reduce the panel output and repeat the calculation
                        roomWaterTemp = CalculateRoomWaterTemp(rr, unitOutputRequired)
                        Dim attachMethod As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(rr.FloorRadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)

                        Dim maxAttachWaterTemp = attachMethod.MaxWaterTemperature

                        ' The effective cap is the lower of the attachment method limit and
                        ' the project limit. This overwrites the value assigned just above.
                        maxAttachWaterTemp = Measure(Of UnitTemperature).Min(attachMethod.MaxWaterTemperature, proj.RadiantDesignDefaults.MaxWaterTemperature)

                        ' Heating_DeltaT / 2 is added to the mean room water temperature to
                        ' get the supply temperature, and that supply temperature is what must
                        ' not exceed the cap. For example, a mean of 42 °C with a delta T of
                        ' 10 K gives a 47 °C supply.
                        If roomWaterTemp + rr.FloorRadiantPanel.RadiantPanel.Heating_DeltaT / 2 > maxAttachWaterTemp Then
                            ' Room water temp exceeds max value! -> reduce the unit output!
                            Dim maxOutputWaterTemp As Measure(Of UnitTemperature) = maxAttachWaterTemp
                            ' This turns the supply cap back into the highest allowed mean
                            ' water temperature. For example, a 50 °C cap with a 10 K delta T
                            ' allows a 45 °C mean.
                            maxOutputWaterTemp -= rr.FloorRadiantPanel.RadiantPanel.Heating_DeltaT / 2
                            Dim maxOutputAtWaterTemp = CalculateMaxRoomOutputAtWaterTemp(rr, maxOutputWaterTemp)
                            roomWaterTemp = maxOutputWaterTemp
                            ' The cap can only lower the required output and never raises it.
                            ' roomWaterTemp is still set to the capped mean even when the
                            ' output is left unchanged.
                            If maxOutputAtWaterTemp < unitOutputRequired Then
                                unitOutputRequired = maxOutputAtWaterTemp
                            End If
                        End If

                        ' The surface temperature is recomputed from the possibly reduced
                        ' output, so the value stored later matches what the panel can
                        ' deliver. It replaces the value written to
                        ' Heating_RequiredSurfaceTemp earlier.
                        tsRequired = CalculateRadiantPanelSurfaceTemperature(unitOutputRequired, rr.HeatingDesignTemperature)
                    Else
                        ' Unlike the auto-supplemental branch, heat already covered by the
                        ' user's supplemental heat is taken off before the output is sized.
                        unitOutputRequired = (rr.Heatloss - rr.UserSupplementalHeat) / area
                        tsRequired = CalculateRadiantPanelSurfaceTemperature(unitOutputRequired, rr.HeatingDesignTemperature)
                        rr.FloorRadiantPanel.Heating_RequiredSurfaceTemp = tsRequired
                        If tsRequired > rr.FloorRadiantPanel.Heating_TargetSurfaceTemp Then
                            unitOutputRequired = CalculateMaxPanelOutputAtSurfaceTemp(rr.FloorRadiantPanel.Heating_TargetSurfaceTemp, rr.HeatingDesignTemperature)
                        End If
                        ' The output goes negative when user supplemental heat exceeds the
                        ' heat loss. It is floored at zero only after the target surface
                        ' temperature check.
                        If unitOutputRequired < 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then unitOutputRequired = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2

                        ' Make sure the room water temp is not too high.
                        ' If so, then reduce the panel output and repeat the calculation
                        roomWaterTemp = CalculateRoomWaterTemp(rr, unitOutputRequired)
                        Dim attachMethod As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(rr.FloorRadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)
                        Dim maxAttachWaterTemp As Measure(Of UnitTemperature) = Measure(Of UnitTemperature).Min(attachMethod.MaxWaterTemperature, proj.RadiantDesignDefaults.MaxWaterTemperature)
                        If roomWaterTemp + rr.FloorRadiantPanel.RadiantPanel.Heating_DeltaT / 2 > maxAttachWaterTemp Then
                            ' Room water temp exceeds max value! -> reduce the unit output!
                            Dim maxOutputWaterTemp As Measure(Of UnitTemperature) = maxAttachWaterTemp
                            maxOutputWaterTemp -= rr.FloorRadiantPanel.RadiantPanel.Heating_DeltaT / 2
                            Dim maxOutputAtWaterTemp = CalculateMaxRoomOutputAtWaterTemp(rr, maxOutputWaterTemp)
                            roomWaterTemp = maxOutputWaterTemp
                            If maxOutputAtWaterTemp < unitOutputRequired Then
                                unitOutputRequired = maxOutputAtWaterTemp
                            End If
                        End If
                        tsRequired = CalculateRadiantPanelSurfaceTemperature(unitOutputRequired, rr.HeatingDesignTemperature)
                    End If

                    rr.FloorRadiantPanel.Heating_RequiredSurfaceTemp = tsRequired
                    rr.FloorRadiantPanel.Heating_RequiredUnitPanelOutput = unitOutputRequired
                    ' This is the mean water temperature after any capping, not the supply
                    ' temperature.
                    rr.FloorRadiantPanel.Heating_DesignRequiredWaterTemp = roomWaterTemp
                    CalculateFloorPanelBackLoss(rr)
                End If

                ' This also runs for non-radiant rooms, where tsRequired is the design
                ' temperature and the output is zero.
                For Each a As RadiantTubingArea In rr.FloorRadiantPanel.RadiantTubingAreas
                    ' Calc Avg temps
                    Dim tubeType As Belderio.Radiant.TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(a.Circuit.TubeTypeID)
                    Dim tubeSpacing = a.Spacing
                    a.Heating_TemperatureAverageRequired = CalculateRadiantDesignWaterTemp(a.Room.FloorRadiantPanel.RadiantPanel.PanelStructure, tubeType, tubeSpacing, tsRequired, a.Room.HeatingDesignTemperature, rr.FloorCovering.Rv, unitOutputRequired)
                    ' The required mean water temperature is floored at room temperature plus
                    ' half of the floorplan's default panel delta T. For example, 20 °C and 10
                    ' K give a floor of 25 °C.
                    If rr.HeatingDesignTemperature + rr.Floorplan.DefaultRadiantPanel.Heating_DeltaT / 2 > a.Heating_TemperatureAverageRequired Then
                        a.Heating_TemperatureAverageRequired = rr.HeatingDesignTemperature + (rr.Floorplan.DefaultRadiantPanel.Heating_DeltaT / 2)
                    End If
                Next a
            Next rr
            man.Add(fp2.Manifolds())
        Next fp2
    End Sub

    ''' <summary>
    ''' Calculate only the required water temperatures but DO NOT size the pipe.
    ''' </summary>
    ''' <remarks>This gets called when a quotation is created from a project. 
    ''' We obviously dont want to change pipe sizes, etc. of the project without the
    ''' user knowing and applying it.</remarks>
    Private Sub XcalculateRequiredSurfaceTemps(ByVal proj As CADDocument)
        ' Supplies are set up once without manifolds, then rebuilt from a cleared cache with
        ' the collected manifolds.
        SetupRadiantHeatingWaterTempSupplies(proj)

        Dim man As New ManifoldCollection
        For Each fp2 As FloorplanDrawing In proj.Floorplans
            man.Add(fp2.Manifolds())
        Next fp2
        ' Need to resetup water temp supply 
        Dim rs As RadiantHeatingSystem = proj.RadiantHeatingSystem
        rs.WaterTempSupplies.ClearCachedTemps()
        SetupRadiantHeatingWaterTempSupplies(proj, man)

        For Each mr As Manifold In man
            ' Only manifolds that have circuits and still lack a supply are assigned one here.
            If mr.NumberOfCircuits > 0 AndAlso mr.WaterTemperatureSupply Is Nothing Then
                Dim newTemp As WaterTemperatureSupply = rs.WaterTempSupplies.FindWaterTempForManifold(mr, proj.RadiantDesignDefaults.DefaultHeatingFluid,
                                                                                                                              MaxCircuitsPerRadiantWaterTemp)
                ' A dummy supply is used when no supply fits the manifold, so that it still
                ' gets calculated.
                If newTemp Is Nothing Then
                    ' Manifold can not be handled up radiant settings!
                    ' Set to max radiant temp and calculate with dummy!
                    AssignDummyRadiantHeatingWaterTempSupply(mr, proj)
                Else
                    ' We found a water temp that equals or is higher!
                    mr.WaterTemperatureSupply = newTemp
                End If
            End If
        Next mr
    End Sub

    ''' <summary>
    ''' For any manifolds with a UserFlowRate assigned:
    ''' Distributes any flow assigned for a manifold here to it's 
    ''' related circuits 
    ''' </summary>
    ''' <param name="proj"></param>
    ''' <remarks></remarks>
    Public Shared Sub AutoAssignManualManifoldFlow(proj As CADDocument)
        For Each Mani As Manifold In proj.RadiantHeatingSystem.Manifolds
            ' Nothing is checked before the comparison, so manifolds without a user flow are
            ' skipped.
            If If(Mani.UserFlowRate Is Nothing, False, Mani.UserFlowRate > UnitVolumetricFlowRate.Zero) Then
                ' User entered manual flow! Now need to assign a flow rate dependent on the size of the circuit!
                Dim rate As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                Dim totalArea = Mani.Circuits.TotalAreaCovered
                For Each Crc As Circuit In Mani.Circuits
                    ' Manual manifold flow is split by each circuit's share of the covered
                    ' area. For example, 5 gpm over circuits of 300 and 200 ft² gives 3 and 2
                    ' gpm.
                    Crc.FlowRate = (Crc.TotalAreaCovered / totalArea) * Mani.UserFlowRate
                    rate += Crc.FlowRate
                Next Crc
            End If
        Next Mani
    End Sub

    ''' <summary>
    ''' Calculate the rest of the radiant / heating values after the circuits have beebn created!
    ''' </summary>
    ''' <param name="proj"></param>
    ''' <remarks>DO NOT CHANGE THE WITER TEMP GROUPS AFTER THIS POINT</remarks>
    Public Sub CalculateHeatingPart2(ByVal proj As CADDocument)

        For Each cc As Circuit In proj.RadiantHeatingSystem.CircuitsConnected
            If cc.PrimaryDesignMode = RadiantDesignMode.AutoCalculateFlow Then
                ' To do that the avg output already must have been calculated!
                ' set avg output for dT! Have to do incoming and outgoing to get the flow rate!
                Dim roomOutput As Measure(Of UnitPower) = UnitPower.Zero
                For Each ta As RadiantTubingArea In cc.TubingAreas
                    Dim area = ta.Room.FloorRadiantPanel.HeatedArea
                    ' The room backloss is split by share of heated area. For example, 200 W
                    ' over 20 m² gives 50 W to a 5 m² tubing area.
                    ta.Heating_Backloss = (ta.Room.FloorRadiantPanel.Heating_TotalBackloss / area) * ta.Area
                    roomOutput += ta.Heating_TotalRequiredPower
                Next ta
                ' The circuit delta T is the room power divided by heat capacity, density and
                ' flow. The fluid properties are always taken at 30 °C, not at the circuit's
                ' own temperature.
                Dim roomDeltaT As Measure(Of UnitTemperatureDiff) = (roomOutput / cc.Fluid.HeatCapacity(30 * UnitTemperature.Celcius) / cc.Fluid.Density(30 * UnitTemperature.Celcius)) / cc.FlowRate

                ' A circuit with zero flow gets a zero delta T instead of the result of
                ' dividing by zero flow.
                If cc.FlowRate = UnitVolumetricFlowRate.Zero Then roomDeltaT = UnitTemperatureDiff.Zero
                For Each ta As RadiantTubingArea In cc.TubingAreas
                    If ta.Heating_TemperatureAverageRequired Is Nothing Then
                        ta.Heating_TemperatureAverageRequired = ta.Room.HeatingDesignTemperature
                    End If
                    ' This shifts the mean by half the gap between the computed and the design
                    ' delta T. For example, 14 K computed against 10 K designed raises the
                    ' mean by 2 K.
                    ta.Heating_TemperatureAverageRequired += (roomDeltaT - cc.Heating_DesignDeltaT) / 2
                    ' This keeps the mean at least half the circuit delta T above room
                    ' temperature, so the return temperature never falls below room
                    ' temperature.
                    ta.Heating_TemperatureAverageRequired = Measure(Of UnitTemperature).Max(ta.Room.HeatingDesignTemperature + roomDeltaT / 2, ta.Heating_TemperatureAverageRequired)
                Next ta
            End If
        Next cc

        ' For some reason "sometimes" not all water temps found for each circuit!
        proj.RadiantHeatingSystem.WaterTempSupplies.ClearCachedTemps()
        SetupRadiantHeatingWaterTempSupplies(proj)

        ' Auto assign any manual flows from manifolds
        AutoAssignManualManifoldFlow(proj)

        For Each Crc As Circuit In proj.GetEntitiesByType(GetType(Circuit))
            ' Circuits without a manifold are skipped and keep their previous values.
            If Crc.Manifold Is Nothing Then
                ' not assigned!
                Continue For
            End If

            ' Both conditions are always evaluated, because And does not short-circuit.
            If Crc.TubingAreas.Heating_TotalRequiredOutput > UnitPower.Zero And Crc.IsRadiantHeating Then
                ' An empty tube type is replaced with the provider's default tube type.
                If Crc.TubeTypeID = String.Empty Then Crc.TubeTypeID = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType("").ID
                For Each ra As RadiantTubingArea In Crc.TubingAreas
                    ' Areas with no segments or no area get zero output and zero backloss.
                    If ra.CircuitSegments.Count > 0 And ra.Area.RawValue > 0 Then
                        Dim panelArea = ra.Room.FloorRadiantPanel.HeatedArea
                        ra.Heating_Backloss = (ra.Room.FloorRadiantPanel.Heating_TotalBackloss / panelArea) * ra.Area
                    Else
                        ra.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                        ra.Heating_Backloss = UnitPower.Zero
                    End If
                Next ra

                ' When the supply auto-calculates flow, the circuit is designed by default
                ' delta T. The exception is a circuit whose flow is still zero, which falls
                ' back to its own mode.
                Dim primaryDesignMode = Crc.DeltaTMode
                If Crc.Manifold.WaterTemperatureSupply.PrimaryDesignMode = RadiantDesignMode.AutoCalculateFlow Then
                    primaryDesignMode = CircuitDeltaTMode.DefaultDeltaT
                    If Crc.FlowRate = UnitVolumetricFlowRate.Zero Then
                        primaryDesignMode = Crc.DeltaTMode
                    End If
                End If
                Select Case primaryDesignMode
                    Case CircuitDeltaTMode.ManualDeltaT
                        AutoCalculateManualDeltaT(Crc)
                    Case CircuitDeltaTMode.ManualSupplyValveSetting
                        AutoCalculateManualValveSetting(Crc)
                    Case CircuitDeltaTMode.ManualOutputValveSetting
                        AutoCalculateOutputValveSetting(Crc)
                    Case CircuitDeltaTMode.DefaultDeltaT
                        AutoCalculateDefaultDeltaT(Crc)
                End Select
                ' Make sure Flow is greater then default flow
                Dim defaultFlow As Measure(Of UnitVolumetricFlowRate)
                Dim tubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(Crc.TubeTypeID)
                Select Case proj.RadiantDesignDefaults.MinCircuitFlowMode
                    Case CircuitMinFlowMode.MinCircuitFlow
                        defaultFlow = proj.RadiantDesignDefaults.MinCircuitFlow
                    Case CircuitMinFlowMode.VelocityCircuitFlow
                        defaultFlow = proj.RadiantDesignDefaults.MinCircuitVelocity * tubeType.CrossSectionalArea
                    Case CircuitMinFlowMode.LaminarCircuitFlow
                        Dim laminarFlow As Measure(Of UnitVolumetricFlowRate)
                        Dim e = Crc.Fluid
                        Dim f = Crc.HeadLossCalculationTemp
                        Dim g = LoopCADAddOnBase.RadiantCalculations.LaminarReynoldsNumber
                        ' From Re = ρ·v·D/μ with v = Q/A, this gives Q = μ·A·Re/(ρ·D), the
                        ' flow at the laminar Reynolds number, using fluid properties at the
                        ' headloss temperature.
                        laminarFlow = e.Viscosity(f) * tubeType.CrossSectionalArea * g / e.Density(f) / tubeType.SizeID
                        defaultFlow = laminarFlow
                End Select
                ' Note: If flow is 0, then dont do this!
                If Crc.FlowRate < defaultFlow AndAlso primaryDesignMode <> CircuitDeltaTMode.ManualOutputValveSetting Then
                    Crc.FlowRate = defaultFlow
                    AutoCalculateDefaultDeltaT(Crc)
                End If

                Crc.Heating_TotalRequiredPower = Crc.TubingAreas.Heating_TotalRequiredPower
            Else
                ' Cooling circuits keep their flow. Only their heating values are reset here.
                If Crc.IsRadiantCooling = False Then
                    Crc.FlowRate = 0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
                End If
                Crc.Heating_TotalRequiredPower = UnitPower.Zero
                Crc.Headloss = 0 * UnitPressure.Psi
                ' With no heat drawn, the outlet temperature equals the supply temperature.
                Crc.Heating_Tout = Crc.Heating_SupplyTemperature

                ' Any area, reset to not heated
                For Each ta As RadiantTubingArea In Crc.TubingAreas
                    ta.Heating_Backloss = 0 * UnitPower.Watt
                    ta.Heating_ActualUnitOutput = 0 * UnitPowerFlux.Watts_per_Square_Meter
                Next ta
                ' An unheated circuit carries no valve setting.
                Crc.ValveSetting = String.Empty
            End If
        Next Crc
        For Each fp2 As FloorplanDrawing In proj.Floorplans
            For Each rr As Room In fp2.Rooms
                ' Check how much of the room was heatable by the radiant panel!
                ' If the room has no radiant heated area, then supplementsl heating is automatically zero!
                If rr.FloorRadiantPanel.CircuitSegments.Count > 0 Then
                    Dim actualRadiantOutPut = rr.FloorRadiantPanel.RadiantTubingAreas.Heating_TotalActualOutput
                    If rr.FloorRadiantPanel.RadiantTubingAreas.Heating_TotalRequiredOutput < actualRadiantOutPut Then
                        actualRadiantOutPut = rr.FloorRadiantPanel.RadiantTubingAreas.Heating_TotalRequiredOutput
                    End If
                    Dim unitOutputActual = rr.FloorRadiantPanel.RadiantTubingAreas.Heating_UnitOutput
                    ' Supplemental heat is whatever heat loss the actual radiant output leaves
                    ' uncovered. It is floored at zero below.
                    rr.AutoSupplementalHeat = rr.Heatloss - actualRadiantOutPut
                    ' The actual surface temperature comes from the actual unit output, not
                    ' the required one.
                    rr.FloorRadiantPanel.Heating_ActualSurfaceTemp = CalculateRadiantPanelSurfaceTemperature(unitOutputActual, rr.HeatingDesignTemperature)
                    If rr.AutoSupplementalHeat.RawValue < 0 Then rr.AutoSupplementalHeat = UnitPower.Zero
                Else
                    ' Quick design uses the panel's actual output, and full design uses its
                    ' required output.
                    If rr.Document.RadiantQuickDesign Then
                        ' No supplemental for rooms that are not heated!
                        rr.AutoSupplementalHeat = rr.Heatloss + -1 * rr.FloorRadiantPanel.Heating_ActualOutput
                    Else
                        ' Supplemental heat for not heated rooms is always complete room?
                        rr.AutoSupplementalHeat = rr.Heatloss + -1 * rr.FloorRadiantPanel.Heating_RequiredPanelOutput
                    End If

                    If rr.AutoSupplementalHeat < UnitPower.Zero Then rr.AutoSupplementalHeat = UnitPower.Zero
                    ' Rooms without segments report the required surface temperature as their
                    ' actual one.
                    rr.FloorRadiantPanel.Heating_ActualSurfaceTemp = rr.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                End If
            Next rr
        Next fp2
    End Sub

#End Region

#Region "Private Methods"

    Private Sub XcalculateManifoldWaterTempFlows(proj As CADDocument)
        ' Set the flow to 0 if nothing was assigned !!only for heating!!
        For Each Crc As Circuit In proj.RadiantHeatingSystem.CircuitsConnected
            ' A flow of Nothing is set to zero so that the headloss can be computed for every
            ' connected circuit.
            If Crc.FlowRate Is Nothing Then Crc.FlowRate = UnitVolumetricFlowRate.Zero
            Crc.Headloss = CalculateCircuitHeadloss(Crc)
        Next Crc

        ' Supply flows are calculated only after every connected circuit has a flow and a
        ' headloss.
        CalculateWaterTempSupplyFlows(proj)

        ' Need to calc all manifolds (flow, delta t)
        Dim Man As New ManifoldCollection
        For Each fp As FloorplanDrawing In proj.Floorplans
            Man.Add(fp.Manifolds)
        Next fp
        For Each Mgr As Manifold In Man
            LoopCADAddOnBase.Instance().CalculateManifold(Mgr)
        Next Mgr
    End Sub

#End Region

End Class
