' Sizes radiant floor cooling in two passes over a project and writes every result back onto the
' rooms, floor panels, tubing areas and circuits. CalculateCoolingPart1 works room by room. It
' finds the unit output each room needs and caps it by the minimum surface temperature. It then
' finds the supply temperature, which is floored at the dew-point limit, and splits the floor
' backloss. CalculateCoolingPart2 then solves each active circuit's hydronic model, either with a
' fixed flow or for a flow, and enforces a minimum flow. It spreads the circuit's output and
' backloss back over its tubing areas, then settles each room's supplemental load and surface
' temperature. Part 2 rescales the backloss split that Part 1 stores, so Part 1 must run first.
Imports Belderio.CAD.Document
Imports Belderio.Units
Imports Belderio.Radiant
Imports Belderio.Radiant.ISO11855
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss

Public Class CoolingCalculations

    Public Sub New()

    End Sub

    Public Sub UpdateModel(model As RadiantModel.RadiantModelHVACSystem)
        Return
    End Sub

    ''' <summary>
    ''' Area-weighted mean design room temperature over the circuit's cooled areas. The sum is built
    ''' from room-minus-supply differences and the supply is added back, so only temperature
    ''' differences are multiplied by weights. For example, with supply 16 °C and rooms at 24 °C on
    ''' 10 m² and 26 °C on 30 m², the differences 8 and 10 average to 9.5, giving 25.5 °C.
    ''' </summary>
    Public Function AverageCircuitRoomTemp(circuit As Circuit) As Measure(Of UnitTemperature)
        'weight average the design room temps for this circuit instance
        Dim totalArea As Double = circuit.TubingAreas.CooledAreas.TotalArea.ConvertTo(UnitArea.Meters2)
        Dim avgTempRoom As Double
        For Each tempArea In circuit.TubingAreas.CooledAreas
            ' A room with no cooling design temperature adds nothing to the sum while its area
            ' stays in totalArea, so it pulls the result toward the supply temperature.
            If tempArea.Room.CoolingDesignTemperature IsNot Nothing Then
                avgTempRoom += (tempArea.Room.CoolingDesignTemperature - circuit.Cooling_SupplyTemperature).ConvertTo(UnitTemperatureDiff.Celcius) * tempArea.Area.ConvertTo(UnitArea.Meters2) / totalArea
            End If
        Next
        Return avgTempRoom * UnitTemperatureDiff.Celcius + circuit.Cooling_SupplyTemperature
    End Function

    ''' <summary>
    ''' Area-weighted mean of the cooling KH of each cooled area. Each KH comes from the area's
    ''' panel structure, its circuit's tube type, its own spacing and its room's floor covering Rv.
    ''' With no cooled areas the loop never runs and the result is zero.
    ''' </summary>
    Public Function AverageCircuitKH(circuit As Circuit) As Measure(Of UnitUValue)
        Dim KH As Measure(Of UnitUValue) = 0 * UnitUValue.U
        Dim totaluArea As Measure(Of UnitArea) = circuit.TubingAreas.CooledAreas.TotalArea
        For Each tempArea In circuit.TubingAreas.CooledAreas
            Dim calc As New Radiant.ISO11855.FloorCalculations
            Dim tubetype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tempArea.Circuit.TubeTypeID)
            Dim UA As Measure(Of UnitUValue) = calc.KH_Cooling(tempArea.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure, tubetype, tempArea.Spacing, tempArea.Room.FloorCovering.Rv)
            ' Each area contributes KH times its share of the cooled area, so the shares sum to
            ' one when the areas make up the total.
            KH += UA * tempArea.Area / totaluArea
        Next
        Return KH
    End Function

    ''' <summary>
    ''' Area-weighted backloss percent over all tubing areas, including those that are not cooled.
    ''' The result stays in percent, which is why callers divide it by 100. For example, 10% on 20
    ''' m² and 20% on 60 m² of an 80 m² circuit gives 2.5 + 15 = 17.5.
    ''' </summary>
    Public Function AverageBacklossFraction(circuit As Circuit) As Double
        Dim totalArea As Measure(Of UnitArea) = circuit.TubingAreas.TotalArea
        Dim totalFraction As Double
        For Each tempArea In circuit.TubingAreas
            Dim percent As Double = tempArea.Room.Cooling_BacklossPercent
            totalFraction += percent * (tempArea.Area / totalArea).DimensionlessValue
        Next
        Return totalFraction
    End Function

    ''' <summary>
    ''' First pass, done per room: sets each radiant-cooled room's required unit output, water
    ''' temperature and per-area supply temperatures, then its backloss split. Rooms without radiant
    ''' cooling get zero output and carry their whole load as supplemental.
    ''' </summary>
    Public Sub CalculateCoolingPart1(project As CADDocument)
        project.RadiantDesignDefaults.Cooling_DefaultDesignUnitLoad = project.DesignSettings.UnitLoadCooling

        For Each drawing As FloorplanDrawing In project.Floorplans
            For Each room In drawing.Rooms
                If room.IsRadiantCooling Then
                    '--Step 1: Calculate the UNIT OUTPUT needed to make the RoomLoad----------
                    'This is used for calculating the circuit output still.
                    room.FloorRadiantPanel.Cooling_RequiredUnitOutput = room.ManualCoolingLossTotal / room.FloorRadiantPanel.HeatedArea
                    room.FloorRadiantPanel.Cooling_MaxRequiredUnitOutput = room.FloorRadiantPanel.Cooling_RequiredUnitOutput
                    Dim IgnoreUserSurfaceTemp As Boolean = False
                    Dim unitOutputCooling = room.FloorRadiantPanel.Cooling_RequiredUnitOutput
                    Dim deltaTcooling = project.RadiantDesignDefaults.Cooling_DefaultDeltaT
                    Dim tubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(room.FloorRadiantPanel.RadiantPanel.TubeTypeID)
                    Dim tempRoom = room.CoolingDesignTemperature
                    ' The project's above-grade cooling temperature stands in when the room has no
                    ' design temperature of its own.
                    If tempRoom Is Nothing Then tempRoom = project.DesignSettings.RoomCoolingTempAboveGrade
                    'The maximum output is also limited by the minimum surface temp (the project's where the room has none).
                    'Also if unit output is negative, set it to 0 or else the calcs will go overboard :
                    Dim UnitLoadMaxFromMinSurfaceTemp = MaxLoadCoolingFromSurfaceTemp(If(room.FloorRadiantPanel.Cooling_MinSurfaceTemp, project.RadiantDesignDefaults.MinCoolingFloorSurfaceTemp), tempRoom)
                    ' Capping the flux at what the minimum surface temperature allows keeps the
                    ' floor from being driven colder than that limit.
                    If UnitLoadMaxFromMinSurfaceTemp < unitOutputCooling Then unitOutputCooling = UnitLoadMaxFromMinSurfaceTemp
                    ' A negative flux would send the supply-temperature formula below into
                    ' nonsense values, so it is clamped to zero.
                    ' CoolingCircuitSupplyTempFromUnitLoad then simply returns the room
                    ' temperature.
                    If unitOutputCooling < UnitPowerFlux.Zero Then unitOutputCooling = UnitPowerFlux.Zero

                    ' Despite its name, deltaT holds the supply water temperature needed for the
                    ' capped flux, computed with the panel's average tube spacing.
                    Dim deltaT As Measure(Of UnitTemperature) = Me.CoolingCircuitSupplyTempFromUnitLoad(unitOutputCooling, tempRoom, deltaTcooling, room.FloorRadiantPanel.RadiantPanel.PanelStructure, room.FloorRadiantPanel.TubeSpacingAverage, tubeType, room.FloorCovering.Rv)

                    ' When the needed supply is colder than the dew-point floor, the water is held
                    ' at the floor and the unit output is recomputed at that temperature. The
                    ' result is lower than requested, and the shortfall later shows up as
                    ' supplemental load.
                    If deltaT < MinSupplyTemp(project) Or IgnoreUserSurfaceTemp Then
                        room.FloorRadiantPanel.Cooling_RequiredWaterTemperature = MinSupplyTemp(project)
                        room.FloorRadiantPanel.Cooling_RequiredUnitOutput = Me.CoolingCircuitUnitOutputFromSupplyTemp(room.FloorRadiantPanel.Cooling_RequiredWaterTemperature, tempRoom, deltaTcooling, room.FloorRadiantPanel.RadiantPanel.PanelStructure, room.FloorRadiantPanel.TubeSpacingAverage, tubeType, room.FloorCovering.Rv)
                    Else
                        room.FloorRadiantPanel.Cooling_RequiredWaterTemperature = deltaT
                        room.FloorRadiantPanel.Cooling_RequiredUnitOutput = unitOutputCooling
                    End If
                    ' Each tubing area gets its own required supply temperature from its circuit's
                    ' tube type and its own spacing. The same capped flux and the same dew-point
                    ' floor apply to every area.
                    For Each tempArea In room.FloorRadiantPanel.RadiantTubingAreas
                        'Need to know if we are ignoring surface temp limit or not. Otherwise don't set required flow to below the min surface temp !
                        tubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tempArea.Circuit.TubeTypeID)
                        Dim spacing = tempArea.Spacing
                        tempArea.Cooling_SupplyTempRequired = CoolingCircuitSupplyTempFromUnitLoad(unitOutputCooling, tempRoom, deltaTcooling, room.FloorRadiantPanel.RadiantPanel.PanelStructure, tempArea.Spacing, tubeType, room.FloorCovering.Rv)
                        If tempArea.Cooling_SupplyTempRequired < MinSupplyTemp(project) Or IgnoreUserSurfaceTemp Then
                            tempArea.Cooling_SupplyTempRequired = MinSupplyTemp(project)
                        End If
                    Next

                    ' Runs last because it splits the backloss from the panel's required output,
                    ' after the outputs above are settled.
                    CalculateFloorLoss(room)
                Else
                    ' In a room without radiant cooling, the water and surface temperatures are
                    ' set equal to the room temperature, so no output is implied. The whole manual
                    ' load becomes supplemental.
                    room.FloorRadiantPanel.Cooling_RequiredUnitOutput = UnitPowerFlux.Zero
                    room.FloorRadiantPanel.Cooling_RequiredWaterTemperature = room.CoolingDesignTemperature
                    room.FloorRadiantPanel.Cooling_RequiredUnitOutput = UnitPowerFlux.Zero
                    room.FloorRadiantPanel.Cooling_AverageSurfaceTemp = room.CoolingDesignTemperature
                    room.FloorRadiantPanel.Cooling_BacklossExterior = UnitPower.Zero
                    room.FloorRadiantPanel.Cooling_BacklossInteriors = UnitPower.Zero
                    room.Cooling_Supplemental = room.ManualCoolingLossTotal
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Second pass: solves each circuit, then reconciles each room's delivered output, backloss and
    ''' supplemental load. Manifold flows are assigned first, before any circuit is solved.
    ''' </summary>
    Public Sub CalculateCoolingPart2(proj As CADDocument)
        RadiantCalculations.AutoAssignManualManifoldFlow(proj)

        'Calculate the required output of each circuit.
        For Each circuit As Circuit In proj.GetEntitiesByType(GetType(Circuit))
            ' Only circuits on a manifold, with positive required output and radiant cooling, are
            ' solved. The others are reset to zero output, with the outlet temperature equal to
            ' the supply.
            If circuit.Manifold IsNot Nothing Then
                If circuit.TubingAreas.Cooling_TotalRequiredOutput > UnitPower.Zero And circuit.IsRadiantCooling Then
                    ' An empty tube type ID is replaced by the provider's default type, so the KH
                    ' lookups below always have a tube type.
                    If circuit.TubeTypeID = String.Empty Then
                        circuit.TubeTypeID = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType("").ID
                    End If
                    ' All tubing areas are visited here, not only the cooled ones, so areas
                    ' without segments or area still get zeroed values.
                    For Each tempArea In circuit.TubingAreas 'don't use cooled areas !!!!!
                        If tempArea.CircuitSegments.Count > 0 And tempArea.Area.RawValue > 0 Then
                            Dim roomExposedArea As Measure(Of UnitArea) = tempArea.Room.FloorRadiantPanel.HeatedArea
                            ' The room's total backloss is prorated by area: 300 W over a 50 m²
                            ' heated area gives 120 W for a 20 m² tubing area.
                            tempArea.Cooling_Backloss = tempArea.Room.FloorRadiantPanel.Cooling_TotalBackloss / roomExposedArea * tempArea.Area
                        Else
                            tempArea.Cooling_ActualUnitOutput = UnitPowerFlux.Zero
                            tempArea.Cooling_Backloss = UnitPower.Zero
                        End If
                    Next

                    Dim circuitdeltaTmode As CircuitDeltaTMode
                    ' With absolute temperatures, the current flow is kept and the outlet
                    ' temperature and output are solved. Otherwise the design delta T is imposed
                    ' and the flow is solved for.
                    If circuit.Manifold.WaterTemperatureSupply.PrimaryDesignMode = RadiantDesignMode.AbsoluteTemperatures Then
                        circuitdeltaTmode = CircuitDeltaTMode.SupplyAndOutput
                        CalculateHydronicCircuitDeltaT_Tin_Tout_Qin_Qout(circuit)
                    Else
                        circuitdeltaTmode = CircuitDeltaTMode.DeltaTAndFlow
                        CalculateHydronicCircuitDeltaT_Q_Flow_Model(circuit)
                    End If

                    'also check if the flow is below the min velocity:
                    Dim tubetype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
                    Dim minflow As Measure(Of UnitVolumetricFlowRate)
                    ' The minimum flow is set by a fixed rate, by a minimum velocity times the
                    ' tube's cross-section, or by a Reynolds number. Any other mode falls back to
                    ' the fixed rate.
                    Select Case proj.RadiantDesignDefaults.MinCircuitFlowMode
                        Case CircuitMinFlowMode.VolumetricFlowRate
                            minflow = proj.RadiantDesignDefaults.MinCircuitFlow
                        Case CircuitMinFlowMode.Velocity
                            minflow = proj.RadiantDesignDefaults.MinCircuitVelocity * tubetype.CrossSectionalArea
                        Case CircuitMinFlowMode.ReynoldsNumber
                            Dim fluid As Fluid = circuit.Fluid
                            Dim T As Measure(Of UnitTemperature) = circuit.HeadLossCalculationTemp
                            Dim rey As Double = LoopCADAddOnBase.RadiantCalculations.LaminarReynoldsNumber
                            ' Rearranging Re = ρ·v·D/μ with v = Q/A gives Q = μ·A·Re/(ρ·D), the
                            ' flow at the laminar Reynolds number set on RadiantCalculations.
                            minflow = fluid.Viscosity(T) * tubetype.CrossSectionalArea * rey / fluid.Density(T) / tubetype.SizeID
                        Case Else
                            minflow = proj.RadiantDesignDefaults.MinCircuitFlow
                    End Select
                    ' In absolute-temperature mode the flow is left as it is. In delta-T mode a
                    ' flow below the minimum is raised, and the circuit is re-solved at the new
                    ' flow so its outlet temperature and outputs match it.
                    If circuit.FlowRate < minflow And circuitdeltaTmode <> CircuitDeltaTMode.SupplyAndOutput Then
                        circuit.FlowRate = minflow
                        CalculateHydronicCircuitDeltaT_Tin_Tout_Qin_Qout(circuit)
                    End If
                    ' The circuit's required power is taken as the sum over its tubing areas after
                    ' they have been updated above.
                    circuit.Cooling_TotalRequiredPower = circuit.TubingAreas.Cooling_TotalRequiredPower
                Else
                    circuit.Cooling_TotalRequiredPower = UnitPower.Zero
                    ' A missing flow is set to zero so later reads of FlowRate do not meet
                    ' Nothing.
                    If circuit.FlowRate Is Nothing Then circuit.FlowRate = UnitVolumetricFlowRate.Zero
                    circuit.Cooling_Tout = circuit.Cooling_SupplyTemperature
                    For Each tempArea In circuit.TubingAreas
                        tempArea.Cooling_Backloss = UnitPower.Zero
                        tempArea.Cooling_ActualUnitOutput = UnitPowerFlux.Zero
                    Next
                    circuit.ValveSetting = String.Empty    'this allows the proj setting to be used in assigning if valve is open
                End If
            Else
                ' A circuit with no manifold has nothing to solve. It gets zero power, its outlet
                ' equals its supply, and its areas carry no backloss.
                circuit.Cooling_TotalRequiredPower = UnitPower.Zero
                circuit.Cooling_Tout = circuit.Cooling_SupplyTemperature
                For Each tempArea In circuit.TubingAreas
                    tempArea.Cooling_Backloss = UnitPower.Zero
                Next
                circuit.ValveSetting = String.Empty
            End If
        Next

        'all room supplemental load is initially 0, because assume all load is covered by the radiant panels, unless the calculation says otherwise.
        For Each drawing As FloorplanDrawing In proj.Floorplans
            For Each room In drawing.Rooms
                ' Only rooms that are radiant-cooled and have circuit segments are reconciled
                ' against what their circuits actually delivered.
                If room.FloorRadiantPanel.CircuitSegments.Count > 0 And room.IsRadiantCooling Then

                    Dim Fraction_Exterior As Double
                    ' The exterior share from the backloss split is preserved. When there was no
                    ' backloss to split, all of it counts as exterior.
                    If room.FloorRadiantPanel.Cooling_TotalBackloss.RawValue > 0 Then
                        Fraction_Exterior = (room.FloorRadiantPanel.Cooling_BacklossExterior / room.FloorRadiantPanel.Cooling_TotalBackloss).DimensionlessValue
                    Else
                        Fraction_Exterior = 1.0
                    End If

                    ' The split is rescaled onto the backloss the circuits actually produced. For
                    ' example, 90 W exterior of 120 W gives 0.75, so 200 W actual becomes 150 W
                    ' exterior and 50 W interior.
                    room.FloorRadiantPanel.Cooling_BacklossExterior = room.FloorRadiantPanel.RadiantTubingAreas.Cooling_TotalBackloss * Fraction_Exterior
                    room.FloorRadiantPanel.Cooling_BacklossInteriors = room.FloorRadiantPanel.RadiantTubingAreas.Cooling_TotalBackloss * (1 - Fraction_Exterior)

                    'thats remaining is the supplemental heat required.
                    Dim actualtotaloutput As Measure(Of UnitPower) = room.FloorRadiantPanel.RadiantTubingAreas.Cooling_TotalActualOutput
                    If room.FloorRadiantPanel.RadiantTubingAreas.Cooling_TotalRequiredOutput < actualtotaloutput Then actualtotaloutput = room.FloorRadiantPanel.RadiantTubingAreas.Cooling_TotalActualOutput
                    Dim actualtotalunitload As Measure(Of UnitPowerFlux) = room.FloorRadiantPanel.RadiantTubingAreas.Cooling_UnitOutput
                    ' The average surface temperature comes from the unit output the tubing areas
                    ' actually delivered, not from the requested output.
                    If room.IsRadiantCooling Then room.FloorRadiantPanel.Cooling_AverageSurfaceTemp = AverageSurfaceTempCooling(actualtotalunitload, room.CoolingDesignTemperature)

                    ' Supplemental load is the room load minus the panel's actual output, floored
                    ' at zero, so an oversized panel does not show a negative load.
                    room.Cooling_Supplemental = room.ManualCoolingLossTotal - room.FloorRadiantPanel.Cooling_ActualOutput
                    If room.Cooling_Supplemental < UnitPower.Zero Then room.Cooling_Supplemental = UnitPower.Zero

                    'reset the room output to ensure that the value is consistent
                    If room.FloorRadiantPanel.Cooling_MaxRequiredUnitOutput > room.FloorRadiantPanel.Cooling_ActualUnitOutput Then
                        room.FloorRadiantPanel.Cooling_RequiredUnitOutput = room.FloorRadiantPanel.Cooling_ActualUnitOutput
                    End If

                Else
                    If room.IsRadiantCooling Then
                        ' In quick design a cooled room without segments still credits the panel's
                        ' actual output. Otherwise the whole load is supplemental and the surface
                        ' temperature equals the room temperature.
                        If room.Document.RadiantQuickDesign Then
                            room.Cooling_Supplemental = room.ManualCoolingLossTotal - room.FloorRadiantPanel.Cooling_ActualOutput
                            If room.Cooling_Supplemental < UnitPower.Zero Then room.Cooling_Supplemental = UnitPower.Zero
                        Else
                            room.Cooling_Supplemental = room.ManualCoolingLossTotal
                            room.FloorRadiantPanel.Cooling_AverageSurfaceTemp = room.CoolingDesignTemperature
                        End If
                    Else
                        room.Cooling_Supplemental = room.ManualCoolingLossTotal
                        room.FloorRadiantPanel.Cooling_AverageSurfaceTemp = room.CoolingDesignTemperature
                    End If
                End If

            Next

        Next
    End Sub

    ''' <summary>
    ''' Average cooled-floor surface temperature for a given unit load and room temperature, taken
    ''' from the ISO 11855 floor calculations.
    ''' </summary>
    Private Shared Function AverageSurfaceTempCooling(unitLoad As Measure(Of UnitPowerFlux), tempRoom As Measure(Of UnitTemperature)) As Measure(Of UnitTemperature)
        Return Radiant.ISO11855.FloorCalculations.CalculateAverageSurfaceTempCoolingFloor(unitLoad, tempRoom)
    End Function

    ''' <summary>
    ''' Largest unit cooling load a floor can give before its average surface temperature drops to
    ''' the given value.
    ''' </summary>
    Private Shared Function MaxLoadCoolingFromSurfaceTemp(surfaceTemp As Measure(Of UnitTemperature), tempRoom As Measure(Of UnitTemperature)) As Measure(Of UnitPowerFlux)
        Return Radiant.ISO11855.FloorCalculations.CalculateMaxLoadCoolingFromAvgSurfaceTemp(surfaceTemp, tempRoom)
    End Function

#Region "Functions Used in Design Modes"

    ''' <summary>
    ''' Returns the minimum supply temperature based on user data.
    ''' </summary>
    ''' <param name="proj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MinSupplyTemp(proj As CADDocument) As Measure(Of UnitTemperature)
        ' The supply floor is the dew point plus a fixed offset, or the project minimum if that is
        ' higher. With a 14 °C dew point and a 2 K offset, a 15 °C project minimum yields 16 °C.
        Dim tempTpmin As Measure(Of UnitTemperature) = proj.DesignSettings.Cooling_DewPoint + LoopCADAddOnBase.RadiantCalculations.Cooling_MinOffsetAboveDewPoint
        MinSupplyTemp = Measure(Of UnitTemperature).Max(proj.RadiantDesignDefaults.MinCoolingSupplyWaterTemp, tempTpmin)
    End Function
#End Region
#Region "Calculation Functions That Are Used as 'sets' of equations instead of part of the flux model."

    ''' <summary>
    ''' Overload that returns a temperature difference, not a supply temperature: the unit load
    ''' divided by the KH from CoolingKH. At 40 W/m² and 2 W/m²K this gives 20 K.
    ''' </summary>
    Private Function CoolingCircuitSupplyTempFromUnitLoad(panel As System.Windows.Forms.Panel, tubetype As TubeType, coveringRV As Measure(Of UnitRValue), spacing As Measure(Of UnitLength), unitload As Measure(Of UnitPowerFlux)) As Measure(Of UnitTemperatureDiff)
        Dim KH As Measure(Of UnitUValue) = 2 * UnitUValue.W_per_m2_K
        KH = CoolingKH(panel, spacing, coveringRV)
        Return unitload / KH
    End Function

    ''' <summary>
    ''' Calculates CIRCUIT SUPPLY TEMP from UNIT LOAD (per unit area).
    ''' </summary>
    ''' <param name="Load"></param>
    ''' <param name="Troom"></param>
    ''' <param name="DeltaT"></param>
    ''' <param name="panelStructure"></param>
    ''' <returns></returns>
    Private Function CoolingCircuitSupplyTempFromUnitLoad(Load As Measure(Of UnitPowerFlux), Troom As Measure(Of UnitTemperature), DeltaT As Measure(Of UnitTemperatureDiff),
                panelStructure As Belderio.Radiant.RadiantPanelStructure, spacing As Measure(Of UnitLength), tubeType As TubeType, covering As Measure(Of UnitRValue)) As Measure(Of UnitTemperature)
        Dim Qunit As Double = Load.ConvertTo(UnitPowerFlux.Watts_Per_m2)
        Dim deltaTd As Double = DeltaT.ConvertTo(UnitTemperatureDiff.Celcius)
        Dim Tmean As Double = Troom.ConvertTo(UnitTemperature.Celcius)
        If Qunit > 0 Then
            Dim calc As ISO11855.FloorCalculations = New ISO11855.FloorCalculations()
            Dim KH As Double = calc.KH_Cooling(panelStructure, tubeType, spacing, covering).ConvertTo(UnitUValue.USI)
            ' The supply temperature is the room temperature less q/KH, less half the water delta
            ' T, less a correction term dT²/(12·q/KH). With Troom 25 °C, q 40 W/m², KH 8 and dT 4
            ' K: 25 − 5 − 2 − 16/60 ≈ 17.73 °C.
            Return ((Tmean - Qunit / KH - deltaTd / 2 - deltaTd ^ 2 / (12 * (Qunit / KH))) * UnitTemperature.Celcius)
        Else
            ' For zero or negative load the supply is the room temperature itself, which also
            ' avoids dividing by q/KH = 0 in the correction term.
            Return Troom
        End If
    End Function

    ''' <summary>
    ''' Calculates UNIT OUTPUT (per unit area) from CIRCUIT SUPPLY TEMP.
    ''' </summary>
    ''' <param name="Tsupply"></param>
    ''' <param name="Troom"></param>
    ''' <param name="DeltaT"></param>
    ''' <param name="panelStructure"></param>
    ''' <returns></returns>
    Private Function CoolingCircuitUnitOutputFromSupplyTemp(Tsupply As Measure(Of UnitTemperature), Troom As Measure(Of UnitTemperature), DeltaT As Measure(Of UnitTemperatureDiff),
                panelStructure As Belderio.Radiant.RadiantPanelStructure, spacing As Measure(Of UnitLength), tubeType As TubeType, covering As Measure(Of UnitRValue)) As Measure(Of UnitPowerFlux)
        Dim calc As ISO11855.FloorCalculations = New ISO11855.FloorCalculations()
        Dim dt As Double = DeltaT.ConvertTo(UnitTemperatureDiff.Celcius)
        Dim Tmean As Double = Troom.ConvertTo(UnitTemperature.Celcius)
        Dim tin As Double = Tsupply.ConvertTo(UnitTemperature.Celcius)
        ' The outlet temperature is the supply plus delta T, and the log-mean difference below
        ' needs a nonzero delta T.
        Dim T As Double = tin + dt
        ' The outlet is supply plus deltaT. Cooling water can't leave warmer than the room, and
        ' as the outlet nears room temperature the log-mean difference below falls to zero, so an
        ' outlet at or above room temperature gives no output.
        If T >= Tmean Then Return UnitPowerFlux.Zero
        Dim KH As Double = calc.KH_Cooling(panelStructure, tubeType, spacing, covering).ConvertTo(UnitUValue.USI)
        ' Log-mean temperature difference between water and room. With supply 16 °C, outlet 20 °C
        ' and room 25 °C: −4/ln(9/5) ≈ −6.80 K.
        Dim lmtd As Double = (tin - T) / System.Math.Log((tin - Tmean) / (T - Tmean))
        ' Both water-minus-room differences are negative when cooling, so the sign is flipped to
        ' give a positive output: KH 8 times 6.80 ≈ 54.4 W/m².
        Dim qUnit As Double = -KH * lmtd
        Return qUnit * UnitPowerFlux.Watts_Per_m2
    End Function

    ''' <summary>
    ''' Inverts a given log-mean difference into a supply temperature by adding it, half the delta T
    ''' and dT²/(12·LMTD) to the room temperature. With room 25 °C, LMTD 5 K and dT 4 K: 25 + 5 + 2
    ''' + 16/60 ≈ 32.27 °C. The load argument is converted but not used in the result.
    ''' </summary>
    Private Function CircuitSupplyTempFromUnitLoad(Load As Measure(Of UnitPowerFlux), Troom As Measure(Of UnitTemperature), DeltaT As Measure(Of UnitTemperatureDiff), LMTD As Measure(Of UnitTemperatureDiff)) As Measure(Of UnitTemperature)
        Dim Qunit As Double = Load.ConvertTo(UnitPowerFlux.Watts_Per_m2)
        Dim dt As Double = DeltaT.ConvertTo(UnitTemperatureDiff.Celcius)
        Dim Tmean As Double = Troom.ConvertTo(UnitTemperature.Celcius)
        Dim lm As Double = LMTD.ConvertTo(UnitTemperatureDiff.Celcius)
        Return ((Tmean + lm + dt / 2 + dt ^ 2 / (12 * lm))) * UnitTemperature.Celcius
    End Function

    ''' <summary>
    ''' Returns a fixed default value of KH used in the above formulae.
    ''' </summary>
    ''' <param name="panel"></param>
    ''' <param name="spacing"></param>
    ''' <param name="covering"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CoolingKH(panel As System.Windows.Forms.Panel, spacing As Measure(Of UnitLength), covering As Measure(Of UnitRValue)) As Measure(Of UnitUValue)
        Dim KH_coolingDn As Measure(Of UnitUValue) = 2 * UnitUValue.W_per_m2_K
        Return KH_coolingDn
    End Function
#End Region

    ''' <summary>
    ''' Splits the floor backloss between exterior and interior. The backloss is the panel's
    ''' required output times the room's backloss percent, for example 2000 W at 5% gives 100 W.
    ''' </summary>
    Private Sub CalculateFloorLoss(room As DrawingEntities.Room)
        Select Case room.StructureType
            ' Garages, and any structure type not listed, send the whole backloss to exterior.
            Case FloorplanStructureType.Garage, FloorplanStructureType.GarageAttached
                room.FloorRadiantPanel.Cooling_BacklossExterior = room.FloorRadiantPanel.Cooling_RequiredPanelOutput * room.Cooling_BacklossPercent / 100
                room.FloorRadiantPanel.Cooling_BacklossInteriors = UnitPower.Zero
            Case FloorplanStructureType.Interior
                'when a backloss is calculated as an INTERIOR, then things are a little more flexible.
                'If there is no floorplanBelow, then the entire circuit backloss is exterior.
                'it might make more sense to have the 'backloss' value (rather than % or other method) and then determine how much is attributable to interior and exterior.
                If room.Floorplan.FloorplanBelow Is Nothing Then
                    'this circuit accounts for the entire backloss.
                    room.FloorRadiantPanel.Cooling_BacklossExterior = room.FloorRadiantPanel.Cooling_RequiredPanelOutput * room.Cooling_BacklossPercent / 100
                    room.FloorRadiantPanel.Cooling_BacklossInteriors = UnitPower.Zero
                Else
                    'this room circuit has an exterior zone and an interior zone.  In Belderio Pipe, no longer split circuit.  So this adds an exterior area
                    'the exterior area is based entirely on the floor panel exterior area.  It can up the PANEL HEATED AREA and decrease the INTERIOR area, but not the other way around.

                    Dim ExteriorArea As Measure(Of UnitArea)
                    Dim InteriorArea As Measure(Of UnitArea)
                    If room.ExposedFloorAreas IsNot Nothing Then
                        ' Exposed floor areas are held in world units and are converted to the
                        ' floorplan's area units before being compared with the room's areas.
                        ExteriorArea = room.Floorplan.ConvertAreaFromWorld(room.ExposedFloorAreas.TotalArea)
                        InteriorArea = room.GrossArea - ExteriorArea
                    Else
                        ' With no exposed-area data the whole gross area is treated as exterior.
                        ' An interior part then only appears when the heated area is at least the
                        ' gross area.
                        ExteriorArea = room.GrossArea
                        InteriorArea = UnitArea.Zero
                    End If

                    ' The backloss is shared in proportion to area: with 50 m² heated, 20 m²
                    ' exposed and 100 W backloss, exterior gets 40 W and interior 60 W.
                    If room.FloorRadiantPanel.HeatedArea >= ExteriorArea Then
                        InteriorArea = room.FloorRadiantPanel.HeatedArea - ExteriorArea

                        'The heated area is bigger than the exposed area, so some of the floor is heated.  Ex: perimeter heating.  This section of floor is attributed to SalveLoss_Interiors

                        Dim backloss As Measure(Of UnitPower) = room.FloorRadiantPanel.Cooling_RequiredPanelOutput * room.Cooling_BacklossPercent / 100
                        ' Each share is guarded on a positive area, so an empty exterior or
                        ' interior part is set to exactly zero and not computed.
                        If ExteriorArea.RawValue > 0 Then room.FloorRadiantPanel.Cooling_BacklossExterior = backloss * ExteriorArea / room.FloorRadiantPanel.HeatedArea Else room.FloorRadiantPanel.Cooling_BacklossExterior = UnitPower.Zero
                        If InteriorArea.RawValue > 0 Then room.FloorRadiantPanel.Cooling_BacklossInteriors = backloss * InteriorArea / room.FloorRadiantPanel.HeatedArea Else room.FloorRadiantPanel.Cooling_BacklossInteriors = UnitPower.Zero
                    Else
                        'If the ExposedAreas is bigger than the heatedArea, then the heatedArea is all part of the exposedArea.  Heating loss is attributed to Exterior.
                        room.FloorRadiantPanel.Cooling_BacklossExterior = room.FloorRadiantPanel.Cooling_RequiredPanelOutput * room.Cooling_BacklossPercent / 100
                        room.FloorRadiantPanel.Cooling_BacklossInteriors = UnitPower.Zero
                    End If
                End If
            Case Else
                room.FloorRadiantPanel.Cooling_BacklossExterior = room.FloorRadiantPanel.Cooling_RequiredPanelOutput * room.Cooling_BacklossPercent / 100
                room.FloorRadiantPanel.Cooling_BacklossInteriors = UnitPower.Zero
        End Select
    End Sub

    ''' <summary>
    ''' Uses power and the design delta T to determine the flow, then runs the circuit model with that flow.
    ''' </summary>
    ''' <param name="circuit"></param>
    Private Sub CalculateHydronicCircuitDeltaT_Q_Flow(circuit As DrawingEntities.Circuit)
        Dim SupplyTemp As Measure(Of UnitTemperature) = 20 * UnitTemperature.Celcius
        ' Required power is raised by the circuit's average backloss percent, so the flow also
        ' carries the backloss.
        Dim totalRequiredPower As Measure(Of UnitPower) = circuit.TubingAreas.Cooling_TotalRequiredPower * (1 + AverageBacklossFraction(circuit) / 100)
        Dim requiredFlow As Measure(Of UnitVolumetricFlowRate) = totalRequiredPower / circuit.Cooling_DesignDeltaT / circuit.Fluid.Density(SupplyTemp) / circuit.Fluid.HeatCapacity(SupplyTemp)
        circuit.FlowRate = requiredFlow

        CalculateHydronicCircuitDeltaT_Tin_Tout_Qin_Qout(circuit)
    End Sub

    ''' <summary>
    ''' Uses the supply temp and the design delta T to determine the flow and output of the circuit.
    ''' </summary>
    ''' <param name="circuit"></param>
    Private Sub CalculateHydronicCircuitDeltaT_Q_Flow_Model(circuit As DrawingEntities.Circuit)
        Dim avgtubekh As Measure(Of UnitUValue) = AverageCircuitKH(circuit)
        Dim avgRoomTemp As Measure(Of UnitTemperature) = AverageCircuitRoomTemp(circuit)

        Dim Params As New PanelCoolingModelParams
        Params.Troom = avgRoomTemp
        Params.KH = avgtubekh
        ' In this mode the area is the total over all tubing areas, not only the cooled ones,
        ' unlike the fixed-flow solve.
        Params.Area = circuit.TubingAreas.TotalArea
        Params.Tin = circuit.Cooling_SupplyTemperature
        Params.Tout = Params.Tin + circuit.Cooling_DesignDeltaT
        Params.Fluid = circuit.Fluid
        'the calculation intentionally doesn't let Qback influence the flow of other heat - so it is added after.
        Params.Backloss_Fraction = AverageBacklossFraction(circuit) / 100
        PanelCoolingCalculator.SolveQ_Flow(Params)
        ' Outlet temperature and flow are read back from the parameter object that the solver
        ' filled in.
        circuit.Cooling_Tout = Params.Tout
        circuit.FlowRate = Params.Flow

        'now update each tempArea...

        For Each tempArea In circuit.TubingAreas
            ' Only areas with segments, positive area and a radiant-cooled room get a share. All
            ' others are zeroed so stale values do not survive.
            If tempArea.CircuitSegments.Count > 0 And tempArea.Area.RawValue > 0 And tempArea.Room.IsRadiantCooling Then
                Dim calc As New Radiant.ISO11855.FloorCalculations
                Dim tubetype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tempArea.Circuit.TubeTypeID)
                ' KH here uses the area's own spacing, as in the other methods.
                Dim tubeSpacing = tempArea.Spacing
                Dim tempArea_Kh As Double = calc.KH_Cooling(tempArea.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure, tubetype, tubeSpacing, tempArea.Room.FloorCovering.Rv).ConvertTo(UnitUValue.W_per_m2_K)
                ' The circuit's room output per m² is scaled by the area's KH over the circuit
                ' average, and by its room's temperature difference over the circuit average. For
                ' example, 1500 W over 40 m² is 37.5; with KH 9/8 and difference 10/9.5 this gives
                ' about 44.4 W/m².
                tempArea.Cooling_ActualUnitOutput = Params.Qroom * tempArea_Kh / avgtubekh.ConvertTo(UnitUValue.W_per_m2_K) / Params.Area * (tempArea.Room.CoolingDesignTemperature - circuit.Cooling_SupplyTemperature) / (avgRoomTemp - circuit.Cooling_SupplyTemperature)
                If Params.Backloss_Fraction > 0 Then
                    ' Backloss is shared by area and weighted by the room's percent against the
                    ' circuit average. Because the average uses the same area weights, the shares
                    ' add back up to Qback when every area is included. For example, 200 W × 20/40
                    ' × 10/17.5 ≈ 57.1 W.
                    tempArea.Cooling_Backloss = Params.Qback * tempArea.Area / Params.Area * tempArea.Room.Cooling_BacklossPercent / (100 * Params.Backloss_Fraction)
                Else
                    tempArea.Cooling_Backloss = UnitPower.Zero
                End If
            Else
                tempArea.Cooling_ActualUnitOutput = UnitPowerFlux.Zero
                tempArea.Cooling_Backloss = UnitPower.Zero
            End If
        Next
    End Sub

    ''' <summary>
    ''' Solves for the outlet temperature and flow that deliver the circuit's total required room
    ''' output from its supply temperature. Tubing areas are then filled in the same way as in the
    ''' flow model.
    ''' </summary>
    Private Sub CalculateHydronicCircuitDeltaT_Q_Flow_MOD(circuit As DrawingEntities.Circuit)
        Dim avgtubekh As Measure(Of UnitUValue) = AverageCircuitKH(circuit)
        Dim avgRoomTemp As Measure(Of UnitTemperature) = AverageCircuitRoomTemp(circuit)

        Dim Params As New PanelCoolingModelParams
        Params.Troom = avgRoomTemp
        Params.KH = avgtubekh
        Params.Area = circuit.TubingAreas.TotalArea
        Params.Tin = circuit.Cooling_SupplyTemperature
        Params.Fluid = circuit.Fluid

        'the calculation intentionally doesn't let Qback influence the flow of other heat - so it is added after.
        Params.Qroom = circuit.TubingAreas.Cooling_TotalRequiredOutput
        Params.Backloss_Fraction = AverageBacklossFraction(circuit) / 100
        PanelCoolingCalculator.SolveToutFlow(Params)
        circuit.Cooling_Tout = Params.Tout
        circuit.FlowRate = Params.Flow

        For Each tempArea In circuit.TubingAreas
            If tempArea.CircuitSegments.Count > 0 And tempArea.Area.RawValue > 0 And tempArea.Room.IsRadiantCooling Then
                Dim calc As New Radiant.ISO11855.FloorCalculations
                Dim tubetype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tempArea.Circuit.TubeTypeID)
                Dim tempArea_Kh As Double = calc.KH_Cooling(tempArea.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure, tubetype, tempArea.Spacing, tempArea.Room.FloorCovering.Rv).ConvertTo(UnitUValue.W_per_m2_K)
                tempArea.Cooling_ActualUnitOutput = Params.Qroom * tempArea_Kh / avgtubekh.ConvertTo(UnitUValue.W_per_m2_K) / Params.Area * (tempArea.Room.CoolingDesignTemperature - circuit.Cooling_SupplyTemperature) / (avgRoomTemp - circuit.Cooling_SupplyTemperature)
                If Params.Backloss_Fraction > 0 Then
                    tempArea.Cooling_Backloss = Params.Qback * tempArea.Area / Params.Area * tempArea.Room.Cooling_BacklossPercent / (100 * Params.Backloss_Fraction)
                Else
                    tempArea.Cooling_Backloss = UnitPower.Zero
                End If
            Else
                tempArea.Cooling_ActualUnitOutput = UnitPowerFlux.Zero
                tempArea.Cooling_Backloss = UnitPower.Zero
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps the circuit's current flow and supply temperature and solves for the outlet
    ''' temperature and outputs. This is the absolute-temperature mode, and also the re-solve after
    ''' a minimum-flow bump.
    ''' </summary>
    Private Sub CalculateHydronicCircuitDeltaT_Tin_Tout_Qin_Qout(circuit As DrawingEntities.Circuit)
        Dim avgtubekh As Measure(Of UnitUValue) = AverageCircuitKH(circuit)
        Dim avgRoomTemp As Measure(Of UnitTemperature) = AverageCircuitRoomTemp(circuit)

        Dim Params As New PanelCoolingModelParams
        Params.Troom = avgRoomTemp
        Params.KH = avgtubekh
        ' Here the area covers only the cooled areas, so the per-m² room output is spread over
        ' cooled floor only.
        Params.Area = circuit.TubingAreas.CooledAreas.TotalArea
        Params.Tin = circuit.Cooling_SupplyTemperature
        Params.Fluid = circuit.Fluid
        ' The flow is an input here. A Nothing flow on a circuit is set to zero only for circuits
        ' that are not solved.
        Params.Flow = circuit.FlowRate

        'the calculation intentionally doesn't let Qback influence the flow of other heat - so it is added after.
        Params.Backloss_Fraction = AverageBacklossFraction(circuit) / 100
        PanelCoolingCalculator.SolveTout_Q(Params)
        circuit.Cooling_Tout = Params.Tout

        '*************************************

        'CIRCUIT INPUTS: 
        '1. Cooling Supply temp
        '2. FlowRate 

        'Once circuit model is solved, AFTER SOLVER, need to calculate the average surface temp, using UA(delt)
        'average surface temp is used as input to calculate surface temp of areas. Can get different values for different circuits.

        '*****************************************

        For Each tempArea In circuit.TubingAreas
            If tempArea.CircuitSegments.Count > 0 And tempArea.Area.RawValue > 0 And tempArea.Room.IsRadiantCooling Then
                Dim calc As New Radiant.ISO11855.FloorCalculations
                Dim tubetype As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tempArea.Circuit.TubeTypeID)
                Dim spacing = tempArea.Spacing
                Dim tempArea_Kh As Double = calc.KH_Cooling(tempArea.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure, tubetype, spacing, tempArea.Room.FloorCovering.Rv).ConvertTo(UnitUValue.W_per_m2_K)
                If tempArea.Room.IsRadiantCooling Then
                    ' Same scaling by KH ratio and temperature-difference ratio as in the flow
                    ' model, applied to the room output solved at the fixed flow.
                    tempArea.Cooling_ActualUnitOutput = Params.Qroom * tempArea_Kh / avgtubekh.ConvertTo(UnitUValue.W_per_m2_K) / Params.Area * (tempArea.Room.CoolingDesignTemperature - circuit.Cooling_SupplyTemperature) / (avgRoomTemp - circuit.Cooling_SupplyTemperature)
                    If Params.Backloss_Fraction > 0 Then
                        ' Backloss is prorated by the area's share and weighted by its room's
                        ' percent against the circuit average. Params.Area is the cooled area
                        ' here, so the shares add up to Qback only when all tubing areas are
                        ' cooled.
                        tempArea.Cooling_Backloss = Params.Qback * tempArea.Area / Params.Area * tempArea.Room.Cooling_BacklossPercent / (100 * Params.Backloss_Fraction)
                    Else
                        tempArea.Cooling_Backloss = UnitPower.Zero
                    End If
                Else
                    tempArea.Cooling_ActualUnitOutput = UnitPowerFlux.Zero
                    tempArea.Cooling_Backloss = UnitPower.Zero
                End If
            Else
                tempArea.Cooling_ActualUnitOutput = UnitPowerFlux.Zero
                tempArea.Cooling_Backloss = UnitPower.Zero
            End If
        Next
    End Sub

End Class
