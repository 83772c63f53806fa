' Sizes quick-design radiant circuits and rolls their results up to manifolds. When quick design
' is on, PerformQuickDesignCalculations_SnowMelt drives the sequence: it runs the room pass, which
' ends by computing supplemental heat, then sizes snow-melt areas, and finally totals each
' manifold's figures. Manifolds are totalled from their quick-design panels, or from their drawn
' circuits when quick design is off. For each room, heating and cooling are solved by filling a
' parameter object, calling a PanelHeatingCalculator or PanelCoolingCalculator solver, and reading
' back flow, delta-T, unit output and surface temperature. Results are stored on each room's
' quick-design view and floor panel, and later steps read what earlier steps stored, so the call
' order matters.
#Region "Option Statements"

Option Strict On
Option Explicit On

#End Region

#Region "Imports Statements"

Imports Belderio.Radiant
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units
Imports Belderio.CAD.Document
Imports Belderio.Radiant.ISO11855
Imports Belderio.Heatloss

#End Region

Partial Public Class RadiantCalculations


    ''' <summary>
    ''' Walks every room of every floorplan. Radiant-conditioned rooms with a quick-design manifold
    ''' get per-circuit flow, headloss, actual delta-T, unit output and surface temperature for
    ''' heating and cooling. Other rooms have their flow, headloss, delta-Ts and outputs zeroed.
    ''' Area and fixed backloss are divided by NumCircuits so each solver sees one circuit, and
    ''' totals are the per-circuit result times NumCircuits. Supplemental heat is computed only
    ''' after every room is done.
    ''' </summary>
    Private Sub PerformQuickDesignCalculations_Walls(ByVal caddoc As CADDocument)
        If Not caddoc.RadiantQuickDesign Then Return
        For Each f In caddoc.Floorplans
            For Each r In f.Rooms
                ' The room is used through its IQuickDrawingDesignPanelInfo view for spacing,
                ' circuit count, available area, circuit length and the result fields.
                Dim qdp As IQuickDrawingDesignPanelInfo = r
                If r.IsRadiantConditioned And r.QuickDesignManifold IsNot Nothing Then
                    Dim fluid As Radiant.Fluid = r.QuickDesignManifold.Fluid
                    Dim tube As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(r.RadiantPanel.RadiantPanel.TubeTypeID)
                    Dim tube2 As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(r.RadiantPanel.RadiantPanel.TubeTypeID)


                    If TypeOf (r.QuickDesignManifold) Is Manifold Then
                        Dim mfold As Manifold = r.QuickDesignManifold
                    End If

                    ' Despite its name, t_supply holds the design temperature drop: the manifold's
                    ' custom value when one is set, otherwise the panel's default heating delta-T.
                    Dim t_supply As Measure(Of UnitTemperatureDiff)
                    If r.QuickDesignManifold.Heating_HasCustomDesignDeltaT Then
                        t_supply = r.QuickDesignManifold.Heating_DesignDeltaT
                    Else
                        t_supply = r.FloorRadiantPanel.RadiantPanel.Heating_DeltaT
                    End If


                    ' Share of cooling backloss that goes to the exterior, taken from the backloss
                    ' values already stored on the panel before this pass overwrites them. With no
                    ' stored backloss (a total of zero or less), all of it is treated as exterior.
                    ' Example: 30 W exterior of 120 W total gives 0.25.
                    Dim pct_asext As Double
                    If r.FloorRadiantPanel.Cooling_TotalBackloss.RawValue > 0 Then
                        pct_asext = (r.FloorRadiantPanel.Cooling_BacklossExterior / r.FloorRadiantPanel.Cooling_TotalBackloss).DimensionlessValue
                    Else
                        pct_asext = 1
                    End If

                    Dim circuitFlow As Measure(Of UnitVolumetricFlowRate)

                    ' Heating with a fixed circuit delta-T: flow is sized from the required
                    ' output, then the solver is run at that flow to find what the circuit
                    ' actually delivers.
                    If r.IsRadiantHeating And r.QuickDesignManifold.WaterTemperatureSupply.PrimaryDesignMode = RadiantDesignMode.FixedCircuitDeltaT Then

                        Select Case r.QuickDesignManifold.DeltaTMode
                            Case CircuitDeltaTMode.FixedMainsFlow
                                Dim Tin As Measure(Of UnitTemperature) = r.QuickDesignManifold.Heating_SupplyTemperature
                                Dim supplyMinusDeltaT As Measure(Of UnitTemperature) = (Tin - t_supply)
                                ' The return is supply minus the design drop, but never below room
                                ' temperature, so the sized drop shrinks when supply is low.
                                ' Example: supply 120°F, drop 20°F and room 68°F keep a 20°F drop;
                                ' supply 80°F gives a 60°F return, raised to 68°F, so the drop
                                ' becomes 12°F.
                                If supplyMinusDeltaT < r.HeatingDesignTemperature Then supplyMinusDeltaT = r.HeatingDesignTemperature
                                Dim t_supply_sized As Measure(Of UnitTemperatureDiff) = Tin - supplyMinusDeltaT
                                Dim tin_sized As Measure(Of UnitTemperature) = Tin - t_supply_sized / 2
                                Dim q_unit As Measure(Of UnitPower)
                                Dim q As Measure(Of UnitVolumetricFlowRate)


                                ' The mean water temperature used for sizing is the higher of the
                                ' panel's required water temperature and room temperature plus
                                ' half the sized drop.
                                tin_sized = Measure(Of UnitTemperature).Max(r.FloorRadiantPanel.Heating_DesignRequiredWaterTemp, r.HeatingDesignTemperature + t_supply_sized / 2)
                                ' Panel output per unit area at that mean water temperature, times
                                ' one circuit's share of the available area, gives one circuit's
                                ' room output.
                                q_unit = PanelOutputAtWaterTemp(tin_sized, r.FloorRadiantPanel.RadiantPanel.PanelStructure, tube2, qdp.Spacing, r.HeatingDesignTemperature, r.FloorCovering.Rv) * qdp.AvailableCircuitArea / qdp.NumCircuits
                                ' Flow per circuit comes from Q = m·cp·ΔT. The circuit's output
                                ' plus its share of the fixed backloss is divided by heat capacity
                                ' and the sized drop, then by density to turn mass flow into
                                ' volume flow. Fluid properties are taken at
                                ' PanelHeatingCalculator.FluidReferenceTemp.
                                q = (((q_unit + r.FloorRadiantPanel.Heating_TotalBackloss / qdp.NumCircuits) / fluid.HeatCapacity(PanelHeatingCalculator.FluidReferenceTemp)) / t_supply_sized) / fluid.Density(PanelHeatingCalculator.FluidReferenceTemp)

                                ' Flow is floored at 0.1 US gpm per circuit, whatever the computed
                                ' load.
                                If q < 0.1 * UnitVolumetricFlowRate.USGPM Then q = 0.1 * UnitVolumetricFlowRate.USGPM
                                Dim mparam As New PanelHeatingModelParams
                                With mparam

                                    .Area = qdp.AvailableCircuitArea / qdp.NumCircuits
                                    .Backloss_Fixed = r.FloorRadiantPanel.Heating_TotalBackloss / qdp.NumCircuits
                                    .CoveringRV = r.FloorCovering.Rv
                                    .Fluid = fluid
                                    .PanelStructure = r.FloorRadiantPanel.RadiantPanel.PanelStructure
                                    .Spacing = qdp.Spacing
                                    .Troom = r.HeatingDesignTemperature
                                    .Tin = Tin
                                    .Flow = q
                                    .DeltaT = t_supply
                                    .TubeType = tube
                                End With
                                ' SolveTout_Q works on mparam. It receives the real supply
                                ' temperature, the sized flow and the unsized design drop. Flow,
                                ' DeltaT, Qroom_unit and SurfaceTemperature are then read back
                                ' from mparam as the circuit's actual operating point.
                                PanelHeatingCalculator.SolveTout_Q(mparam)
                                qdp.TotalFlowRate = mparam.Flow * qdp.NumCircuits
                                qdp.Heating_ActualDeltaT = mparam.DeltaT
                                r.FloorRadiantPanel.Heating_QDActualUnitOutput = mparam.Qroom_unit
                                r.FloorRadiantPanel.Heating_ActualSurfaceTemp = mparam.SurfaceTemperature
                                circuitFlow = mparam.Flow

                            Case CircuitDeltaTMode.VariedMainsFlow
                                Dim Tin As Measure(Of UnitTemperature) = r.QuickDesignManifold.Heating_SupplyTemperature
                                ' The return is mirrored about the required water temperature so
                                ' that supply and return average to it, again not below room
                                ' temperature. Example: supply 120°F and required 100°F give an
                                ' 80°F return and a 40°F drop. With required 90°F and room 68°F,
                                ' the 60°F return is raised to 68°F, giving a 52°F drop and a 94°F
                                ' mean.
                                Dim t_return As Measure(Of UnitTemperature) = 2 * r.FloorRadiantPanel.Heating_DesignRequiredWaterTemp - Tin
                                If t_return < r.HeatingDesignTemperature Then t_return = r.HeatingDesignTemperature
                                Dim t_supply_sized As Measure(Of UnitTemperatureDiff) = Tin - t_return
                                Dim tin_sized As Measure(Of UnitTemperature) = Tin - t_supply_sized / 2
                                Dim q_unit As Measure(Of UnitPower)
                                Dim q As Measure(Of UnitVolumetricFlowRate)

                                ' Here the mean used for output is Tin minus half the sized drop,
                                ' which equals the required water temperature unless the
                                ' room-temperature floor was applied.
                                q_unit = PanelOutputAtWaterTemp(tin_sized, r.FloorRadiantPanel.RadiantPanel.PanelStructure, tube2, qdp.Spacing, r.HeatingDesignTemperature, r.FloorCovering.Rv) * qdp.AvailableCircuitArea / qdp.NumCircuits
                                q = (((q_unit + r.FloorRadiantPanel.Heating_TotalBackloss / qdp.NumCircuits) / fluid.HeatCapacity(PanelHeatingCalculator.FluidReferenceTemp)) / t_supply_sized) / fluid.Density(PanelHeatingCalculator.FluidReferenceTemp)

                                If q < 0.1 * UnitVolumetricFlowRate.USGPM Then q = 0.1 * UnitVolumetricFlowRate.USGPM
                                Dim mparam As New PanelHeatingModelParams
                                With mparam

                                    .Area = qdp.AvailableCircuitArea / qdp.NumCircuits
                                    .Backloss_Fixed = r.FloorRadiantPanel.Heating_TotalBackloss / qdp.NumCircuits
                                    .CoveringRV = r.FloorCovering.Rv
                                    .Fluid = fluid
                                    .PanelStructure = r.FloorRadiantPanel.RadiantPanel.PanelStructure
                                    .Spacing = qdp.Spacing
                                    .Troom = r.HeatingDesignTemperature
                                    .Tin = Tin
                                    .Flow = q
                                    .DeltaT = t_supply
                                    .TubeType = tube
                                End With
                                PanelHeatingCalculator.SolveTout_Q(mparam)
                                qdp.TotalFlowRate = mparam.Flow * qdp.NumCircuits
                                qdp.Heating_ActualDeltaT = mparam.DeltaT
                                r.FloorRadiantPanel.Heating_QDActualUnitOutput = mparam.Qroom_unit
                                r.FloorRadiantPanel.Heating_ActualSurfaceTemp = mparam.SurfaceTemperature
                                circuitFlow = mparam.Flow
                        End Select


                        ' Cooling in the same room reuses the flow just sized for heating, as
                        ' TotalFlowRate / NumCircuits, so this block must follow the heating
                        ' solve.
                        If r.IsRadiantCooling Then

                            Dim mparam As New ISO11855.FloorCalculations
                            ' KH comes from the ISO 11855 floor calculation for this panel
                            ' structure, tube, spacing and covering resistance.
                            Dim KH As Measure(Of UnitUValue) = mparam.KH_Cooling(r.FloorRadiantPanel.RadiantPanel.PanelStructure, tube, qdp.Spacing, r.FloorCovering.Rv)
                            Dim tRoom As Measure(Of UnitTemperature) = r.CoolingDesignTemperature

                            Dim cparam As New PanelCoolingModelParams
                            cparam.Troom = tRoom
                            cparam.KH = KH
                            cparam.Area = qdp.AvailableCircuitArea / qdp.NumCircuits
                            cparam.Tin = r.QuickDesignManifold.Cooling_SupplyTemperature
                            cparam.Fluid = r.QuickDesignManifold.Fluid
                            ' In cooling, backloss is a fraction of output rather than a fixed
                            ' amount; the room's percent is divided by 100.
                            cparam.Backloss_Fraction = r.Cooling_BacklossPercent / 100
                            cparam.Flow = qdp.TotalFlowRate / qdp.NumCircuits
                            PanelCoolingCalculator.SolveTout_Q(cparam)


                            qdp.Cooling_ActualDeltaT = cparam.DeltaT
                            r.FloorRadiantPanel.Cooling_QDActualUnitOutput = cparam.Qroom_unit
                            r.FloorRadiantPanel.Cooling_AverageSurfaceTemp = cparam.SurfaceTemperature
                            ' The solver's backloss is per circuit. It is scaled back to the room
                            ' by NumCircuits and split into exterior and interior parts by
                            ' pct_asext.
                            r.FloorRadiantPanel.Cooling_BacklossExterior = cparam.Qback * pct_asext * qdp.NumCircuits
                            r.FloorRadiantPanel.Cooling_BacklossInteriors = cparam.Qback * (1 - pct_asext) * qdp.NumCircuits

                        End If

                    End If


                    ' Cooling with fixed mains flow sizes flow from the cooling design: the target
                    ' return is supply plus the design delta-T, and SolveFlow_Q_DeltaT finds the
                    ' per-circuit flow that meets it. The TotalFlowRate set here is what the
                    ' heating path below reads.
                    If r.IsRadiantCooling And r.QuickDesignManifold.WaterTemperatureSupply.PrimaryDesignMode = RadiantDesignMode.FixedMainsFlow Then

                        Dim mparam As New ISO11855.FloorCalculations
                        Dim KH As Measure(Of UnitUValue) = mparam.KH_Cooling(r.FloorRadiantPanel.RadiantPanel.PanelStructure, tube, qdp.Spacing, r.FloorCovering.Rv)
                        Dim tRoom As Measure(Of UnitTemperature) = r.CoolingDesignTemperature

                        Dim cparam As New PanelCoolingModelParams
                        cparam.Troom = tRoom
                        cparam.KH = KH
                        cparam.Area = qdp.AvailableCircuitArea / qdp.NumCircuits
                        cparam.Tin = r.QuickDesignManifold.Cooling_SupplyTemperature
                        ' Return water is warmer than supply in cooling, so the design delta-T is
                        ' added. Example: a 60°F supply with an 8°F delta-T targets a 68°F return.
                        cparam.Tout = cparam.Tin + r.QuickDesignManifold.Cooling_DesignDeltaT
                        cparam.Fluid = r.QuickDesignManifold.Fluid
                        cparam.Backloss_Fraction = r.Cooling_BacklossPercent / 100
                        PanelCoolingCalculator.SolveFlow_Q_DeltaT(cparam)
                        qdp.TotalFlowRate = cparam.Flow * qdp.NumCircuits
                        qdp.Cooling_ActualDeltaT = cparam.DeltaT
                        r.FloorRadiantPanel.Cooling_QDActualUnitOutput = cparam.Qroom_unit
                        r.FloorRadiantPanel.Cooling_AverageSurfaceTemp = cparam.SurfaceTemperature
                        r.FloorRadiantPanel.Cooling_BacklossExterior = cparam.Qback * pct_asext * qdp.NumCircuits
                        r.FloorRadiantPanel.Cooling_BacklossInteriors = cparam.Qback * (1 - pct_asext) * qdp.NumCircuits
                        circuitFlow = cparam.Flow

                    End If


                    ' For heating outside fixed-circuit-delta-T mode, flow is not sized. The
                    ' circuit flow is whatever TotalFlowRate already holds, either set by the
                    ' cooling block above or kept from earlier.
                    If r.IsRadiantHeating And r.QuickDesignManifold.WaterTemperatureSupply.PrimaryDesignMode <> RadiantDesignMode.FixedCircuitDeltaT Then circuitFlow = qdp.TotalFlowRate / qdp.NumCircuits
                    ' Headloss uses the circuit flow chosen by whichever branch ran, over the full
                    ' circuit length, at the manifold's headloss calculation temperature.
                    qdp.MaxCircuitHeadloss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(tube, qdp.CircuitLength, circuitFlow, r.QuickDesignManifold.HeadLossCalculationTemp, fluid)

                    ' Heating at a given flow: the solver finds delta-T, output and surface
                    ' temperature, and TotalFlowRate is left as it was.
                    If r.IsRadiantHeating And r.QuickDesignManifold.WaterTemperatureSupply.PrimaryDesignMode <> RadiantDesignMode.FixedCircuitDeltaT Then

                        Dim Tin As Measure(Of UnitTemperature) = r.QuickDesignManifold.Heating_SupplyTemperature

                        Dim mparam As New PanelHeatingModelParams

                        With mparam

                            .Area = qdp.AvailableCircuitArea / qdp.NumCircuits
                            .Backloss_Fixed = r.FloorRadiantPanel.Heating_TotalBackloss / qdp.NumCircuits
                            .CoveringRV = r.FloorCovering.Rv
                            .Fluid = fluid
                            .PanelStructure = r.FloorRadiantPanel.RadiantPanel.PanelStructure
                            .Spacing = qdp.Spacing
                            .Troom = r.HeatingDesignTemperature
                            .Tin = Tin
                            .Flow = qdp.TotalFlowRate / qdp.NumCircuits
                            .DeltaT = t_supply
                            .TubeType = tube
                        End With

                        PanelHeatingCalculator.SolveTout_Q(mparam)

                        qdp.Heating_ActualDeltaT = mparam.DeltaT
                        r.FloorRadiantPanel.Heating_QDActualUnitOutput = mparam.Qroom_unit

                        r.FloorRadiantPanel.Heating_ActualSurfaceTemp = mparam.SurfaceTemperature

                    ElseIf r.IsRadiantHeating = False Then
                        ' Rooms without heating get zero heating delta-T and output. Heating in
                        ' fixed-circuit-delta-T mode was handled above and falls through both
                        ' branches here.
                        qdp.Heating_ActualDeltaT = UnitTemperatureDiff.Zero
                        r.FloorRadiantPanel.Heating_QDActualUnitOutput = UnitPowerFlux.Zero

                    End If
                Else
                    ' Rooms that are not radiant-conditioned or lack a quick-design manifold have
                    ' flow, headloss, delta-Ts and outputs cleared. Their surface temperatures and
                    ' backloss values are left unchanged.
                    qdp.Cooling_ActualDeltaT = UnitTemperatureDiff.Zero

                    qdp.TotalFlowRate = UnitVolumetricFlowRate.Zero

                    qdp.MaxCircuitHeadloss = UnitPressure.Zero
                    qdp.Heating_ActualDeltaT = UnitTemperatureDiff.Zero

                    r.FloorRadiantPanel.Cooling_QDActualUnitOutput = UnitPowerFlux.Zero
                    r.FloorRadiantPanel.Heating_QDActualUnitOutput = UnitPowerFlux.Zero

                End If

            Next


        Next
        ' Runs after all rooms, so it sees every room's final heating output.
        PerformQuickDesignCalculations_SupplementalHeat(caddoc)

    End Sub

    ''' <summary>
    ''' Supplemental heat is the room heat loss not covered by the floor panel's actual heating
    ''' output, never negative. Example: a 5000 W loss with 3500 W output gives 1500 W; with 6000 W
    ''' output it gives 0. Every room is processed, whether conditioned or not.
    ''' </summary>
    Private Sub PerformQuickDesignCalculations_SupplementalHeat(ByVal caddoc As CADDocument)
        If Not caddoc.RadiantQuickDesign Then Return
        For Each f In caddoc.Floorplans
            For Each r In f.Rooms
                r.AutoSupplementalHeat = r.Heatloss + -1 * r.FloorRadiantPanel.Heating_ActualOutput
                If r.AutoSupplementalHeat < UnitPower.Zero Then r.AutoSupplementalHeat = UnitPower.Zero
            Next
        Next
    End Sub


    ''' <summary>
    ''' Entry point for the whole pass. With quick design on, rooms (and through them supplemental
    ''' heat) are solved first and snow-melt areas are sized next. Manifolds are totalled in either
    ''' mode.
    ''' </summary>
    Private Sub PerformQuickDesignCalculations_SnowMelt(ByVal caddoc As CADDocument)

        If caddoc.RadiantQuickDesign Then
            PerformQuickDesignCalculations_Walls(caddoc)

            For Each f In caddoc.Floorplans
                For Each r In f.SnowMeltAreas
                    Dim qdp As IQuickDrawingDesignPanelInfo = r
                    If r.QuickDesignManifold IsNot Nothing Then


                        ' Here t_supply is the supply temperature itself, and t_supply_delta is
                        ' the design drop, taken from the manifold's custom value or the panel's
                        ' default.
                        Dim t_supply As Measure(Of UnitTemperature) = r.QuickDesignManifold.Heating_SupplyTemperature
                        Dim t_supply_delta As Measure(Of UnitTemperatureDiff)

                        If r.QuickDesignManifold.Heating_HasCustomDesignDeltaT Then
                            t_supply_delta = r.QuickDesignManifold.Heating_DesignDeltaT
                        Else
                            t_supply_delta = r.RadiantPanel.RadiantPanel.Heating_DeltaT
                        End If

                        Dim t_return As Measure(Of UnitTemperature)
                        If r.QuickDesignManifold.DeltaTMode = CircuitDeltaTMode.FixedMainsFlow Then
                            t_return = t_supply - t_supply_delta
                        Else
                            ' With fixed mains flow, the return is supply minus the drop.
                            ' Otherwise it is lowered further by twice the margin between supply
                            ' and the area's required supply temperature. Example: 120°F supply,
                            ' 20°F drop and 110°F required give 120 − 20 − 20 = 80°F.
                            t_return = t_supply - t_supply_delta - (t_supply - r.SnowMeltPanel.RequiredSupplyWaterTemp) * 2
                        End If
                        ' The return never goes below the 40°F floor set here, which narrows the
                        ' drop when supply is low.
                        If t_return < 40 * UnitTemperatureDiff.Fahernheit Then t_return = 40 * UnitTemperatureDiff.Fahernheit


                        Dim t_delta As Measure(Of UnitTemperatureDiff) = t_supply - t_return
                        ' The delta-T reported for the area is supply minus the possibly floored
                        ' return.
                        qdp.Heating_ActualDeltaT = t_delta

                        Dim fluid As Radiant.Fluid
                        ' Fluid comes from the manifold's water temperature supply when one is
                        ' present, otherwise from the document's default snow-melt fluid.
                        If r.QuickDesignManifold.WaterTemperatureSupply IsNot Nothing Then
                            fluid = r.QuickDesignManifold.WaterTemperatureSupply.Fluid
                        Else
                            fluid = caddoc.RadiantDesignDefaults.DefaultSnowMeltFluid
                        End If

                        ' The mean water temperature is used only as the temperature for the
                        ' headloss calculation.
                        Dim t_flow As Measure(Of UnitTemperature) = t_supply - t_delta / 2

                        Dim q As Measure(Of UnitVolumetricFlowRate)
                        If qdp.Heating_TotalRadiantLoad IsNot Nothing Then
                            ' Per-circuit flow is the area's total radiant load split over the
                            ' circuits, divided by heat capacity and delta-T, then by density.
                            ' Fluid properties are taken at 30°C.
                            q = (((qdp.Heating_TotalRadiantLoad / qdp.NumCircuits) / fluid.HeatCapacity(30 * UnitTemperature.Celcius)) / t_delta) / fluid.Density(30 * UnitTemperature.Celcius)

                            qdp.TotalFlowRate = q * qdp.NumCircuits
                            Dim tube As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(r.RadiantPanel.RadiantPanel.TubeTypeID)
                            qdp.MaxCircuitHeadloss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(tube, qdp.CircuitLength, q, t_flow, fluid)


                        Else
                            ' Without a radiant load, flow and headloss are set to zero.
                            qdp.TotalFlowRate = 0 * UnitVolumetricFlowRate.USGPM
                            qdp.MaxCircuitHeadloss = 0 * UnitPressure.Psi
                        End If
                    Else
                        ' Snow-melt areas without a quick-design manifold get zero flow and
                        ' headloss.
                        qdp.MaxCircuitHeadloss = 0 * UnitPressure.Psi
                        qdp.TotalFlowRate = 0 * UnitVolumetricFlowRate.USGPM

                    End If


                Next

            Next
        End If


        ' Manifold totals are rebuilt from the per-panel results stored above when quick design is
        ' on, or from drawn circuits otherwise, so this loop must run last.
        For Each f In caddoc.Floorplans
            For Each r In f.Manifolds
                If caddoc.RadiantQuickDesign Then
                    Dim circuits As QuickDrawingPanelCollection = r.QDPanels

                    r.MaxCircuitHeadloss = circuits.MaxHeadloss
                    r.FlowRate = circuits.TotalFlow
                    r.Heating_MaxDeltaT = circuits.Heating_MaxDeltaT
                    r.Heating_TotalLoad = circuits.Heating_TotalLoad
                    r.Cooling_MaxDeltaT = circuits.Cooling_MaxDeltaT
                    r.Cooling_TotalLoad = circuits.Cooling_TotalLoad
                Else
                    r.Heating_MaxDeltaT = r.Circuits.MaxDeltaT
                    r.Cooling_MaxDeltaT = r.Circuits.Cooling_MaxDeltaT
                    r.MaxCircuitHeadloss = r.Circuits.MaxHeadloss
                    r.FlowRate = r.Circuits.TotalFlow
                    r.Heating_TotalLoad = r.Circuits.TotalLoad
                    r.Cooling_TotalLoad = r.Circuits.Cooling_TotalLoad
                End If

            Next
        Next

    End Sub

End Class
