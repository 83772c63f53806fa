' Computes water temperatures, flow rates and per-area panel outputs for radiant floor and
' snow-melt circuits, plus a per-supply pass that sets max head loss and valve settings and then
' raises OnCalculationsComplete. Each flow routine first fixes the circuit's leaving temperature
' Heating_Tout. An output routine then evaluates each tubing area at a mean water temperature and
' derives FlowRate as total power divided by heat capacity, temperature drop and density, with
' fluid properties always taken at 30 °C. The variable-temperature path sizes the flow first, then
' iterates outputs and Tout against that fixed flow in CalculateOutputAtFlowRate. Snow-melt
' routines mirror the floor ones but use a fixed 40 °F floor on Tout and the design surface
' temperature in place of room temperature and floor covering.
Imports Belderio.Radiant
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD
Imports Belderio.Units
Imports Belderio.CAD.Document

Partial Public Class RadiantCalculations


#Region " Private Methods "

    '------------------------ Radiant Design Water Temperature Calculations ------------------------
    Private Sub CalculateRadiantWaterTemperatureSupplies(ByVal doc As CADDocument)

        ' The design is marked valid before any supply is processed, and this method never clears
        ' the flag. The event fires only after every supply has had head loss, valve settings and
        ' post-processing applied, in that order.
        doc.RadiantHeatingSystem.IsRadiantDesignValid = True

        For Each wt As WaterTemperatureSupply In doc.RadiantHeatingSystem.WaterTempSupplies
            ' Max head loss is stored first, so it is already set on the supply when
            ' UpdateValveSettings and PostProcessWaterTemperature run.
            wt.MaxHeadloss = CalculateWTMaxHeadloss(wt)
            UpdateValveSettings(wt)
            PostProcessWaterTemperature(wt)
        Next

        RaiseEvent OnCalculationsComplete(Me, Nothing)
    End Sub

    Private Sub CalculateCircuitFlowRate(circuit As Circuit)
        ' Each degree by which the supply exceeds the required supply lowers Tout by two more
        ' degrees beyond the design drop. Example: supply 120 °F, required 110 °F and a design
        ' drop of 20 °F give 120 − 20 − 2×10 = 80 °F.
        circuit.Heating_Tout = circuit.Heating_SupplyTemperature - circuit.Heating_DesignDeltaT - (circuit.Heating_SupplyTemperature - circuit.Heating_SupplyTempRequired) * 2

        ' Tout is floored at the lowest available outlet temperature. Only when that floor is not
        ' hit is the drop checked against a 5 °F minimum, in which case Tout is set to 5 °F below
        ' supply.
        If circuit.Heating_Tout < circuit.Heating_LowestAvailableTout Then
            circuit.Heating_Tout = circuit.Heating_LowestAvailableTout
        ElseIf circuit.Heating_ActualDeltaT < 5.0 * UnitTemperatureDiff.Fahernheit Then
            circuit.Heating_Tout = circuit.Heating_SupplyTemperature - 5.0 * UnitTemperatureDiff.Fahernheit
        End If

        CalculateOutputAtConstantWaterTemp(circuit)

        ' The floor is applied again after the output pass, so the Tout leaving this method is
        ' never below Heating_LowestAvailableTout.
        If circuit.Heating_Tout < circuit.Heating_LowestAvailableTout Then
            circuit.Heating_Tout = circuit.Heating_LowestAvailableTout
        End If
    End Sub

    Private Sub CalculateRadiantFlowRate(circuit As Circuit)
        ' Unlike CalculateCircuitFlowRate, Tout is simply supply minus the design drop, with the
        ' same floor and no 5 °F minimum. A 120 °F supply with a 20 °F drop gives 100 °F unless
        ' the floor is higher.
        circuit.Heating_Tout = circuit.Heating_SupplyTemperature - circuit.Heating_DesignDeltaT
        If circuit.Heating_Tout < circuit.Heating_LowestAvailableTout Then
            circuit.Heating_Tout = circuit.Heating_LowestAvailableTout
        End If
        CalculateOutputAtConstantWaterTemp(circuit)
    End Sub

    Private Sub CalculateOutputAtConstantWaterTemp(circuit As Circuit)
        Dim tubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
        ' Mean water temperature is supply minus half the actual drop. For example, 120 °F with a
        ' 20 °F drop gives 110 °F.
        Dim meanWaterTemp As Measure(Of UnitTemperature) = circuit.Heating_SupplyTemperature - circuit.Heating_ActualDeltaT / 2

        For Each ta As RadiantTubingArea In circuit.TubingAreas
            ' Only areas with at least one circuit segment and a positive area are evaluated. The
            ' rest are zeroed, backloss included, so they add nothing to the circuit totals.
            If ta.CircuitSegments.Count > 0 And ta.Area.RawValue > 0 Then
                ta.Heating_ActualUnitOutput = PanelOutputAtWaterTemp(meanWaterTemp,
                                                                     ta.Room.FloorRadiantPanel.RadiantPanel.PanelStructure,
                                                                     tubeType,
                                                                     ta.Spacing,
                                                                     ta.Room.HeatingDesignTemperature,
                                                                     ta.Room.FloorCovering.Rv)
            Else
                ta.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                ta.Heating_Backloss = UnitPower.Zero
            End If
        Next

        ' Flow is power over heat capacity times drop times density. Example: 3000 W with 4180
        ' J/(kg·K), a 10 K drop and 996 kg/m³ gives about 7.2e-5 m³/s.
        circuit.FlowRate = circuit.TubingAreas.Heating_TotalActualPower / circuit.Fluid.HeatCapacity(30 * UnitTemperature.Celcius) / circuit.Heating_ActualDeltaT / circuit.Fluid.Density(30 * UnitTemperature.Celcius)

    End Sub

    Private Sub CalculateOutputAtVariableWaterTemp(circuit As Circuit)
        Dim tubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
        ' The required average water temperature is used here because FlowRate, and so the actual
        ' drop, is only computed further down.
        Dim meanWaterTemp As Measure(Of UnitTemperature) = circuit.Heating_AverageWaterTempRequired
        Dim ta As RadiantTubingArea
        For Each ta In circuit.TubingAreas
            If ta.CircuitSegments.Count > 0 And ta.Area.RawValue > 0 Then
                ' An area whose room design temperature is above the mean water temperature gets
                ' zero output, and negative panel results are clamped to zero.
                If meanWaterTemp < ta.Room.HeatingDesignTemperature Then
                    ta.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                Else
                    ta.Heating_ActualUnitOutput = PanelOutputAtWaterTemp(meanWaterTemp,
                                                                         ta.Room.FloorRadiantPanel.RadiantPanel.PanelStructure,
                                                                         tubeType,
                                                                         ta.Spacing,
                                                                         ta.Room.HeatingDesignTemperature,
                                                                         ta.Room.FloorCovering.Rv)
                    If ta.Heating_ActualUnitOutput < UnitPowerFlux.Zero Then
                        ta.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                    End If
                End If
            End If
        Next

        ' Flow is sized on the smaller of the design drop and the gap between the required supply
        ' and the warmest room. Example: 100 °F required, a 70 °F room and a 20 °F design drop
        ' give 20 °F. At 68 °F required the gap is −2 °F, so the else branch divides by 1 °F
        ' instead.
        Dim tDiff As Measure(Of UnitTemperatureDiff) = circuit.Heating_SupplyTempRequired - circuit.TubingAreas.MaxRoomTemperature()
        Dim dtMaxReduction As Measure(Of UnitTemperatureDiff) = Measure(Of UnitTemperatureDiff).Min(tDiff, circuit.Heating_DesignDeltaT)

        If dtMaxReduction.RawValue > 0 Then
            circuit.FlowRate = circuit.TubingAreas.Heating_TotalActualPower / circuit.Fluid.HeatCapacity(30 * UnitTemperature.Celcius) / dtMaxReduction / circuit.Fluid.Density(30 * UnitTemperature.Celcius)
        Else
            circuit.FlowRate = circuit.TubingAreas.Heating_TotalActualPower / circuit.Fluid.HeatCapacity(30 * UnitTemperature.Celcius) / (1 * UnitTemperatureDiff.Fahernheit) / circuit.Fluid.Density(30 * UnitTemperature.Celcius)
        End If

        CalculateOutputAtFlowRate(circuit)
    End Sub

    Private Sub CalculateOutputAtFlowRate(circuit As Circuit)
        Dim TubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
        Dim pea As Measure(Of UnitPower)
        Dim pea2 As Measure(Of UnitPower) = Nothing

        ' With no positive flow, every area is zeroed and Tout equals supply. If the circuit has
        ' no tubing areas, Tout keeps its previous value.
        If circuit.FlowRate <= UnitVolumetricFlowRate.Zero Then
            Dim ta As RadiantTubingArea
            For Each ta In circuit.TubingAreas
                ta.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                ta.Heating_Backloss = UnitPower.Zero
                circuit.Heating_Tout = circuit.Heating_SupplyTemperature
            Next
        Else
            With circuit.Fluid
                Dim rho As Measure(Of UnitDensity) = .Density(30 * UnitTemperature.Celcius)
                Dim c As Measure(Of UnitSpecificHeat) = .HeatCapacity(30 * UnitTemperature.Celcius)
                Dim tMin As Measure(Of UnitTemperature)
                tMin = circuit.Heating_LowestAvailableTout

                ' pea is the most power the flow can carry when cooled from supply down to the
                ' lowest available outlet temperature, floored at zero.
                pea = circuit.FlowRate * rho * c * (circuit.Heating_SupplyTemperature - tMin)
                pea = Measure(Of UnitPower).Max(UnitPower.Zero, pea)

                Dim dtPrev As Measure(Of UnitTemperatureDiff)
                Dim dt As Measure(Of UnitTemperatureDiff)
                Dim i As Integer

                ' Fixed-point iteration: estimate the drop from a power guess, evaluate the panels
                ' at the resulting mean temperature, then recompute the drop from their total
                ' power. It stops once two drops differ by less than 0.005 raw units, or after 31
                ' passes.
                Do
                    i += 1

                    ' The first pass starts from the required power capped at pea. Later passes
                    ' use the actual power from the previous pass.
                    If pea2 Is Nothing Then
                        pea2 = Measure(Of UnitPower).Min(circuit.TubingAreas.Heating_TotalRequiredPower, pea)
                    Else
                        pea2 = circuit.TubingAreas.Heating_TotalActualPower
                    End If

                    If circuit.FlowRate > UnitVolumetricFlowRate.Zero Then
                        dtPrev = pea2 / c / circuit.FlowRate / rho
                    Else
                        dtPrev = UnitTemperatureDiff.Zero
                    End If

                    circuit.Heating_Tout = circuit.Heating_SupplyTemperature - dtPrev
                    ' Tout is set and clamped to tMin before Heating_ActualDeltaT is read for this
                    ' pass's mean water temperature.
                    If circuit.Heating_Tout < tMin Then
                        circuit.Heating_Tout = tMin
                    End If

                    Dim tInLoop As Measure(Of UnitTemperature) = circuit.Heating_SupplyTemperature - circuit.Heating_ActualDeltaT / 2
                    Dim ta2 As RadiantTubingArea

                    For Each ta2 In circuit.TubingAreas
                        If ta2.CircuitSegments.Count > 0 And ta2.Area.RawValue > 0 Then
                            If tInLoop < ta2.Room.HeatingDesignTemperature Then
                                ta2.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                            Else
                                ta2.Heating_ActualUnitOutput = PanelOutputAtWaterTemp(tInLoop,
                                                                                     ta2.Room.FloorRadiantPanel.RadiantPanel.PanelStructure,
                                                                                     TubeType,
                                                                                     ta2.Spacing,
                                                                                     ta2.Room.HeatingDesignTemperature,
                                                                                     ta2.Room.FloorCovering.Rv)
                                If ta2.Heating_ActualUnitOutput < UnitPowerFlux.Zero Then
                                    ta2.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                                End If
                            End If
                        Else
                            ta2.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                            ta2.Heating_Backloss = UnitPower.Zero
                        End If
                    Next

                    ' dt comes from this pass's total power and is not clamped, so the final Tout
                    ' can fall below the lowest available value. The block after the loop handles
                    ' that case.
                    dt = circuit.TubingAreas.Heating_TotalActualPower / c / circuit.FlowRate / rho
                    circuit.Heating_Tout = circuit.Heating_SupplyTemperature - dt
                Loop Until Math.Abs(dt.RawValue - dtPrev.RawValue) < 0.005 Or i > 30

                ' When Tout ends below the floor, each area with a positive area gets its share of
                ' total output times pea minus total backloss, per unit area. Example: pea 5000 W,
                ' backloss 500 W, and 3000 W of a 6000 W total over 20 m² give 3000/6000 × 4500 /
                ' 20 = 112.5 W/m².
                If circuit.Heating_Tout < circuit.Heating_LowestAvailableTout Then
                    Dim totalOutput As Measure(Of UnitPower) = circuit.TubingAreas.Heating_TotalActualOutput
                    Dim ta3 As RadiantTubingArea
                    For Each ta3 In circuit.TubingAreas
                        If ta3.Area.RawValue > 0 Then
                            ta3.Heating_ActualUnitOutput = Measure(Of UnitPowerFlux).Max(UnitPowerFlux.Zero, ta3.Heating_ActualOutput / totalOutput * (pea - circuit.TubingAreas.Heating_TotalBackloss) / ta3.Area)
                        Else
                            ta3.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                        End If
                    Next

                    ' Tout is recomputed from the rescaled total power.
                    circuit.Heating_Tout = circuit.Heating_SupplyTemperature - circuit.TubingAreas.Heating_TotalActualPower / c / circuit.FlowRate / rho
                End If
            End With
        End If

    End Sub

    Private Sub CalculateCircuitFlowRate_SnowMelt(circuit As Circuit)
        ' Same Tout rule as CalculateCircuitFlowRate, except that the floor is a fixed 40 °F
        ' instead of the circuit's lowest available outlet temperature.
        circuit.Heating_Tout = circuit.Heating_SupplyTemperature - circuit.Heating_DesignDeltaT - (circuit.Heating_SupplyTemperature - circuit.Heating_SupplyTempRequired) * 2

        If circuit.Heating_Tout < 40 * UnitTemperature.Fahernheit Then
            circuit.Heating_Tout = 40 * UnitTemperature.Fahernheit
        ElseIf circuit.Heating_ActualDeltaT < 5.0 * UnitTemperatureDiff.Fahernheit Then
            circuit.Heating_Tout = circuit.Heating_SupplyTemperature - 5.0 * UnitTemperatureDiff.Fahernheit
        End If

        CalculateSMOutputAtConstantWaterTemp(circuit)

        If circuit.Heating_Tout < 40 * UnitTemperature.Fahernheit Then
            circuit.Heating_Tout = 40 * UnitTemperature.Fahernheit
        End If
    End Sub

    Private Sub CalculateSMRadiantFlowRate(circuit As Circuit)
        ' Supply minus the design drop, floored at 40 °F, with no 5 °F minimum drop.
        circuit.Heating_Tout = circuit.Heating_SupplyTemperature - circuit.Heating_DesignDeltaT
        If circuit.Heating_Tout < 40 * UnitTemperature.Fahernheit Then
            circuit.Heating_Tout = 40 * UnitTemperature.Fahernheit
        End If
        CalculateSMOutputAtConstantWaterTemp(circuit)
    End Sub

    Private Sub CalculateSMOutputAtConstantWaterTemp(circuit As Circuit)
        Dim tubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
        Dim meanWaterTemp As Measure(Of UnitTemperature) = circuit.Heating_SupplyTemperature - circuit.Heating_ActualDeltaT / 2
        ' Snow-melt output comes from the circuit's snow-melt calculator. It is driven by the
        ' radiant area's panel structure and the design surface temperature, with no room
        ' temperature or floor covering Rv.
        Dim wtCalc As SnowMeltWaterTempCalc = SafeGetSMWaterTempCalcs(circuit)

        For Each ta As RadiantTubingArea In circuit.TubingAreas
            If ta.CircuitSegments.Count > 0 And ta.Area.RawValue > 0 Then
                ta.Heating_ActualUnitOutput = wtCalc.PanelOutputAtWaterTemp(meanWaterTemp,
                                                                     ta.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure,
                                                                     tubeType,
                                                                     ta.Spacing,
                                                                     ta.SnowMelt.DesignSurfaceTemperature)
            Else
                ta.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                ta.Heating_Backloss = UnitPower.Zero
            End If
        Next

        circuit.FlowRate = circuit.TubingAreas.Heating_TotalActualPower / circuit.Fluid.HeatCapacity(30 * UnitTemperature.Celcius) / circuit.Heating_ActualDeltaT / circuit.Fluid.Density(30 * UnitTemperature.Celcius)
    End Sub

    Private Sub CalculateSMRadiantFlowRate_old(circuit As Circuit)
        ' The calculator comes from the document's snow-melt method. Flow is sized on the design
        ' drop before CalculateSMOutputAtFlowRate is called.
        Dim wtCalcSnow As SnowMeltWaterTempCalc = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(circuit.Document).SnowMeltCalcs
        Dim tubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
        Dim meanWaterTemp As Measure(Of UnitTemperature) = circuit.Heating_AverageWaterTempRequired

        For Each ta As RadiantTubingArea In circuit.TubingAreas
            If ta.CircuitSegments.Count > 0 And ta.Area.RawValue > 0 Then
                ' Output is zeroed only when the required average water temperature is below 0 °F.
                ' Otherwise the calculator's result is stored without clamping.
                If meanWaterTemp < 0 * UnitTemperature.Fahernheit Then
                    ta.Heating_ActualUnitOutput = UnitPowerFlux.Zero
                Else
                    ta.Heating_ActualUnitOutput = wtCalcSnow.PanelOutputAtWaterTemp(meanWaterTemp,
                                                                     ta.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure,
                                                                     tubeType,
                                                                     ta.Spacing,
                                                                     ta.SnowMelt.DesignSurfaceTemperature)
                End If
            End If
        Next

        circuit.FlowRate = circuit.TubingAreas.Heating_TotalActualPower / circuit.Fluid.HeatCapacity(30 * UnitTemperature.Celcius) / circuit.Heating_DesignDeltaT / circuit.Fluid.Density(30 * UnitTemperature.Celcius)
        CalculateSMOutputAtFlowRate(circuit)
    End Sub
#End Region

End Class
