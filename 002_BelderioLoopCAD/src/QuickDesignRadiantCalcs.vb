Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.SnowMelt
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Library
Imports Belderio.Units
Imports Belderio.CAD.Document.SupplyReturn
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Heatloss.UI


Imports System.Text.RegularExpressions

''' <summary>
''' Quick Design Radiant Calculations.
''' </summary>
''' <remarks>
''' These calculations are used in the radiant module only and the
''' radiant calculations are found in a different class.
''' </remarks>
Public Class QuickDesignRadiantCalcs


#Region " PRIVATE CLASS MEMBERS "

	''' <summary>
	''' This object is Shared, so the lock serializes recalculation across every instance and every
	''' document, not only within one project.
	''' </summary>
	Private Shared g_syncobject As New Object

#End Region 'PRIVATE CLASS MEMBERS

#Region " CONSTRUCTORS "

#End Region 'CONSTRUCTORS

#Region " PUBLIC METHODS "

	''' <summary>
	''' Updates the radiant calculations to ensure current designs.
	''' </summary>
	''' <param name="proj"></param>
	''' <remarks>
	''' This call updates calculations so that updating the manifolds
	''' has the complete data set needed to make proper decisions. Also
	''' this call must be called prior to running the manifold method.
	''' </remarks>
	Public Sub UpdateRadiantCalcs(proj As CADDocument)

		' Non-radiant documents return without any change, including the cooling flag below.
		If (proj.DocumentType <> DocumentType.Radiant) Then Return
		'core radiant use case

		proj.RadiantDesignDefaults.IsCoolingEnabled = False 'ensuring that the project will Not switch To cooling in auto mode.

		' The whole sequence runs under one lock so that another recalculation cannot interleave
		' and rebuild the manifold or water temp tables halfway through.
		SyncLock g_syncobject

			' The order is required because each step reads what the earlier ones wrote. Circuits
			' need ManifoldLocationID before grouping. Room calculations need Heatloss. Panels
			' need manifold water temps before delta T. Backloss needs the capped
			' RequiredUnitPanelOutput. Flow needs ActualDeltaT, and manifold sizing needs circuit
			' flows.
			AssignCircuitIDToPanels(proj)
			UpdateManifolds(proj)
			UpdateHeatloss(proj)
			UpdateRoomCalculations(proj)
			UpdateWaterTemps(proj)
			AssignWaterTempsToManifolds(proj)
			AssignWaterTempsToPanels(proj)
			CalculateDeltaT(proj)
			UpdateBackloss(proj)
			UpdateFlow(proj)
			RunUpdateManifoldBodyandSupplyReturn(proj)

		End SyncLock

	End Sub

	''' <summary>
	''' Assigns the circuit id to the panels in either the Floorplan or Manifold tab.
	''' </summary>
	''' <param name="proj"></param>
	Private Sub AssignCircuitIDToPanels(proj As CADDocument)

		'algorithm flow
		'1. capture undefined circuit ids
		'2. increment if the input floorplan already has teh circuit ID in it.
		'3. if circuit id is somehow null, increment and set.
		For Each panel As QuickHeatedPanel In proj.AllQuickDesignPanels

			' With the circuit editor disabled, customizations are dropped, and customized panels
			' lose their MultiSpacing.
			If (Not LoopCADAddOnBase.Instance.IsSSModePanelCircuitEditorEnabled) Then

				'the panel is customized.
				If (panel.Circuits.IsCircuitsCustomized) Then
					panel.MultiSpacing = Nothing
				End If

				panel.Circuits.IsCircuitsCustomized = False

			End If


			' Numbering restarts at 1 for each panel, giving names such as "Kitchen.1" and
			' "Kitchen.2".
			Dim i As Integer = 1
			i = 1

			For Each circuit As QuickCircuit In panel.Circuits

				' ManifoldID is reset to the location ID each run, and AssignCircuitsToManifolds
				' may then replace it with a sub-manifold ID.
				circuit.ManifoldLocationID = panel.ManifoldID
				circuit.ManifoldID = panel.ManifoldID
				circuit.RadiantArea = panel
				circuit.Zone = panel.Zone
				circuit.Name = panel.Room.Name & "." & i

				i += 1

			Next

		Next

	End Sub

#Region " MANIFOLD CLASS (do not merge with the code above, keep manifold code separate) "

	''' <summary>
	''' Updates the manifolds and assigns the circuits to them.
	''' </summary>
	''' <param name="proj"></param>
	''' <remarks>
	''' This call must be called prior to running the water temperature
	''' and supply return calculations.
	''' </remarks>
	Private Sub UpdateManifolds(proj As CADDocument)

		'algorithm flow
		'1. capture current manifolds that exists and clear the circuits in order to avoid duplicates.
		'2. add the circuits to their respective manifold id. add the manifold. to the circuit if not added already.
		'3. delete any manifolds with zero circuits
		'4. set the actuators

		'1. capture current manifolds that exists and clear the circuits in order to avoid duplicates.
		For Each manifold As QuickDesignManifold In proj.QuickDesignSettings.Manifolds.ShallowClone

			' Existing manifolds are kept, with their settings and water temp IDs, while their
			' circuit lists are rebuilt. Iterating a shallow clone keeps the loop independent of
			' later changes to the collection.
			manifold.Circuits.Clear()

		Next

		'2. add the circuits to their respective manifold id. add the manifold. to the circuit if not added already.

		For Each circuit In proj.AllQuickDesignPanels.Circuits.ManifoldLocationIDs

			' The loop variable holds a manifold location ID, not a circuit. It is used as the
			' filter and as the base manifold name.
			Dim manSettings As ManifoldSettings = Nothing

			' ********** AUTO MANIFOLD SIZING CODE START **********************************************************************
			' Get manifold settings
			If proj.RadiantDesignDefaults.IsSnowMeltProject Then
				manSettings = proj.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings '*** Fix For SnowMelt Project
			Else
				manSettings = proj.RadiantDesignDefaults.DefaultManifoldSettings
			End If

			Dim maxCircuitsPerManifold As Integer
			If (LoopCADAddOnBase.Instance.IsSSModeManifoldAssignmentEditorEnabled) Then
				maxCircuitsPerManifold = LoopCADAddOnBase.Instance.GetMaxCircuitsPerManifold(manSettings.TypeID, proj, manSettings)
			Else
				' 10000 effectively removes the limit, so all circuits at a location form one
				' group.
				maxCircuitsPerManifold = 10000	'auto assign all panels to new manifold
			End If
			' *********** AUTO MANIFOLD SIZING CODE END ***********************************************************************
			Dim circs = proj.AllQuickDesignPanels.Circuits.FilterByManifoldLoc(circuit)

			AssignCircuitsToManifolds(circs, circuit, maxCircuitsPerManifold)

		Next

		Dim manifold1 As QuickDesignManifold

		For Each circuit As QuickCircuit In proj.AllQuickDesignPanels.Circuits

			If (proj.QuickDesignSettings.Manifolds.Contains(circuit.ManifoldID)) Then

				manifold1 = proj.QuickDesignSettings.Manifolds(circuit.ManifoldID)
				manifold1.Circuits.Add(circuit)

			Else

				' A circuit whose ManifoldID has no manifold yet creates one. This happens for new
				' sub-manifold IDs.
				Dim m As New QuickDesignManifold(proj)

				m.ManifoldID = circuit.ManifoldID
				proj.QuickDesignSettings.Manifolds.Add(m)

				m.ManifoldID = circuit.ManifoldID
				m.Circuits.Add(circuit)

			End If

		Next

		' adding else statement for new actuator functionality.
		For Each manifold As QuickDesignManifold In proj.QuickDesignSettings.Manifolds.ShallowClone
			'if not circuits are added to the manifold after auto address, delete the manifold STARTS HERE
			If manifold.Circuits.Count = 0 Then
				' Removal goes through the clone, so enumeration is not disturbed. Manifolds with
				' no circuits never reach the water temp or sizing steps.
				proj.QuickDesignSettings.Manifolds.Remove(manifold.ManifoldID)
			End If
			'if not circuits are added to the manifold after auto address, delete the manifold ENDS HERE

			'assigning actuators for new actuator functionality. determine the actuator value here STARTS HERE
			If manifold.Circuits.IsMultiZone Then
				manifold.Circuits.SetAllActuators(True)
			Else
				manifold.Circuits.SetAllActuators(False) 'default state
			End If
			'assigning actuators for new actuator functionality. determine the actuator value here ENDS HERE
		Next

		' Renumbering runs after the final circuit lists exist, so numbers start at 1 within each
		' manifold.
		RenumberManifolds(proj)

	End Sub

    ''' <summary>
    ''' Circuits are consumed in collection order, one group after another, and each group becomes
    ''' one sub-manifold. The group sizes from CreateMaxSizeGroups must not add up to more than
    ''' circs.Count, or circs(circuitindex) runs past the end. For example, manID "M1" split into
    ''' three groups gives "M1.A", "M1.B" and "M1.C".
    ''' </summary>
    Public Shared Sub AssignCircuitsToManifolds(circs As QuickCircuitsCollection, manID As String, maxManifoldCircuits As Integer)
        'ALPHA SHEET numbers. 

        Dim datasource As List(Of Integer) = Grouping.CreateMaxSizeGroups(circs.Count, maxManifoldCircuits)
        Dim HasCustomPanels = circs.HasAnyCustomManifolds
        Dim circuitindex As Integer = 0
        Dim subIndex As Integer = 0

        For Each group In datasource
            subIndex += 1
            Dim autoSubManId As String

            ' Groups 1 to 26 get letters, since Chr(64 + 1) is "A" and Chr(64 + 26) is "Z". From
            ' the 27th group on, the plain number is used, as in "27".
            If (subIndex > 26) Then		'Alphabet -> numbers here
                autoSubManId = subIndex
            Else
                autoSubManId = Chr(64 + subIndex)
            End If


            Dim manNewUniqueName As String

            ' A single group keeps the bare location ID only when no circuit has a custom
            ' manifold. Otherwise even one group gets the ".A" suffix.
            If (datasource.Count = 1 And HasCustomPanels = False) Then
                manNewUniqueName = manID
            Else
                manNewUniqueName = manID & "." & autoSubManId
            End If

            For i As Integer = 1 To group 'iterate through the group size and assign the number of circuits

                circs(circuitindex).AutoSubManifoldID = autoSubManId 'assigning the submanifold id for mulit manifold assignment.

                ' A circuit with a CustomManifoldID keeps its ManifoldID, but it still gets the
                ' AutoSubManifoldID and still takes a slot in the group.
                If (circs(circuitindex).CustomManifoldID = String.Empty) Then
                    circs(circuitindex).ManifoldID = manNewUniqueName
                End If

                circuitindex += 1
            Next

        Next

    End Sub

    ''' <summary>
    ''' Renumbers the circuits in each manifold.
    ''' </summary>
    ''' <param name="proj"></param>
    Private Shared Sub RenumberManifolds(proj As CADDocument)

		For Each manifold In proj.QuickDesignSettings.Manifolds
			manifold.Circuits.RenumberCircuits("Circuit", " ", 1)
		Next

	End Sub

	''' <summary>
	''' Gets the number from the Manifold name.
	''' </summary>
	''' <param name="quickDesignManifold"></param>
	''' <remarks>
	''' If the number can not be parsed then zero is returned.
	''' A regex finds the number in the name string such as
	''' Manifold 22, the 22 would be found by the regex.
	''' </remarks>
	Private Shared Function GetManifoldNumber(quickDesignManifold As QuickDesignManifold)

		' Only the first run of digits is returned, as a string, so "M2.B3" gives "2". A name
		' without digits yields an empty string. "0" comes only when Match throws, as it does for
		' a null ManifoldID.
		Dim r As New Regex("\d+")
		Dim m

		Try
			m = r.Match(quickDesignManifold.ManifoldID).Value
		Catch
			m = "0"
		End Try

		Return m

	End Function

#End Region 'MANIFOLD CLASS

	''' <summary>
	''' Updates the heat loss calculations.
	''' </summary>
	''' <param name="proj"></param>
	Private Sub UpdateHeatloss(proj As CADDocument)

		'checking the heatloss drawing only setting and if this is the case,
		'we simply clear the heatloss and return.
		If (proj.DesignSettings.DrawingOnly = True) Then

			' In drawing-only mode, the snow melt and method-specific heat loss steps are both
			' skipped.
			ClearHeatLoss(proj)
			Return

		End If

		' Snow melt calculations build and assign a water temp table of their own. Unless temps
		' are locked, UpdateWaterTemps rebuilds it later in the sequence.
		UpdateSnowMeltCalcs(proj)

		'running the custom room calculations logic. this logic will only run if the room is updated via custon rooms or loaded
		Select Case proj.DesignSettings.HeatlossMethodID

			Case "CSA"

				Dim heatlosscalc As New QuickDesignHeatlossCSA

				heatlosscalc.UpdateHeatloss(proj)

			Case "ASHRAE"

				Dim heatlosscalc As New QuickDesignHeatlossASHRAE

				heatlosscalc.UpdateHeatloss(proj)

			Case CSA2012Heatloss.MethodID

				Dim heatlosscalc As New QuickDesignHeatlossCSA2012

				heatlosscalc.UpdateHeatloss(proj)

			Case Else

				' An unrecognized heat loss method clears room heat loss instead of leaving old
				' values.
				UpdateWarningSsRoomlistTree(proj)

		End Select

	End Sub

	''' <summary>
	''' Updates the room heatloss and flow.
	''' </summary>
	''' <param name="proj"></param>
	Private Sub UpdateRoomCalculations(proj As CADDocument)

		Dim calculations As RadiantCalculations = LoopCADAddOnBase.RadiantCalculations
		Dim Attachment As AttachmentMethod

		For Each floorplan As FloorplanDrawing In proj.Floorplans

			For Each room As QuickDesignArea In floorplan.QuickDesignAreas

				If (room.IsFloorHeated) Then
					' *********** AUTO MANIFOLD SIZING CODE START ***********************************************************
					' refresh required supplement and panel output
					Dim panelSettings As RadiantPanelStructure = room.FloorHeatingPanel.RadiantPanel.PanelStructure
					Dim panelTemp As Measure(Of UnitTemperature) = room.HeatingDesignTemperature
					Dim panelTubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(room.FloorHeatingPanel.TubeTypeID)
					Dim tubeSpacing As Measure(Of UnitLength) = room.FloorHeatingPanel.Spacing
					Dim floorCoveringRV As Measure(Of UnitRValue) = room.FloorCovering.Rv
					' This is output per unit of active area. For example, 2000 W over 20 m² gives
					' 100 W/m². It is recomputed from Heatloss on every run, so the overwrite
					' below does not accumulate.
					room.FloorHeatingPanel.RequiredUnitPanelOutput = room.Heatloss / room.FloorHeatingPanel.ActivePanelHeatingArea
					Dim panelTempCalc As Measure(Of UnitTemperature) = calculations.CalculateRadiantPanelSurfaceTemperature(room.FloorHeatingPanel.RequiredUnitPanelOutput, room.HeatingDesignTemperature)
					Dim unitOutput As Measure(Of UnitPowerFlux)

					' if calculated surface temperature is greater than the target surface temperature -> use the target temperature as maximum temperature
					If (panelTempCalc > room.FloorHeatingPanel.TargetSurfaceTemp) Then
						unitOutput = calculations.CalculateMaxPanelOutputAtSurfaceTemp(room.FloorHeatingPanel.TargetSurfaceTemp, panelTemp)
						panelTempCalc = room.FloorHeatingPanel.TargetSurfaceTemp
					Else
						unitOutput = room.FloorHeatingPanel.RequiredUnitPanelOutput
					End If

					Dim supplyTempCalc As Measure(Of UnitTemperature)
					' With no output needed, the water temperature is taken as the surface
					' temperature, and the water temp calculation is not called.
					If unitOutput > UnitPowerFlux.Zero Then
						supplyTempCalc = calculations.CalculateRadiantDesignWaterTemp(panelSettings, panelTubeType, tubeSpacing, panelTempCalc, panelTemp, floorCoveringRV, unitOutput)
					Else
						supplyTempCalc = panelTempCalc
					End If

					Attachment = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(room.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod)

					Dim maxTempWaterTemp As Measure(Of UnitTemperature) = Attachment.MaxWaterTemperature
					' The cap is the lower of the attachment method's limit and the project limit,
					' which replaces the value assigned just above.
					maxTempWaterTemp = Measure(Of UnitTemperature).Min(Attachment.MaxWaterTemperature, proj.RadiantDesignDefaults.MaxWaterTemperature)

					' The supply temperature is the average water temperature plus half of delta
					' T. If that exceeds the cap, the average is lowered to cap − ΔT/2. For
					' example, a 60 °C cap with a 10 °C delta T allows an average of at most 55
					' °C.
					If (supplyTempCalc + (room.FloorHeatingPanel.RadiantPanel.Heating_DeltaT / 2)) > maxTempWaterTemp Then

						Dim maxWaterTemp As Measure(Of UnitTemperature) = maxTempWaterTemp - (room.FloorHeatingPanel.RadiantPanel.Heating_DeltaT / 2)

						' unitOutput revised to max allowable output at water temperature
						unitOutput = calculations.PanelOutputAtWaterTemp(maxWaterTemp, panelSettings, panelTubeType, tubeSpacing, panelTemp, floorCoveringRV)

						supplyTempCalc = maxWaterTemp

					End If

					room.FloorHeatingPanel.RequiredSurfaceTemp = panelTempCalc
					room.FloorHeatingPanel.AvgRequiredWaterTemp = supplyTempCalc

					' need to specify that supplemental is required heat less available unit panel output where resulting value is positive
					Dim supplemental As Measure(Of UnitPowerFlux) = Measure(Of UnitPowerFlux).Max(room.FloorHeatingPanel.RequiredUnitPanelOutput - unitOutput, UnitPowerFlux.Zero)
					room.SupplementalHeat = supplemental * room.FloorHeatingPanel.ActivePanelHeatingArea

					' update revised unit panel output
					room.FloorHeatingPanel.RequiredUnitPanelOutput = unitOutput

					' ********** AUTO MANIFOLD SIZING CODE END *****************************************************************
				End If

			Next

		Next

	End Sub

	''' <summary>
	''' Updates the water temps based upon the highest water temp.
	''' </summary>
	''' <param name="proj"></param>
	''' <remarks>
	''' This call updates the water temps in the various manifolds
	''' and in the panels. This call is based off the make use of the
	''' highest room temperature. The call updates the water temps
	''' for the Floorplan and Manifold tab.
	''' </remarks>
	Private Sub UpdateWaterTemps(proj As CADDocument)

		Dim highestRoomTemps As New TemperatureCollection

		' locked water temps are reset and raised again when assigned to the manifolds,
		' otherwise the water temp table is rebuilt
		If (proj.QuickDesignSettings.WaterTempsLocked) And (proj.QuickDesignSettings.WaterTemps.Count > 0) Then
			For Each wt As QuickDesignWaterTemp In proj.QuickDesignSettings.WaterTemps
				wt.Temperature = 0 * UnitTemperature.Celcius
			Next
		Else

			' clearing water temp table.
			proj.QuickDesignSettings.WaterTemps.Clear()

			For Each manifold As QuickDesignManifold In proj.QuickDesignSettings.Manifolds

				If (manifold.Circuits.Count > 0) Then
					highestRoomTemps.Add(manifold.Circuits.HighestRequiredTemp)
				End If

				'1. assigned manifold circuits watertemp to the water temp list.
				'2. assigned water temp to the panel
				manifold.WaterTempID = String.Empty

			Next

			If highestRoomTemps.Count > 0 Then

				Dim supplySpread As Measure(Of UnitTemperatureDiff) = LoopCADAddOnBase.RadiantCalculations.RadiantHeatingWaterSupplySpread
				Dim selected As New TemperatureCollection

				selected = WaterTemperatureGrouping.GroupTemperatures(highestRoomTemps, proj.RadiantDesignDefaults.MaxNumTemps, supplySpread)
				' IDs restart at "1" on each rebuild, so an ID may point to a different
				' temperature than it did on the previous run.
				Dim tempName As Integer = 1

				For Each highRoomTemp As Measure(Of UnitTemperature) In selected

					Dim watertemp As New QuickDesignWaterTemp(proj)
					watertemp.Temperature = highRoomTemp
					watertemp.WaterTempID = tempName.ToString
					watertemp.Name = "Water Temp " & tempName.ToString
					proj.QuickDesignSettings.WaterTemps.Add(watertemp)

					tempName += 1

				Next

			End If

		End If

	End Sub

	''' <summary>
	''' Assigns and updates the water temps to the manifolds.
	''' </summary>
	''' <param name="proj"></param>
	Private Sub AssignWaterTempsToManifolds(proj As CADDocument)

		Dim wTemp As QuickDesignWaterTemp

        For Each man As QuickDesignManifold In proj.QuickDesignSettings.Manifolds

            Dim temp As Measure(Of UnitTemperature) = man.Circuits.HighestRequiredTemp

            ' A manifold that keeps its ID can only raise that water temp, never lower it.
            ' Manifolds whose ID was cleared get the entry chosen by FindWaterTempSupply.
            If (proj.QuickDesignSettings.WaterTemps.Contains(man.WaterTempID)) Then

                wTemp = proj.QuickDesignSettings.WaterTemps(man.WaterTempID) 'return water temperature from water temp collection via issue header

                If wTemp.Temperature Is Nothing Then
                    wTemp.Temperature = temp 'assign highest required temp to water temp if null.
                ElseIf wTemp.Temperature < temp Then
                    wTemp.Temperature = temp 'if the highest req temp is less than Circuit highest required temp
                End If

            Else
                wTemp = proj.QuickDesignSettings.WaterTemps.FindWaterTempSupply(temp)
            End If

            man.WaterTempID = wTemp.WaterTempID

        Next

	End Sub

	''' <summary>
	''' Assigns the water temperatures to the heated panels in the floorplans.
	''' </summary>
	''' <param name="proj"></param>
	Private Sub AssignWaterTempsToPanels(proj As CADDocument)

		For Each panel As QuickHeatedPanel In proj.AllQuickDesignPanels

			If panel.Circuits.Count > 0 Then 'assinging water temp to panel via manifold watertemp assignament
				' Only the first circuit's manifold decides the panel water temp. The panel's
				' circuits may have been split across sub-manifolds in AssignCircuitsToManifolds.
				Dim manifold As QuickDesignManifold = proj.QuickDesignSettings.Manifolds(panel.Circuits(0).ManifoldID)
				panel.ActualSuppliedWaterTemp = proj.QuickDesignSettings.WaterTemps(manifold.WaterTempID).Temperature
			End If

		Next

	End Sub

	''' <summary>
	''' Calculates and sets the delta T for radiant heating and auxiliary heating.
	''' </summary>
	''' <param name="proj"></param>
	Private Sub CalculateDeltaT(proj As CADDocument)

		For Each floorplan As FloorplanDrawing In proj.Floorplans
			For Each room As QuickDesignArea In floorplan.QuickDesignAreas

				If room.IsFloorHeated Then

					' Without a supplied water temp, the room design temperature stands in, which
					' yields only the minimum delta T.
					If (room.FloorHeatingPanel.ActualSuppliedWaterTemp Is Nothing) Then
						room.FloorHeatingPanel.ActualSuppliedWaterTemp = room.HeatingDesignTemperature
					End If

					Dim ActualRoomTemp As Measure(Of UnitTemperature)

					If (room.FloorHeatingPanel.RadiantPanel.DeltaTMode = CircuitDeltaTMode.DeltaT) Then
						ActualRoomTemp = room.FloorHeatingPanel.ActualSuppliedWaterTemp - room.FloorHeatingPanel.RadiantPanel.Heating_DeltaT

					Else
						' Outside DeltaT mode, twice any excess of supply over the required supply
						' is also taken off the return. For example, supply 50, required 45 and
						' delta T 10 give a return of 50 − 10 − 10 = 30.
						ActualRoomTemp = room.FloorHeatingPanel.ActualSuppliedWaterTemp - room.FloorHeatingPanel.RadiantPanel.Heating_DeltaT - (room.FloorHeatingPanel.ActualSuppliedWaterTemp - room.FloorHeatingPanel.RequiredSupplyWaterTemp) * 2

					End If

					' The return temperature is never allowed below the room design temperature
					' plus 5 °F (about 2.8 K). This caps ActualDeltaT.
					If ActualRoomTemp < room.HeatingDesignTemperature + 5 * UnitTemperatureDiff.Fahernheit Then

						ActualRoomTemp = room.HeatingDesignTemperature + 5 * UnitTemperatureDiff.Fahernheit

					End If

					room.FloorHeatingPanel.ActualDeltaT = room.FloorHeatingPanel.ActualSuppliedWaterTemp - ActualRoomTemp

				End If

			Next

		Next

	End Sub

	''' <summary>
	''' Updates the backloss if the backloss mode is set to auto
	''' </summary>
	''' <param name="proj"></param>
	Private Sub UpdateBackloss(proj As CADDocument)

		Select Case proj.DesignSettings.HeatlossMethodID

			' Under CSA2012, backloss is recalculated for every area, whatever its BacklossMode.
			Case CSA2012Heatloss.MethodID
				'In this case we force recalculate the backloss for all areas since their structures need to be set automatically by the CAD
				'And they will be used to calculate the backloss for the panel. So we force the recalculation for all areas
				QuickDesignHeatlossCSA2012.UpdateBackloss(proj)

			Case Else


				For Each floorplan As FloorplanDrawing In proj.Floorplans
					For Each room As QuickDesignArea In floorplan.QuickDesignAreas

						If (room.IsFloorHeated = True And room.Floorplan IsNot Nothing) Then
							' Manual areas keep the backloss they already hold.
							If room.BacklossMode = BackLossMode.Auto Then 'for an area to run backloss auto calc the mode needs to be set to auto first.
								room.FloorHeatingPanel.BackLoss = CalculateBackLoss(proj, room) 'calculating for heated floor areas only
							End If

						End If

					Next
				Next
		End Select

	End Sub

	''' <summary>
	''' Updates the flow to the floor heating panel in the areas.
	''' </summary>
	''' <param name="proj"></param>
	Private Sub UpdateFlow(proj As CADDocument)

		For Each floorplan As FloorplanDrawing In proj.Floorplans
			For Each room As QuickDesignArea In floorplan.QuickDesignAreas

				If (room.IsFloorHeated) And (room.Floorplan IsNot Nothing) Then
					Dim panel As QuickHeatedPanel = room.FloorHeatingPanel 'since the calculations are written in terms of panels.
					Dim fu As Fluid = proj.RadiantDesignDefaults.DefaultHeatingFluid
					Dim avgTemp As Measure(Of UnitTemperature) = panel.ActualSuppliedWaterTemp - panel.ActualDeltaT / 2

					' A delta T of zero or less would make the flow division invalid, so those
					' panels get zero flow instead.
					If panel.TotalRadiantLoad IsNot Nothing And panel.ActualDeltaT > 0 * UnitTemperatureDiff.Fahernheit Then

						' Flow per circuit is load / circuits / heat capacity / delta T / density,
						' with fluid properties fixed at 30 °C. For example, 3000 W over 2
						' circuits with cp 4180 J/kg·K, delta T 10 K and density 996 kg/m³ gives
						' about 3.6e-5 m³/s, which is about 0.57 USGPM.
						Dim flowrate As Measure(Of UnitVolumetricFlowRate) = ((((panel.TotalRadiantLoad / panel.NumCircuits) / fu.HeatCapacity(30 * UnitTemperature.Celcius)) / panel.ActualDeltaT) / fu.Density(30 * UnitTemperature.Celcius))	'FIXED temperature based on those in RadiantProject.RecalculateManifoldSupplyReturn
						' Multiplying back by NumCircuits cancels the division, so the total is
						' load / (cp · ΔT · ρ). The per-circuit split comes only from
						' AllocateFlowByArea below.
						panel.TotalFlowRate = flowrate * panel.NumCircuits

						Dim circuitTubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(panel.TubeTypeID)
						panel.Circuits.AllocateFlowByArea(panel.TotalFlowRate)

						For Each circuit As QuickCircuit In panel.Circuits
							circuit.HeadLoss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(circuitTubeType, circuit.TotalLength, circuit.Flow, avgTemp, fu)

							' Each circuit's load is its share of the flow. For example, 0.3 of
							' 1.0 USGPM takes 30% of the panel load. Zero flows give zero load
							' rather than dividing by zero.
							If circuit.Flow.RawValue > 0 And panel.TotalFlowRate.RawValue > 0 Then
								circuit.TotalLoad = (circuit.Flow / panel.TotalFlowRate) * panel.TotalRadiantLoad
							Else
								circuit.TotalLoad = UnitPower.Zero
							End If

						Next
					Else
						' In this branch the circuits' HeadLoss and TotalLoad are not reassigned
						' and keep whatever values they had.
						panel.TotalFlowRate = 0 * UnitVolumetricFlowRate.USGPM
						panel.Circuits.AllocateFlowByLength(UnitVolumetricFlowRate.Zero)
					End If

					panel = Nothing

				End If

			Next

		Next

	End Sub

	''' <summary>
	''' clearing all heatloss
	''' </summary>
	''' <param name="proj"></param>
	Private Sub ClearHeatLoss(proj As CADDocument)

		For Each floor As FloorplanDrawing In proj.Floorplans

			Dim rooms As QuickDesignAreaCollection = floor.QuickDesignAreas

			For Each room As QuickDesignArea In rooms

				room.ClearHeatloss()
				room.InfiltrationHeatloss.Clear()
				room.ManualUnitHeatLoss = UnitPowerFlux.Zero
				room.FloorHeatingPanel.Supplemental = UnitPower.Zero
				room.FloorHeatingPanel.TotalFlowRate = UnitVolumetricFlowRate.Zero
				room.FloorHeatingPanel.Circuits.AllocateFlowByArea(UnitVolumetricFlowRate.Zero) 'setting the flow to 0 for the individual circuit.

			Next
		Next


		For Each floor As FloorplanDrawing In proj.Floorplans

			For Each room As QuickSnowMeltArea In floor.QuickSnowMeltDesignAreas

				'Detecting snowmelt project and clearing those values
				room.IsManualHeatloss = True
				room.ManualUnitHeatLoss = UnitPowerFlux.Zero
				room.FloorHeatingPanel.Supplemental = UnitPower.Zero
				room.FloorHeatingPanel.TotalFlowRate = UnitVolumetricFlowRate.Zero
				room.FloorHeatingPanel.Circuits.AllocateFlowByArea(UnitVolumetricFlowRate.Zero) 'setting the flow to 0 for the individual circuit.

			Next

		Next
	End Sub

	''' <summary>
	''' Clears out the heatloss from the area objects.
	''' </summary>
	''' <param name="proj"></param>
	Private Sub UpdateWarningSsRoomlistTree(proj As CADDocument)

		'loop through the building view and clear everything

		For Each floor As FloorplanDrawing In proj.Floorplans

			Dim rooms As QuickDesignAreaCollection = floor.QuickDesignAreas

			For Each room As QuickDesignArea In rooms

				room.ClearHeatloss()

				room.InfiltrationHeatloss.Clear()

			Next

		Next

	End Sub

	'This function updates the Heat Loss values ONLY in the program. These are used to generate drawing items (when they are drawn)
	Public Sub UpdateSnowMeltCalcs(proj As CADDocument)

		' Note: target surface temperature is revised AFTER calculated load is calculated. This is because iceMeltCalcs 
		' function requires absolute temperature (unaffected by use of revised target temperature) to properly calculate 
		' snowmelt load. Setting RevisedTargetTemperature on floor heating panel (using property such that target 
		' temperature (in deg C) is changed nothing else) now causes automatic required water temperature calculation.
		' This function is run again if, say, ambient temperature is changed to ensure surface temperature and required
		' water temperature is always up to date.

		Dim snowMeltCalcs As SnowMeltLoadcalculations = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(proj)
		'the snowmelt calcs interface to the snowmelt methods so we are storing the built in calcs inside of that object. 

		'Defining the method being used to perform the backloss calcs.
		snowMeltCalcs.ValidateSettings(proj)

		'running snowmelt snow loading
		For Each floor As FloorplanDrawing In proj.Floorplans
			For Each room As QuickSnowMeltArea In floor.QuickSnowMeltDesignAreas

				Dim rv As RadiantPanelStructure
				Dim unitOutput As Measure(Of UnitPowerFlux)
				Dim panelTubeType As TubeType
				Dim tubeSpacing As Measure(Of UnitLength)
				Dim avgTempWaterSnowMelt As Measure(Of UnitTemperature)
				Dim supplemental As Measure(Of UnitPowerFlux)

				' need to specify that snowMeltCalcs is set when load is loaded
				room.CalculatedLoad = snowMeltCalcs.Load(room)

				' set revised target surface temperature to target surface temperature
				' revisedTargetTemperature can be set by external program wanting to range from max 
				' tubespacing to min tubespacing x4 to determine effect of changing panel tubing spacing.
				' the conversion from absolute to deltaT values is done when temperature is set
				room.FloorHeatingPanel.TargetSurfaceTemp = room.DesignSurfaceTemperature


				' Cache function variables
				rv = room.FloorHeatingPanel.RadiantPanel.PanelStructure
				panelTubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(room.FloorHeatingPanel.TubeTypeID)
				tubeSpacing = room.FloorHeatingPanel.Spacing

				' heatloss for a slab snowmelt is unused - this is only added as a placeholder value
				' SnowMeltLoad will be used instead
				room.FloorHeatingPanel.RequiredUnitPanelOutput = room.SnowMeltLoad / room.FloorHeatingPanel.ActivePanelHeatingArea
				unitOutput = room.FloorHeatingPanel.RequiredUnitPanelOutput

				avgTempWaterSnowMelt = snowMeltCalcs.SnowMeltCalcs.TempWaterMeanSnowMelt(rv, panelTubeType, tubeSpacing, unitOutput, room.FloorHeatingPanel.TargetSurfaceTemp)

				' need to specify that supplemental is required heat less available unit panel output where resulting value is positive
				LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(room.FloorHeatingPanel.RadiantPanel.PanelStructure.AttachmentMethod)


				room.FloorHeatingPanel.Supplemental = UnitPower.Zero


				room.FloorHeatingPanel.AvgRequiredWaterTemp = avgTempWaterSnowMelt


				supplemental = Measure(Of UnitPowerFlux).Max(room.FloorHeatingPanel.RequiredUnitPanelOutput - unitOutput, UnitPowerFlux.Zero)
				' This scales by the full room area, whereas heated rooms use
				' ActivePanelHeatingArea.
				room.FloorHeatingPanel.Supplemental = supplemental * room.Area

				Select Case room.BacklossMode

					Case BackLossMode.Auto
						' The outdoor design temperature is read from proj.
						Dim TempOD As Measure(Of UnitTemperature) = proj.RadiantDesignDefaults.SnowMeltSettings.OutdoorDesignTemp

						'calculate the snow melt backloss based on the rule of the surface temp , outdoor temp and rvbellow tubing
						room.FloorHeatingPanel.BackLoss = BelderioSnowMeltLossCalculations.GetHeatLossSnowMelt(room.FloorHeatingPanel.RadiantPanel.PanelStructure.RvBelowTubingLayer, TempOD, avgTempWaterSnowMelt, room.Area) '*** Fix to use cumulative RV below tubing		

					Case BackLossMode.Manual 'backloss mode is now managed in the background

				End Select

			Next

		Next

		Dim tempCollection As New TemperatureCollection

		'continue with original normal processing.

		'only refresh the water temp if the WaterTempLocked is not true.
		If Not (proj.QuickDesignSettings.WaterTempsLocked And proj.QuickDesignSettings.WaterTemps.Count > 0) Then

			' clearing water temp table.
			proj.QuickDesignSettings.WaterTemps.Clear()

			' step iterating the manifold collection to get the highest water temp.
			For Each manifold As QuickDesignManifold In proj.QuickDesignSettings.Manifolds

				tempCollection.Add(manifold.Circuits.HighestRequiredTemp)

				manifold.WaterTempID = String.Empty

			Next

			' step Creating a list of unique temperatures depending on the spacing criteria and the maximum number of temperatures.
			If tempCollection.Count > 0 Then

				'After deltaT has been calculated we get new override surface temps and automatically adjust the watertemp to the spacing

				' calculating the waterTempdiff
				Dim supplySpread As Measure(Of UnitTemperatureDiff) = LoopCADAddOnBase.RadiantCalculations.RadiantHeatingWaterSupplySpread
				Dim selectedTemperatures As TemperatureCollection = New TemperatureCollection

				selectedTemperatures = WaterTemperatureGrouping.GroupTemperatures(tempCollection, proj.RadiantDesignDefaults.MaxNumTemps, supplySpread)

				Dim i As Integer = 1
				For Each tmpTemp In selectedTemperatures
					Dim newTemp = New QuickDesignWaterTemp(proj)
					newTemp.Temperature = tmpTemp
					newTemp.WaterTempID = i.ToString
					newTemp.Name = "Water Temp " & i.ToString
					proj.QuickDesignSettings.WaterTemps.Add(newTemp)

					i += 1
				Next
			End If
		End If

		'assigning water temp to the manifold
		For Each manifold As QuickDesignManifold In proj.QuickDesignSettings.Manifolds

			Dim highestRequiredTemp As Measure(Of UnitTemperature) = manifold.Circuits.HighestRequiredTemp

			Dim wTemp As QuickDesignWaterTemp
			If proj.QuickDesignSettings.WaterTemps.Contains(manifold.WaterTempID) Then
				wTemp = proj.QuickDesignSettings.WaterTemps(manifold.WaterTempID) 'return water temperature from water temp collection via issue header
				If wTemp.Temperature Is Nothing Then
					wTemp.Temperature = highestRequiredTemp 'assign highest required temp to water temp if null.
				ElseIf wTemp.Temperature < highestRequiredTemp Then
					wTemp.Temperature = highestRequiredTemp 'if the highest req temp is less than Circuit highest required temp
				End If
			Else
				wTemp = proj.QuickDesignSettings.WaterTemps.FindWaterTempSupply(manifold.Circuits.HighestRequiredTemp)
			End If

			manifold.WaterTempID = wTemp.WaterTempID

		Next

		AssignWaterTempsToPanels(proj)

		For Each floor As FloorplanDrawing In proj.Floorplans

			For Each room As QuickSnowMeltArea In floor.QuickSnowMeltDesignAreas

				Dim actualTemp As Measure(Of UnitTemperature)
				If room.FloorHeatingPanel.RadiantPanel.DeltaTMode = CircuitDeltaTMode.DeltaT Then
					actualTemp = room.FloorHeatingPanel.ActualSuppliedWaterTemp - room.FloorHeatingPanel.RadiantPanel.Heating_DeltaT
				Else
					actualTemp = room.FloorHeatingPanel.ActualSuppliedWaterTemp - room.FloorHeatingPanel.RadiantPanel.Heating_DeltaT - (room.FloorHeatingPanel.ActualSuppliedWaterTemp - room.FloorHeatingPanel.RequiredSupplyWaterTemp) * 2
				End If

				' Snow melt returns are floored at a fixed 40 °F, not at an offset from a room
				' temperature.
				If actualTemp < 40 * UnitTemperatureDiff.Fahernheit Then
					actualTemp = 40 * UnitTemperatureDiff.Fahernheit
				End If

				room.FloorHeatingPanel.ActualDeltaT = room.FloorHeatingPanel.ActualSuppliedWaterTemp - actualTemp

			Next

		Next

		'calculating the circuit head loss.
		For Each floor As FloorplanDrawing In proj.Floorplans

			For Each room As QuickSnowMeltArea In floor.QuickSnowMeltDesignAreas

				If (room.Floorplan IsNot Nothing) Then
					Dim panel As QuickHeatedPanel = room.FloorHeatingPanel 'since the calculations are written in terms of panels.
					Dim fu As Fluid = proj.RadiantDesignDefaults.DefaultSnowMeltFluid
					Dim avgTemp As Measure(Of UnitTemperature) = panel.ActualSuppliedWaterTemp - panel.ActualDeltaT / 2

					If panel.TotalRadiantLoad IsNot Nothing Then

						' Calculate flowrate based on the supply and return legs of the heating circuit	
						'	r1 = supply temp
						'   r2 = supply temp - radiant/snow/ice heating load / flow rate * heat capacity * density
						'   r2 = supply temp - heating load /  flow rate / (1 / heat capacity) / density
						' 	r2 - supply temp = heating load / (flow rate * (1 / heat capacity)* density

						Dim flowrate As Measure(Of UnitVolumetricFlowRate) = ((((panel.TotalRadiantLoad / panel.NumCircuits) / fu.HeatCapacity(30 * UnitTemperature.Celcius)) / panel.ActualDeltaT) / fu.Density(30 * UnitTemperature.Celcius))	'FIXED temperature based on those in RadiantProject.RecalculateManifoldSupplyReturn
						panel.TotalFlowRate = flowrate * panel.NumCircuits

						panel.Circuits.AllocateFlowByArea(panel.TotalFlowRate) 'assigning the flow to the individual circuit based on area.

						Dim circuitTubeType As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(panel.TubeTypeID)

						For Each circuit As QuickCircuit In panel.Circuits

							circuit.HeadLoss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(circuitTubeType, circuit.TotalLength, circuit.Flow, avgTemp, fu)

							If circuit.Flow.RawValue > 0 And panel.TotalFlowRate.RawValue > 0 Then
								circuit.TotalLoad = (circuit.Flow / panel.TotalFlowRate) * panel.TotalRadiantLoad
							Else
								circuit.TotalLoad = UnitPower.Zero
							End If

						Next
					Else
						panel.TotalFlowRate = 0 * UnitVolumetricFlowRate.USGPM
						panel.Circuits.AllocateFlowByArea(UnitVolumetricFlowRate.Zero)
					End If

					panel = Nothing

				End If

			Next

		Next

	End Sub


	''' <summary>
	''' Updates the Manifold Body Headloss and the Supply Return.
	''' </summary>
	''' <param name="proj"></param>
	Private Sub RunUpdateManifoldBodyandSupplyReturn(proj As CADDocument)

		Dim srDefaults As SupplyReturnDefaults = proj.RadiantDesignDefaults.SupplyReturnDefaults
		Dim settings As ManifoldSettings = Nothing

		For Each manXX In proj.QuickDesignSettings.Manifolds

			'Here we check to see if there is something at the manifold level we should use. Like the snowmelt settings
			If manXX.Settings Is Nothing Then
				' The settings type follows the first panel's room, so a manifold whose first
				' panel is a snow melt area uses the snow melt defaults.
				If manXX.Circuits.Panels.Count > 0 Then
					If (TypeOf manXX.Circuits.Panels(0).Room Is QuickSnowMeltArea) = True Then
						settings = manXX.Circuits.Panels(0).Room.Document.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings
					Else
						settings = manXX.Circuits.Panels(0).Room.Document.RadiantDesignDefaults.DefaultManifoldSettings
					End If
				End If
			Else
				settings = manXX.Settings
			End If

			' settings is not reset for each manifold. A manifold with no Settings and no panels
			' therefore reuses the previous manifold's settings, and the loop stops only if no
			' earlier manifold set one.
			If settings Is Nothing Then Exit For

			Dim manifoldFluid As Fluid

			If proj.RadiantDesignDefaults.IsSnowMeltProject Then
				manifoldFluid = proj.RadiantDesignDefaults.DefaultSnowMeltFluid
			Else
				manifoldFluid = proj.RadiantDesignDefaults.DefaultHeatingFluid
			End If


			' The average temperature is the highest required water temp minus half of the largest
			' delta T. For example, 50 °C and 10 °C give 45 °C.
			manXX.AverageTemperature = manXX.Circuits.Panels.HighestRequiredWaterTemp - manXX.Circuits.Panels.MaxDeltaT / 2

			manXX.Flow = manXX.Circuits.TotalFlow

			manXX.Fluid = manifoldFluid

			'running the SS manifold update

			LoopCADAddOnBase.RadiantCalculations.UpdateSSManifold(manXX)

			' Manifolds without circuits were removed in UpdateManifolds, so the per-circuit flow
			' division has a nonzero count.
			manXX.BodyHeadloss = LoopCADAddOnBase.RadiantCalculations.CalculateManifoldBodyHeadloss(settings, manXX.Circuits.Count, manXX.Flow, manXX.Flow / manXX.Circuits.Count, manifoldFluid, manXX.AverageTemperature)

			' supply return
			' should be the highest required water temperature for manifold and not necessarily the manifold water temperature
			If LoopCADAddOnBase.Instance.IsProjectSupplyReturnEnabled(proj) Then
				LoopCADAddOnBase.RadiantCalculations.CalculateManifoldSupplyReturn(settings, proj.RadiantDesignDefaults.AutoPipeSizingSettings, manXX.SupplyReturnInfo, srDefaults, manXX.Flow, manifoldFluid, manXX.AverageTemperature, proj.RadiantDesignDefaults.OEMProjectSettings)
			Else
				' clear supply return, set as auto-sized to ensure that when feature enabled supply return length is updated and set as auto-sized (legacy revisions)

				Dim autoResult As New SupplyReturnInformation

				' With supply return disabled, a zero-length auto-sized entry replaces any earlier
				' sizing. This lets the lines be re-sized once the feature is enabled.
				autoResult.IsAutoSized = True
				autoResult.Length = 0.0 * UnitLength.Feet

				manXX.SupplyReturnInfo = autoResult

			End If

		Next

	End Sub

#End Region 'PUBLIC METHODS

#Region " SUPPORT METHODS "

	''' <summary>
	''' Each floor adds its heated panels first, then its snow melt panels.
	''' </summary>
	Public Shared Function GetAllPanels(doc As CADDocument) As QuickHeatedPanelCollection

		Dim panels As New QuickHeatedPanelCollection

		For Each floor As FloorplanDrawing In doc.Floorplans
			panels.Add(floor.QuickDesignAreas.HeatedPanels)
			panels.Add(floor.QuickSnowMeltDesignAreas.HeatedPanels) 'collect the snowmelt rooms
		Next

		Return panels

	End Function

#End Region 'SUPPORT METHODS

#Region " BACKLOSS METHODS "

	''' <summary>
	''' Calculates backloss for the area.
	''' </summary>
	''' <param name="proj"></param>
	''' <param name="area"></param>
	''' <returns></returns>
	Private Function CalculateBackLoss(proj As CADDocument, area As QuickDesignArea) As Measure(Of UnitPower)
		Dim panelLosses As IPanelLossCalculations = New CSAPanelLossCalculations
		Dim backLoss As Measure(Of UnitPower) = Nothing

		' Note - spec ignores insulating rvs due to area decreasing based on floor thickness
		Dim panelTemp As Measure(Of UnitTemperature) = area.FloorHeatingPanel.RequiredSurfaceTemp
		Dim rv As RadiantPanelStructure = area.FloorHeatingPanel.RadiantPanel.PanelStructure

		Select Case area.StructureType
			Case Heatloss.FloorplanStructureType.Suspended
				Dim qdHeatloss As New QuickDesignHeatlossASHRAE

				' The temperature of the space below comes from the ASHRAE helper, whatever the
				' project's heat loss method.
				Dim roomTemp As Measure(Of UnitTemperature) = qdHeatloss.SpaceBelowTemp(area)
				backLoss = panelLosses.PanelLossSuspended(rv, area.FloorHeatingPanel.RequiredUnitPanelOutput, area.FloorHeatingPanel.TubingArea, panelTemp, roomTemp, area.FloorCovering.Rv)

			Case Heatloss.FloorplanStructureType.Slab
				' A FoundationLossModel other than the two handled leaves backLoss as Nothing.
				Select Case proj.DesignSettings.FoundationLossModel
					Case FoundationLossModel.CSA2012
						Dim building As CSABuilding
						Dim csaRoom As Room

						building = QuickDesignHeatlossCSA2012.ConvertBuildingCSA(proj)
						csaRoom = QuickDesignHeatlossCSA2012.ConvertRoomCSA(area)

						CSA2012.Calculations.CalculateSlabFloor(csaRoom, building)

						backLoss = csaRoom.SlabFloor.HeatedPanelBackLoss

					Case FoundationLossModel.Standard

						Dim perimeter As Measure(Of UnitLength) = 0.0 * UnitLength.Meters
						perimeter = area.ExposedWallLength
						backLoss = panelLosses.PanelLossSlab(rv, area.Constructions.CSASlab, area.FloorHeatingPanel.RequiredUnitPanelOutput, area.FloorHeatingPanel.TubingArea, perimeter, panelTemp, area.FloorCovering.Rv, area.Document.DesignSettings.SoilTemperature, area.Document.DesignSettings.SoilType.Factor)
				End Select

			Case Heatloss.FloorplanStructureType.Basement
				Select Case proj.DesignSettings.FoundationLossModel
					Case FoundationLossModel.CSA2012
						Dim building As CSABuilding
						Dim csaRoom As Room

						building = QuickDesignHeatlossCSA2012.ConvertBuildingCSA(proj)
						csaRoom = QuickDesignHeatlossCSA2012.ConvertRoomCSA(area)

						CSA2012.Calculations.CalculateBasementLoss(csaRoom, building)

						backLoss = csaRoom.BasementFloor.HeatedFloorBackloss

					Case FoundationLossModel.Standard
						Dim perimeter As Measure(Of UnitLength) = 0.0 * UnitLength.Meters

						perimeter = area.ExposedWallLength

						backLoss = panelLosses.PanelLossBasement(rv, area.Constructions.CSABasement, area.FloorHeatingPanel.RequiredUnitPanelOutput, area.FloorHeatingPanel.TubingArea, perimeter, area.AverageDepthBelowGrade, panelTemp, area.FloorCovering.Rv, area.Document.DesignSettings.SoilTemperature, area.Document.DesignSettings.SoilType.Factor)

				End Select

			' Structure types other than suspended, slab and basement have no backloss.
			Case Else
				backLoss = UnitPower.Zero

		End Select

		Return backLoss
	End Function

#End Region

End Class
