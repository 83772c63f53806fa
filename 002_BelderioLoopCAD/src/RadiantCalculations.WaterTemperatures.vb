Option Explicit On

Imports Belderio.CAD.Document
Imports Belderio.EnumHelper
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Partial Public Class RadiantCalculations

	' special calc needed by manifolds to determine circuit output based on water temperature after the heat load is known and the circuit flow rate has been defined
	Private Sub CalculateWaterTemperatureLeavingCircuit(ByVal circuit As Belderio.CAD.Document.DrawingEntities.Circuit)

		Dim tubeType As Belderio.Radiant.TubeType = LoopCAD.LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
		Dim tolerance As Integer = 0

		Dim heatopwerRequired As Belderio.Units.Measure(Of Belderio.Units.UnitPower) = Nothing
		Dim refFluid As Fluid = circuit.Fluid
		Dim densityFluid As Measure(Of UnitDensity) = refFluid.Density(30 * UnitTemperature.Celcius)
		Dim specificHeatFluid As Measure(Of UnitSpecificHeat) = refFluid.HeatCapacity(30 * UnitTemperature.Celcius)
		Dim snowmeltWTCalcs As SnowMeltWaterTempCalc = Me.SafeGetSMWaterTempCalcs(circuit)
		' The lowest outlet temperature the supply allows sets the most heat the water can
		' give up: flow × density × specific heat × (supply − lowest Tout). For example, 50 °C
		' supply and 35 °C lowest Tout allow a 15 K drop.
		Dim wstref As Measure(Of UnitTemperature) = circuit.Heating_LowestAvailableTout
		Dim maxBackloss As Measure(Of UnitPower) = circuit.FlowRate * densityFluid * specificHeatFluid * (circuit.Heating_SupplyTemperature - wstref)
		' Clamped so a lowest Tout above the supply temperature gives zero available heat
		' rather than a negative amount.
		maxBackloss = Measure(Of UnitPower).Max(UnitPower.Zero, maxBackloss)
		Dim tempLastTout As Measure(Of UnitTemperatureDiff)

		' Fixed-point iteration on the circuit's temperature drop. It ends when two successive
		' drops differ by less than 0.005, or after at most 31 passes, whether or not it has
		' converged.
		Do
			tolerance += 1

			' now that we have a common heating water temp set on the circuit calculate the deltaT actually used
			If heatopwerRequired IsNot Nothing Then
				heatopwerRequired = circuit.TubingAreas.Heating_TotalActualPower
			Else
				heatopwerRequired = circuit.TubingAreas.Heating_TotalRequiredPower
			End If

			' Fluid density and heat capacity are always taken at a fixed 30 °C, not at the
			' circuit's actual water temperature, so the drop stays linear in power.
			tempLastTout = heatopwerRequired / refFluid.HeatCapacity(30 * UnitTemperature.Celcius) / circuit.FlowRate / refFluid.Density(30 * UnitTemperature.Celcius)
			circuit.Heating_Tout = circuit.Heating_SupplyTemperature - tempLastTout
			' The outlet temperature is floored at 0 °C for this pass only; the value
			' recomputed below is not floored.
			If circuit.Heating_Tout <= 0 * UnitTemperature.Celcius Then circuit.Heating_Tout = 0 * UnitTemperature.Celcius

			' Panels are rated at the mean water temperature, half the actual drop below the
			' supply. For example, a 50 °C supply and a 10 K drop give 45 °C.
			Dim designSupply As Measure(Of UnitTemperature) = circuit.Heating_SupplyTemperature - circuit.Heating_ActualDeltaT / 2
			' next calculate each tubing area output at this water temperature
			Dim ta As Belderio.CAD.Document.RadiantTubingArea

			For Each ta In circuit.TubingAreas
				' Areas with no tubing or no floor area produce nothing. Their backloss is
				' also zeroed so they don't count toward the circuit totals used below.
				If ta.CircuitSegments.Count > 0 And ta.Area.RawValue > 0 Then
					' A mean water temperature below 0 °F gives zero output rather than asking
					' the panel model for a value.
					If designSupply < (0 * UnitTemperature.Fahernheit) Then
						ta.Heating_ActualUnitOutput = UnitPowerFlux.Zero
					Else
						ta.Heating_ActualUnitOutput = snowmeltWTCalcs.PanelOutputAtWaterTemp(designSupply, ta.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure, tubeType, ta.Spacing, ta.SnowMelt.DesignSurfaceTemperature)
					End If
				Else
					ta.Heating_ActualUnitOutput = UnitPowerFlux.Zero
					ta.Heating_Backloss = UnitPower.Zero
				End If
			Next

			Dim tempCheckDelta As Measure(Of UnitTemperatureDiff) = circuit.TubingAreas.Heating_TotalActualPower / refFluid.HeatCapacity(30 * UnitTemperature.Celcius) / circuit.FlowRate / refFluid.Density(30 * UnitTemperature.Celcius)
			circuit.Heating_Tout = circuit.Heating_SupplyTemperature - tempCheckDelta
			If (Math.Abs(tempCheckDelta.RawValue - tempLastTout.RawValue) < 0.005) Or (tolerance > 30) Then
				Exit Do
			End If
		Loop

		' now if the supply temp to the circuit was the limiting factor, need to recalculate the circuit output to bring the output back into heat balance
		If circuit.Heating_Tout < wstref Then
			' The total is read once before the loop, so every area is scaled against the same
			' pre-adjustment total.
			Dim temptotaloutput As Measure(Of UnitPower) = circuit.TubingAreas.Heating_TotalActualOutput
			Dim ta2 As Belderio.CAD.Document.RadiantTubingArea

			' The output the water can actually deliver (available heat minus total backloss)
			' is shared out in proportion to each area's current output. For example, areas
			' giving 600 W and 400 W with 800 W available become 480 W and 320 W. Each share
			' is then divided by the area's size to give unit output.
			For Each ta2 In circuit.TubingAreas
				If ta2.Area.RawValue > 0 Then
					' Clamped at zero for the case where backloss alone exceeds the heat the
					' water can supply.
					ta2.Heating_ActualUnitOutput = Belderio.Units.Measure(Of Belderio.Units.UnitPowerFlux).Max(UnitPowerFlux.Zero, ta2.Heating_ActualOutput / temptotaloutput * (maxBackloss - circuit.TubingAreas.Heating_TotalBackloss) / ta2.Area)
				Else
					ta2.Heating_ActualUnitOutput = UnitPowerFlux.Zero
				End If
			Next

			circuit.Heating_Tout = circuit.Heating_SupplyTemperature - circuit.TubingAreas.Heating_TotalActualPower / specificHeatFluid / circuit.FlowRate / densityFluid
		End If

		' a return temperature below freezing invalidates the circuit calculations
		If circuit.Heating_Tout < 0 * UnitTemperature.Celcius Then
			circuit.InvalidateCalcs()
		End If
	End Sub

	''' <summary>
	''' Gets the snow melt water temp calcs.
	''' </summary>
	''' <param name="circuit">The circuit.</param>
	''' <returns>SnowMeltWaterTempCalc.</returns>
	Protected Function SafeGetSMWaterTempCalcs(ByVal circuit As Belderio.CAD.Document.DrawingEntities.Circuit) As Belderio.Radiant.SnowMeltWaterTempCalc
		Dim snowMeltMethod = LoopCAD.LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(circuit.Document)
		Return snowMeltMethod.SnowMeltCalcs
	End Function

	''' <summary>
	''' gives derived classes a chance to calculate a custom maximum headloss bu providing a non-null value. If left as can is then
	''' the standard maximum headloss is calculated
	''' </summary>
	''' <param name="wt">The wt.</param>
	''' <returns>Measure(Of UnitPressure).</returns>
	Protected Overridable Function CalculateWTMaxHeadloss(ByVal wt As Belderio.CAD.Document.WaterTemperatureSupply) As Measure(Of UnitPressure)
		Return Nothing
	End Function

	''' <summary>
	''' allows derived class to perform post processing on a waterTemp.
	''' </summary>
	''' <param name="wt">The wt.</param>
	Protected Overridable Sub PostProcessWaterTemperature(ByVal wt As Belderio.CAD.Document.WaterTemperatureSupply)

	End Sub

	''' <summary>
	''' Posts the process materials project.
	''' </summary>
	''' <param name="materialsProject">The materials list project.</param>
	''' <param name="document">The document.</param>
	Public Overridable Sub PostProcessMaterialsProject(ByVal materialsProject As Belderio.Radiant.GenericMaterials.MLFramework.MaterialsListProject, ByVal document As Belderio.CAD.Document.CADDocument)
	End Sub

	''' <summary>
	''' Gets the setup for heating only.
	''' </summary>
	''' <param name="manifolds">The manifolds.</param>
	''' <returns>List(Of WaterTemperatureSupply).</returns>
	Private Function CreateHeatingOnlyWaterTempSupplies(ByVal manifolds As ManifoldCollection) As List(Of WaterTemperatureSupply)
		Dim supplies As New List(Of WaterTemperatureSupply)
		If manifolds.Count <= 0 Then
			Return supplies
		End If

		Dim supplyCount As Integer
		Dim wt As WaterTemperatureSupply
		' A spread of required supply temperatures wider than the allowed spread needs two
		' supplies. Otherwise one supply serves every manifold.
		If manifolds.Heating_TemperatureRange > RadiantHeatingWaterSupplySpread Then
			supplyCount = 2
			wt = New WaterTemperatureSupply
			Dim secondSupply As New WaterTemperatureSupply
			supplies.Add(wt)
			supplies.Add(secondSupply)
		Else
			supplyCount = 1
			wt = New WaterTemperatureSupply
			supplies.Add(wt)
		End If

		If supplyCount = 2 Then
			' Split at the midpoint of the range. For example, lowest 35 °C and range 20 K
			' split at 45 °C; manifolds needing less go to the first supply.
			Dim splitTemp As Measure(Of UnitTemperature) = manifolds.Heating_LowestRequiredTemp + manifolds.Heating_TemperatureRange / 2

			For Each manifold In manifolds
				If manifold.NumberOfCircuits > 0 Then
					manifold.WaterTemperatureSupply = If(manifold.Heating_SupplyTempRequired < splitTemp, supplies(0), supplies(1))
				Else
					' Manifolds without circuits have no meaningful required temperature, so
					' they always go to the first supply.
					manifold.WaterTemperatureSupply = supplies(0)
				End If
			Next manifold
		Else
			Dim singleSupply As WaterTemperatureSupply = wt

			For Each manifold In manifolds
				manifold.WaterTemperatureSupply = singleSupply
			Next manifold
		End If

		Return supplies
	End Function

	Private Function CreateSingleWaterTempSupply(ByVal manifolds As ManifoldCollection) As List(Of WaterTemperatureSupply)
		Dim supplies As New List(Of WaterTemperatureSupply)
		If manifolds.Count > 0 Then
			Dim newSupply As WaterTemperatureSupply = New WaterTemperatureSupply
			supplies.Add(newSupply)
			Dim water As WaterTemperatureSupply = newSupply

			For Each manifold In manifolds
				manifold.WaterTemperatureSupply = water
			Next manifold
		End If

		Return supplies
	End Function

	Protected Overridable Sub SetupRadiantHeatingWaterTempSupplies_WithCooling(ByVal proj As CADDocument, ByVal allmanifolds As ManifoldCollection)

		Dim radiantSystem As Belderio.CAD.Document.RadiantHeatingSystem = proj.RadiantHeatingSystem

		' The supply list is rebuilt from scratch when it is unlocked or empty. Otherwise
		' existing assignments are kept and only repaired.
		If Not radiantSystem.WaterTempSupplies.IsLocked Or radiantSystem.WaterTempSupplies.Count = 0 Then
			' add any missing supply temp objects
			Dim projectedSupplies As New List(Of WaterTemperatureSupply)
			Dim heatingOnlyManifolds As ManifoldCollection = allmanifolds.ForHeatingOnly
			' The order heating-only, cooling-only, combined fixes the index of each projected
			' supply, and index is the only link to the stored supplies below.
			projectedSupplies.AddRange(CreateHeatingOnlyWaterTempSupplies(heatingOnlyManifolds))
			Dim coolingOnlyManifolds As ManifoldCollection = allmanifolds.ForCoolingOnly
			projectedSupplies.AddRange(CreateSingleWaterTempSupply(coolingOnlyManifolds))
			Dim heatingandcoolingManifolds As ManifoldCollection = allmanifolds.ForHeatingAndCooling
			projectedSupplies.AddRange(CreateSingleWaterTempSupply(heatingandcoolingManifolds))
			If radiantSystem.WaterTempSupplies.Count < projectedSupplies.Count Then
				' add more temps
				Dim tempsToAdd As Integer = projectedSupplies.Count - radiantSystem.WaterTempSupplies.Count
				For i = 1 To tempsToAdd
					radiantSystem.WaterTempSupplies.Add(New WaterTemperatureSupply)
				Next
			ElseIf radiantSystem.WaterTempSupplies.Count > projectedSupplies.Count Then
				' delete temps
				Do Until radiantSystem.WaterTempSupplies.Count = projectedSupplies.Count
					' Supplies are removed from the end so the earlier ones keep their
					' positional match with the projected list.
					radiantSystem.WaterTempSupplies.RemoveAt(radiantSystem.WaterTempSupplies.Count - 1)
				Loop
			End If
			' now assign each temp object 
			For i = 0 To radiantSystem.WaterTempSupplies.Count - 1
				Dim wt = radiantSystem.WaterTempSupplies(i)
				' assign all manifolds
				For Each manifold In allmanifolds
					' The projected supplies are temporary. Each manifold was pointed at one
					' above, and is now moved to the stored supply at the same index.
					If manifold.WaterTempID = projectedSupplies(i).ID Then manifold.WaterTemperatureSupply = wt
				Next
			Next

			' walk through the list of supply temps and ensure the cooling and heating flags properly set
			For Each wt In radiantSystem.WaterTempSupplies
				' The checks run in this order, so a supply holding several kinds of manifold
				' is treated as the first kind found.
				If wt.Manifolds.ForHeatingOnly.Count > 0 Then
					' force property to heatingOnly mode
					If wt.PrimaryDesignMode <> RadiantDesignMode.Heating Then wt.PrimaryDesignMode = RadiantDesignMode.Heating
					wt.IsCoolingEnabled = False
				ElseIf wt.Manifolds.ForCoolingOnly.Count > 0 Then
					' force property to coolingOnly mode
					If wt.PrimaryDesignMode <> RadiantDesignMode.Cooling Then wt.PrimaryDesignMode = RadiantDesignMode.Cooling
					wt.IsHeatingEnabled = False
				ElseIf wt.Manifolds.ForHeatingAndCooling.Count > 0 Then
					' assign from document
					wt.PrimaryDesignMode = wt.Document.RadiantDesignDefaults.PrimaryDesignMode
					' Combined supplies keep both modes on. Only the secondary mode is
					' switched on here; the primary one is assumed to be enabled already.
					If wt.PrimaryDesignMode = RadiantDesignMode.Cooling Then
						wt.IsHeatingEnabled = True
					Else
						wt.IsCoolingEnabled = True
					End If
				End If
			Next
			' The system always ends up with at least one supply, even when there are no
			' manifolds.
			If radiantSystem.WaterTempSupplies.Count = 0 Then
				Dim newWT As New WaterTemperatureSupply
				radiantSystem.WaterTempSupplies.Add(newWT)
			End If
		Else
			' temps are locked out. verify manifolds assigned sensible temps. If not, then find the best option, typically the first. If no temps then add a temp
			Dim heatingTemps As WaterTempSupplyCollection = radiantSystem.WaterTempSupplies.FilterByFluid(proj.RadiantDesignDefaults.DefaultHeatingFluid)
			For Each manifold In allmanifolds
				If manifold.NumberOfCircuits > 0 AndAlso manifold.WaterTemperatureSupply Is Nothing Then
					' add temps. look for a heatingwatertemp to assign and create one if one not found
					Dim locatedTemp As WaterTemperatureSupply = heatingTemps.FindExistingWaterTempForManifold(manifold, MaxCircuitsPerRadiantWaterTemp)
					If locatedTemp IsNot Nothing Then
						manifold.WaterTemperatureSupply = locatedTemp
					Else
						Me.CreateNewWaterTemperatureSupply(manifold, proj)
					End If
				End If
				If manifold.WaterTemperatureSupply Is Nothing Then
					' this is the situation where a cooling manifold is added after a water temp has been assigned.
					' in this situation just assign the first heating watertemp
					If heatingTemps.Count > 0 Then
						manifold.WaterTemperatureSupply = heatingTemps(0)
					Else
						Me.CreateNewWaterTemperatureSupply(manifold, proj)
					End If
				End If
			Next
			Dim heatingOnlyFound As Boolean = False
			Dim coolingOnlyFound As Boolean = False
			Dim heatingAndCoolingFound As Boolean = False
			For Each wt In radiantSystem.WaterTempSupplies
				heatingOnlyFound = wt.Manifolds.ForHeatingOnly.Count > 0
				coolingOnlyFound = wt.Manifolds.ForCoolingOnly.Count > 0
				heatingAndCoolingFound = wt.Manifolds.ForHeatingAndCooling.Count > 0
				' Mode flags are forced only when a supply serves a single kind of manifold.
				' Supplies with mixed kinds keep their settings.
				If heatingOnlyFound And Not coolingOnlyFound And Not heatingAndCoolingFound Then
					' only heating mode so setup the properties to traditional mode
					If wt.PrimaryDesignMode <> RadiantDesignMode.Heating Then wt.PrimaryDesignMode = RadiantDesignMode.Heating
					If wt.IsCoolingEnabled = True Then wt.IsCoolingEnabled = False
				ElseIf coolingOnlyFound And Not heatingOnlyFound And Not heatingAndCoolingFound Then
					' only doing cooling so force to cooling mode
					If wt.PrimaryDesignMode <> RadiantDesignMode.Cooling Then wt.PrimaryDesignMode = RadiantDesignMode.Cooling
					If wt.IsHeatingEnabled = True Then wt.IsHeatingEnabled = False
				ElseIf heatingAndCoolingFound And Not heatingOnlyFound And Not coolingOnlyFound Then
					If wt.PrimaryDesignMode = RadiantDesignMode.Cooling Then
						If wt.IsHeatingEnabled = False Then wt.IsHeatingEnabled = True
					Else
						If wt.IsCoolingEnabled = False Then wt.IsCoolingEnabled = True
					End If

				End If

			Next
		End If
		' final check to ensure every manifold has a watertemp as manifolds could have been moved between systems or cleared of assigned circuits
		For Each manifold In allmanifolds
			' Only manifolds with circuits need a supply here; empty manifolds may stay
			' unassigned.
			If manifold.NumberOfCircuits > 0 AndAlso manifold.WaterTemperatureSupply Is Nothing Then
				' add temps. look for a heatingwatertemp to assign and create one if one not found
				Dim locatedTemp As WaterTemperatureSupply = radiantSystem.WaterTempSupplies.FindWaterTempForManifold(manifold, proj.RadiantDesignDefaults.DefaultHeatingFluid, MaxCircuitsPerRadiantWaterTemp)
				If locatedTemp IsNot Nothing Then
					manifold.WaterTemperatureSupply = locatedTemp
				Else
					Me.CreateNewWaterTemperatureSupply(manifold, proj)
				End If
			End If
		Next

	End Sub

	''' <summary>
	''' Gets the water temperature label.
	''' </summary>
	''' <param name="schemeID">The scheme identifier.</param>
	''' <returns>System.String.</returns>
	Protected Overridable Function GetWaterTemperatureLabel(ByVal schemeID As String) As String
		Return "Water Temperature"
	End Function

	Protected Overridable Sub SetupRadiantHeatingWaterTempSupplies(ByVal proj As CADDocument, ByVal allmanifolds As ManifoldCollection)
		Me.SetupRadiantHeatingWaterTempSupplies_WithCooling(proj, allmanifolds)
	End Sub

	''' <summary>
	''' Creates a new water temperature supply and assigns it to the manifold.
	''' </summary>
	''' <param name="manifold">The manifold.</param>
	''' <param name="document">The document.</param>
	Private Sub CreateNewWaterTemperatureSupply(ByVal manifold As DrawingEntities.Manifold, ByVal document As CADDocument)
		Dim newSupply As New WaterTemperatureSupply(Me.GetWaterTemperatureLabel(document.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings.SchemeID))
		document.RadiantHeatingSystem.WaterTempSupplies.Add(newSupply)
		manifold.WaterTemperatureSupply = newSupply
		' Locking makes later setups keep and repair these assignments instead of rebuilding
		' the list.
		document.RadiantHeatingSystem.WaterTempSupplies.IsLocked = True
		newSupply.CleanWaterTempToManifoldState(manifold)
	End Sub

End Class
