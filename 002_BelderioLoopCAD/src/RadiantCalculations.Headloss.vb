Imports Belderio.Library
Imports Belderio.LoopCAD.Plumbing.PipeNetwork
Imports Belderio.LoopCAD.SystemCurve
Imports Belderio.Radiant
Imports Belderio.Quotation.Extensions
Imports Belderio.Units
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.Calculations
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.SupplyReturn

Partial Public Class RadiantCalculations

    ''' <summary>
    ''' Every exception is swallowed, so a failure to update the UI never interrupts the tubing
    ''' area calculation. The view is refreshed only for the current floorplan, near 100
    ''' percent, and while the drawing view is shown.
    ''' </summary>
    Private Sub TubingAreaCalculator_Progress(ByVal sender As Object, ByVal e As TubingAreaCalculator.TubingAreaCalculatorProgressArgs) Handles m_TAC.Progress
        Try
            If Belderio.CAD.Application.App.AW.MainForm IsNot Nothing Then
                If Belderio.CAD.Application.App.AW.CurrentDocument.CurrentFloorplan Is e.Floorplan AndAlso e.PercentDone > 99 AndAlso Belderio.CAD.Application.App.AW.MainForm.IsDrawingView Then Belderio.CAD.Application.App.AW.InvokeRefreshView()
                If Belderio.CAD.Application.App.AW.ProgressForm IsNot Nothing Then Belderio.CAD.Application.App.AW.ProgressForm.UpdateProgress(CInt(e.PercentDone), "Updating Calculations: " & e.Floorplan.Name & " - " & e.RadiantArea.Name)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function ReynoldsNumber(ByVal tubeInnerDiameter As Measure(Of UnitLength), ByVal flowRate As _
                                   Measure(Of UnitVolumetricFlowRate), ByVal fluid As Fluid, _
                                   ByVal fluidTemperature As Measure(Of UnitTemperature)) As Double
    
        ' Density and viscosity are both taken at the same fluid temperature, so the result
        ' changes with temperature at a fixed flow.
        Dim fluidDensity As Measure(Of UnitDensity) = fluid.Density(fluidTemperature)
        Dim fluidViscosity As Measure(Of UnitViscosity) = fluid.Viscosity(fluidTemperature)
    
        ' Mean velocity is flow divided by bore area, pi * (D/2)^2. Example: 1e-4 m³/s in a
        ' 0.02 m bore gives area 3.14e-4 m² and velocity about 0.318 m/s.
        Dim velocity As Measure(Of UnitVelocity) = flowRate / (((tubeInnerDiameter / 2) ^ 2) * Math.PI)
    
        ' Re = density * velocity * diameter / viscosity. This is dimensionless only if
        ' Viscosity returns dynamic viscosity. Example: 1000 kg/m³ * 0.318 m/s * 0.02 m /
        ' 0.001 Pa·s gives about 6366.
        Return (((fluidDensity * velocity) * tubeInnerDiameter) / fluidViscosity).DimensionlessValue
    End Function

    ''' <summary>
    ''' Uses the darcy weisbach formula to calculate headloss in pex tubing
    ''' </summary>
    Public Overridable Function PexPipeHeadloss(ByVal Tubetype As TubeType, ByVal length As Measure(Of UnitLength), _
                                                ByVal flowRate As Measure(Of UnitVolumetricFlowRate), ByVal temperature As Measure(Of UnitTemperature),
                                                ByVal fluid As Fluid) As Measure(Of UnitPressure)
        Return Headloss.CircuitHeadloss_DarcyWeisbach(flowRate, temperature, length, Tubetype.SizeID, fluid)
    End Function

    Public Function PipeHeadloss(ByVal Tubetype As TubeType, ByVal length As Measure(Of UnitLength), _
                                 ByVal flowRate As Measure(Of UnitVolumetricFlowRate), ByVal temperature As Measure(Of UnitTemperature),
                                 ByVal fluid As Fluid) As Measure(Of UnitPressure)
        ' Copper and Dh tubes pass an explicit roughness into Darcy-Weisbach. Pex and any
        ' other material go through the overridable PexPipeHeadloss, which uses the overload
        ' without a roughness argument.
        Select Case Tubetype.TubeTypeFamily.Material
            Case TubeFamily.MaterialType.Pex
                Return PexPipeHeadloss(Tubetype, length, flowRate, temperature, fluid)
            Case TubeFamily.MaterialType.Copper
                ' We need to use the roughness value for new copper tubings
                Dim roughnessNew As Measure(Of UnitLength) = 0.00152 * UnitLength.Millimeters
                Return Headloss.CircuitHeadloss_DarcyWeisbach(flowRate, temperature, length, Tubetype.SizeID, roughnessNew, fluid)
            Case TubeFamily.MaterialType.Dh
                Dim roughnessNew As Measure(Of UnitLength) = 0.0457 * UnitLength.Millimeters
                Return Headloss.CircuitHeadloss_DarcyWeisbach(flowRate, temperature, length, Tubetype.SizeID, roughnessNew, fluid)
            Case Else
                Return PexPipeHeadloss(Tubetype, length, flowRate, temperature, fluid)
        End Select
    End Function

    Protected Function CalculateCircuitHeadloss(ByVal circuit As Circuit) As Measure(Of UnitPressure)
        ' Uses the circuit's own headloss calculation temperature and fluid, so circuits on
        ' the same manifold can differ.
        Dim tube As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
        Return PipeHeadloss(tube, circuit.Length, circuit.FlowRate, circuit.HeadLossCalculationTemp, circuit.Fluid)
    End Function

    ''' <summary>
    ''' Volume is the sum of each circuit's bore area times its length, in US gallons. An empty
    ''' collection returns 0 gallons.
    ''' </summary>
    Public Overridable Function CalculateCircuitVolume(ByVal circuits As CircuitsCollection) As Measure(Of UnitVolume)
        Dim vol As Measure(Of UnitVolume) = 0.0 * UnitVolume.GallonsUS
        For Each currentCircuit As Circuit In circuits
            Dim tube As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(currentCircuit.TubeTypeID)
            vol += tube.CrossSectionalArea * currentCircuit.Length
        Next
        Return vol
    End Function

    
    Public Function CalculateManifoldBodyHeadloss(ByVal manifold As Manifold) As Measure(Of UnitPressure)
        ' Zero circuits or no supply temperature gives 0 psi without reaching the
        ' type-specific calculations.
        If (manifold.NumberOfCircuits > 0 And manifold.WaterTemperatureSupply IsNot Nothing) Then
            Return CalculateManifoldBodyHeadloss(manifold.ManifoldSettings, manifold.NumberOfCircuits, _
                                                 manifold.FlowRate, manifold.FlowOfMaxHeadlossCircuit, _
                                                 manifold.WaterTemperatureSupply.Fluid, manifold.HeadLossCalculationTemp)
        End If
        Return 0.0 * UnitPressure.Psi
    End Function

    Public Overridable Function CalculateManifoldBodyHeadloss(
        ByVal manifoldSettings As ManifoldSettings,
        ByVal numCircuits As Integer,
        ByVal manifoldTotalFlowrate As Measure(Of UnitVolumetricFlowRate),
        ByVal maxHeadLossCircuitFlowRate As Measure(Of UnitVolumetricFlowRate),
        ByVal fluid As Fluid,
        ByVal temperature As Measure(Of UnitTemperature)) As Measure(Of UnitPressure)
        Return CalculateManifoldBodyHeadloss(manifoldSettings, manifoldTotalFlowrate, maxHeadLossCircuitFlowRate, fluid, temperature)
    End Function

    Private Function CalculateManifoldBodyHeadloss(ByVal manifoldSettings As ManifoldSettings,
                                                   ByVal manifoldTotalFlowrate As Measure(Of UnitVolumetricFlowRate),
                                                   ByVal maxHeadLossCircuitFlowRate As Measure(Of UnitVolumetricFlowRate),
                                                   ByVal fluid As Fluid,
                                                   ByVal temperature As Measure(Of UnitTemperature)) As Measure(Of UnitPressure)
    
        ' Only the generic materials provider picks a formula by manifold type and returns 0
        ' psi for zero flow. Any other provider always uses the flow-meter body calculation,
        ' whatever the flow.
        If LoopCADAddOnBase.RadiantProvider.ProviderID = GenericMaterials.LoopCADData.ID Then
            ' Find out the current flowrate in the manifold
            If (manifoldTotalFlowrate > UnitVolumetricFlowRate.Zero) Then
                Select Case manifoldSettings.TypeID
                    Case _
                        Materials.Constants.ManifoldTypes.__MANCOPPER_1.ID, Materials.Constants.ManifoldTypes.__MANCOPPER_1_12.ID,
                        Materials.Constants.ManifoldTypes.__MANCOPPER_2.ID
                        Return GenericManifoldHeadLossCalculation.CalculateManifoldWithFixedHeadloss(manifoldTotalFlowrate)
                    Case _
                        Materials.Constants.ManifoldTypes.__MANASSEMBLEDPANEL.ID, Materials.Constants.ManifoldTypes.__MANBRASS.ID,
                        Materials.Constants.ManifoldTypes.__MANMODULARPLASTIC.ID, Materials.Constants.ManifoldTypes.__MANSTAINLESSSTEEL.ID
                        Return GenericManifoldHeadLossCalculation.CalculateManifoldWithFlowMetersBodyHeadloss(manifoldTotalFlowrate, maxHeadLossCircuitFlowRate, fluid, temperature)
                    Case Materials.Constants.ManifoldTypes.__MANHIFLOW.ID
                        Return GenericManifoldHeadLossCalculation.CalculateHiFlowManifold(manifoldTotalFlowrate, maxHeadLossCircuitFlowRate, fluid, temperature)
                        ' Patch: in some circumstances (don't know how yet) the MANIFOLDTYPEID field is blank hence causing an error in
                        ' the calculations. In such cases, we'll consider the manifold as being modular
                    Case String.Empty
                        Return GenericManifoldHeadLossCalculation.CalculateManifoldWithFlowMetersBodyHeadloss(manifoldTotalFlowrate, maxHeadLossCircuitFlowRate, fluid, temperature)
                    Case Else
                        Return GenericManifoldHeadLossCalculation.CalculateManifoldWithFlowMetersBodyHeadloss(manifoldTotalFlowrate, maxHeadLossCircuitFlowRate, fluid, temperature)
                End Select
            Else
                ' If there are no circuit using the manifold, just return 0
                Return 0.0 * UnitPressure.Psi
            End If
        Else
            Return GenericManifoldHeadLossCalculation.CalculateManifoldWithFlowMetersBodyHeadloss(manifoldTotalFlowrate, maxHeadLossCircuitFlowRate, fluid, temperature)
        End If
    End Function

    
    Protected Overridable Sub UpdateValveSettings(ByVal waterTemp As WaterTemperatureSupply)
        For Each currentCircuit As Circuit In waterTemp.Circuits
            ' Every circuit in the supply gets "n/a". Overrides can assign real settings
            ' instead.
            currentCircuit.ValveSetting = "n/a"
        Next
    End Sub

    
    Public Overridable Function AutoSizeSupplyReturnTubingWithFittingsCheck(ByVal manifoldsettings As ManifoldSettings, ByVal autoPipeSizeSettings As PipeSizingSettings, ByVal supplyReturnDefaults As SupplyReturnDefaults, ByVal tubeFamilyID As String, ByVal flowrate As Measure(Of UnitVolumetricFlowRate), ByVal OEMProjectSettings As Storage) As TubeType
        Dim tubingsDefault As TubeTypeCollection = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(manifoldsettings).Query(tubeFamilyID)
    
        Dim tube As TubeType = AutoSizeSupplyReturnTubing(manifoldsettings, autoPipeSizeSettings, tubeFamilyID, flowrate)
        If LoopCADAddOnBase.RadiantProvider.ComponentsData.HasSupplyReturnFittings AndAlso tube IsNot Nothing Then
            ' When the provider has supply/return fittings, the velocity-sized tube is kept
            ' only if fittings exist for it. Otherwise sizes from that size upward in the same
            ' family are tried in sorted order, and the first with fittings wins.
            If CheckSupplyReturnFittingAvailability(tube, manifoldsettings, supplyReturnDefaults, OEMProjectSettings) Then
                Return tube
            Else
                Dim collection As TubeTypeCollection = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(manifoldsettings).Query(tube.TubeTypeFamily.ID).QueryBySizeLowerLimit(tube.SizeID)
                collection.Sort()
                Dim candidateTube As Belderio.Radiant.TubeType
                For Each candidateTube In collection
                    If CheckSupplyReturnFittingAvailability(candidateTube, manifoldsettings, supplyReturnDefaults, OEMProjectSettings) Then
                        Return candidateTube
                    End If
                Next
                ' No size in the family has fittings, so the velocity-sized tube is returned
                ' unchanged instead of Nothing.
                Return tube
            End If
        Else
            Return tube
        End If
    
    End Function

    Public Overridable Function AutoSizeSupplyReturnTubing(ByVal manifoldSettings As ManifoldSettings, ByVal autoPipeSizeSettings As PipeSizingSettings, ByVal tubeFamilyID As String, ByVal flowrate As Measure(Of UnitVolumetricFlowRate)) As TubeType
        Dim tubings As TubeTypeCollection = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(manifoldSettings).Query(tubeFamilyID)
        ' Case where both flow velocities are equal, should not change sizing
        Dim flowVelocityV1, flowVelocityV2 As Measure(Of UnitVelocity)
        If autoPipeSizeSettings.UserFlowVelocity Is Nothing Then
            flowVelocityV1 = autoPipeSizeSettings.MaxSRTubeVelocityLarge
            flowVelocityV2 = autoPipeSizeSettings.MaxSRTubeVelocitySmall
        Else
            flowVelocityV1 = autoPipeSizeSettings.UserFlowVelocity
            flowVelocityV2 = autoPipeSizeSettings.UserFlowVelocity
        End If
        Dim pipesize As NominalPipeSize = autoPipeSizeSettings.PipeSizeForMaxSRTubeVelocityLarge
        tubings.Sort()
        ' Before doing the loop, look if we have a flow
        If flowrate IsNot Nothing Then
            ' If our flow is greater than 0, we'll find the maximum diameter
            If Not flowrate.ApproxEqualTo(0.0 * UnitVolumetricFlowRate.USGPM, 0.0000001, UnitVolumetricFlowRate.USGPM) And tubings.Count > 0 Then
                ' Start from the biggest tubing, going down until we find the size
                Dim i As Integer
                ' Scan from the largest tube down and stop at the first one whose average
                ' velocity exceeds its limit. The answer is then the next larger tube (i + 1).
                ' This relies on Sort ordering the collection from smallest to largest.
                ' Example with sorted sizes A, B, C, D: if D and C pass and B exceeds its
                ' limit, the loop exits at i = 1 and C is returned.
                For i = tubings.Count - 1 To 0 Step -1
                    Dim flowVelocity As Measure(Of UnitVelocity)
                    ' Tubes at or above the PipeSizeForMaxSRTubeVelocityLarge threshold are
                    ' checked against V1, and smaller tubes against V2. A user flow velocity
                    ' sets both, so one limit then applies to every size.
                    If (tubings.Item(i).NominalSize >= pipesize) Then
                        flowVelocity = flowVelocityV1
                        ' Tubing size bigger or equal to pipesize, when specifying max velocity for larger... use v1
                    Else
                        ' Tubing size smaller than pipesize, when specifying max velocity for larger... use v2
                        flowVelocity = flowVelocityV2
                    End If
                    Dim v As Measure(Of UnitVelocity) = tubings.Item(i).AverageVelocity(flowrate)
                    If (v > flowVelocity) Then
                        ' We are smaller than the tubing, so sizeup from the lowest tubing
                        Exit For
                    End If
                Next
                ' i reaches -1 only when every tube, including the smallest, stayed within its
                ' limit, so the smallest tube is enough for this flow.
                If i = -1 Then
                    Return tubings.Item(0)
                Else
                    ' If the tubing found is the last one, we cannot increase the tubing size... so we'll just return the last tubing in the collection rather than the one found
                    ' This is just in case the flow velocity is bigger than even the biggest tubing collection size, or that it's at the max size
                    If i = tubings.Count - 1 Then
                        Return tubings.Item(i)
                    Else
                        Return tubings.Item(i + 1)
                    End If
                
                End If
            Else
                ' Flow is zero, return first tubetype possible
                If tubings.Count > 0 Then
                    Return tubings.Item(0)
                Else
                    Return Nothing
                End If
            End If
        Else
            If tubings.Count > 0 Then
                Return tubings.Item(0)
            Else
                Return Nothing
            End If
        End If
    
    End Function

    
    Protected Overridable Sub PostProcessSupplyReturnDrawingFittings(ByVal project As CADDocument)
    
        Dim nodes As PathEntityCollection(Of Pipe) = project.AllPipes(ConnectorSystemDomain.SupplyReturn)
        Dim endNodes As PathNetworkNodeCollection = nodes.GetNodes()
        Dim node As PathNetworkNode
        For Each node In endNodes.FilterToDegree(1)
            If node.Data Is Nothing Then
            
                ' Get the first available parent
                Dim path As Pipe = DirectCast(node.AllPaths(0), Pipe)
            
            End If
        Next
    End Sub

    Public Overridable Sub CalculateProjectSupplyReturn(ByVal project As CADDocument)
        If (LoopCADAddOnBase.Instance().IsSupplyReturnEnabled) Then
            Dim srdefaults As SupplyReturnDefaults = project.RadiantDesignDefaults.SupplyReturnDefaults
        
            ' 1. Fittings Pressure (not a feature, regardless of the type of supply return design pane)
            Dim plumbingCalculator As New HydronicFittingCalculations(LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData, ConnectorSystemDomain.SupplyReturn)
            ' For this plumbing calculator to work, we need OEM supply return data (either map frame or system calculations)
            ' Same code as where the spy glass is taking place
            If (LoopCADAddOnBase.Instance().IsSupplyReturnDrawingEnabled(project)) Then
            
                ' Go through the floorplans
                For Each floorplan As FloorplanDrawing In project.Floorplans
                
                    ' Pipe location is set before validation and RefreshPipesAndFittings run,
                    ' so those steps see it. Unheated floorplans put supply/return pipe under
                    ' the slab with a zero default pipe height.
                    If (floorplan.StructureType = Belderio.HeatLoss.FloorplanStructureType.Unheated) Then
                        floorplan.Settings.PlumbingSettings.PipeLocation = PlumbingPipeLocation.InFloorUnderSlab
                        floorplan.Settings.PlumbingSettings.CustomDefaultPipeHeight = UnitLength.Zero
                    Else
                        floorplan.Settings.PlumbingSettings.PipeLocation = PlumbingPipeLocation.InFloorBelowSubFloor
                    End If
                    
                
                Next
                ' Do plumbing validation
                Plumbing.PipeValidation.ValidatePipe(project, ConnectorSystemDomain.SupplyReturn)
                plumbingCalculator.RefreshPipesAndFittings(project)
                plumbingCalculator.UpdatePipeLabels(project)
                ' Post processing
                PostProcessSupplyReturnDrawingFittings(project)
            
            End If
        
            ' 2. Tube sizing
            ' Now that we use OEM pressure drop for supply return fittings, we now need to know sizes.
            ' Go through the floors
            For Each floorplan As FloorplanDrawing In project.Floorplans
                ' Go through the manifolds
                For Each floorManifold As Manifold In floorplan.Manifolds
                
                    ' At this point, we should know if the supply return information
                    If (floorManifold.IsSupplyReturnDrawingAttached() And LoopCADAddOnBase.Instance().IsSupplyReturnDrawingEnabled(project)) Then
                        ' We are processing the drawing's one... use OEM data here
                        Dim tempSRInfo As SupplyReturnInformation
                    
                    
                        ' An existing SupplyReturnInfo is reused and overwritten here, and a
                        ' new one is created only when none exists.
                        If (floorManifold.SupplyReturnInfo IsNot Nothing) Then
                            tempSRInfo = floorManifold.SupplyReturnInfo
                        Else
                            tempSRInfo = New SupplyReturnInformation()
                        End If
                    
                        ' This is a supply return drawing attached to it
                        tempSRInfo.IsAutoSized = True
                        tempSRInfo.Length = floorManifold.TotalLengthOfConnectedSR_Pipes
                        ' Changed now the circuit length to the length of the attached pipe
                        If (floorManifold.AttachedSupplyPipe() IsNot Nothing) Then
                            tempSRInfo.TubeTypeID = floorManifold.AttachedSupplyPipe().TubeTypeID
                            tempSRInfo.IsAutoSized = False
                        Else
                            tempSRInfo.Length = UnitLength.Zero
                        End If
                        ' Need to set that supply return drawing is used for this manifold
                        tempSRInfo.IsPipeNetworkSR = True
                        tempSRInfo.EquivalentLength = (0 * UnitLength.Zero)
                        floorManifold.SupplyReturnInfo = tempSRInfo
                    
                    
                    Else
                        ' The info is already set manually (in quotes) or auto. So do not touch the data inside
                        
                        ' Make sure that none of the manifold that do not have a supply return pipes has this 'true'
                        If (floorManifold.SupplyReturnInfo IsNot Nothing) Then
                            ' Set to False since we are not working with pipe networks supply return
                            floorManifold.SupplyReturnInfo.IsPipeNetworkSR = False
                        End If
                        
                    End If
                    
                    ' Just in case, if there are no supply return info, we create it now rather than later
                    If (floorManifold.SupplyReturnInfo Is Nothing) Then
                        Dim sr As SupplyReturnInformation = New SupplyReturnInformation()
                        sr.IsAutoSized = True
                        sr.Length = (0.0 * UnitLength.Feet)
                        floorManifold.SupplyReturnInfo = sr
                    End If
                    
                    ' Calculate the sizeing for that supply return
                    If (floorManifold.WaterTemperatureSupply IsNot Nothing) Then
                        CalculateManifoldSupplyReturn(floorManifold.ManifoldSettings, _
                                                      project.RadiantDesignDefaults.AutoPipeSizingSettings, floorManifold.SupplyReturnInfo, srdefaults, _
                                                      floorManifold.FlowRate, floorManifold.WaterTemperatureSupply.Fluid, _
                                                      floorManifold.Heating_EstimatedAverageTemperature, _
                                                      project.RadiantDesignDefaults.OEMProjectSettings)
                    End If
                    
                    ' At this point the supply return sizeing is known
                    ' 3. Do pressure drop... just display the pressure drop, no need for an algorithm
                    If (floorManifold.IsSupplyReturnDrawingAttached() And LoopCADAddOnBase.Instance().IsSupplyReturnDrawingEnabled(project)) Then
                        Dim srPressureDrop As Measure(Of UnitPressure) = UnitPressure.Zero
                        Dim srPressureDropFittings As Measure(Of UnitPressure) = UnitPressure.Zero
                        ' Travel from the fittings to get the parent pipe and no more
                        Dim srPipe As Pipe = floorManifold.AttachedSupplyPipe()
                        Dim debugInfo As String = String.Empty
                        If (srPipe IsNot Nothing) Then
                        
                            
                            srPressureDrop = UnitPressure.Zero
                            
                            ' Walks the parent paths reached from the supply pipe's end node.
                            ' Each pipe's own flow is used, but every pipe shares the
                            ' manifold's headloss temperature and fluid.
                            For Each segmentPipe As Pipe In srPipe.EndNode.AllParentPaths()
                                                                
                                ' A pipe without a tube type, or with one missing from the
                                ' supply/return plumbing data, gets zero pipe headloss and
                                ' contributes nothing to the totals.
                                If (segmentPipe.TubeTypeID IsNot Nothing AndAlso LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.Contains(segmentPipe.TubeTypeID)) Then
                                
                                    Dim currentTube As TubeType = LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes(segmentPipe.TubeTypeID)
                                    ' Pipe headloss
            
                                    If (segmentPipe.FlowRate > UnitVolumetricFlowRate.Zero) Then
                                        segmentPipe.PipeHeadloss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(currentTube, segmentPipe.Length, segmentPipe.FlowRate, floorManifold.HeadLossCalculationTemp, floorManifold.Fluid)
                                        srPressureDrop = srPressureDrop + segmentPipe.PipeHeadloss
                                        ' Each entry is written in feet of water with lengths
                                        ' in feet and ends with CR LF, one line per pipe or
                                        ' fitting.
                                        debugInfo = debugInfo & "Pipe Loss (" & segmentPipe.Name & "-" & segmentPipe.Length.ToString(UnitLength.Feet, "0") & "'): " & segmentPipe.PipeHeadloss.ToString(UnitPressure.Ft_Water, 0) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
                                    Else
                                        segmentPipe.PipeHeadloss = UnitPressure.Zero
                                    End If
            
                                    ' Fitting pressure drop
                                    Dim fittingsHeadloss As Measure(Of UnitPressure) = Belderio.Units.UnitPressure.Zero
                                    For Each fittingData As ConnectionHeadlossData In segmentPipe.FittingHeadlossData
                                        ' Only equivalent-length fittings are computed here.
                                        ' They are treated as extra tube length of the
                                        ' segment's tube type at the segment's flow. OEM-mode
                                        ' fittings keep the values set earlier by the plumbing
                                        ' calculator.
                                        If (fittingData.CalculationMode = Belderio.Radiant.SupplyReturn.ConnectionHeadlossData.HeadLossCalculationMode.HeadLossCalc_Equivalent) Then
                                        
                                            Dim hl As Measure(Of UnitPressure)
                                            If (segmentPipe.FlowRate > UnitVolumetricFlowRate.Zero) Then
                                                hl = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(currentTube, fittingData.EquivalentLength, segmentPipe.FlowRate, floorManifold.HeadLossCalculationTemp, floorManifold.Fluid)
                                                debugInfo = debugInfo & "Fitting Loss (" & fittingData.Name & "): " & hl.ToString(UnitPressure.Ft_Water, 0) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
                                            Else
                                                hl = UnitPressure.Zero
                                            End If
                                        
                                            fittingsHeadloss = fittingsHeadloss + hl
                                        
                                        ElseIf (fittingData.CalculationMode = Belderio.Radiant.SupplyReturn.ConnectionHeadlossData.HeadLossCalculationMode.HeadLossCalc_OEM) Then
                                        
                                            'We need to detect here when we will be using headloss tables
                                            ' Otherwise we are using OEM data and the calculation has already been made before
                                            
                                        Else
                                            ' Must be other calculations... no need of calculations
                                            
                                        End If
                                    Next
                                    segmentPipe.FittingHeadloss = fittingsHeadloss
                                    srPressureDropFittings = srPressureDropFittings + segmentPipe.FittingHeadloss
                                Else
                                    segmentPipe.PipeHeadloss = UnitPressure.Zero
                                End If
                            Next
                        
                            ' Need to multiply by 2 since we only did calculations for the return line
                            floorManifold.SupplyReturnInfo.TubeHeadloss = 2 * srPressureDrop
                            floorManifold.SupplyReturnInfo.FittingHeadloss = 2 * srPressureDropFittings
                            floorManifold.SupplyReturnInfo.DebugInfo = debugInfo
                        End If
                    
                    End If
                
                Next
            Next
        
            ' Runs again after the headloss values above have been written to the pipes.
            plumbingCalculator.UpdatePipeLabels(project)
        Else
            ' Loop around, and create supply return data
            For Each _floorplan As FloorplanDrawing In project.Floorplans
                ' Go through the manifolds
                For Each _manifold As Manifold In _floorplan.Manifolds
                    ' With supply/return disabled, every manifold gets a fresh auto-sized,
                    ' zero-length info, and any existing one is dropped.
                    Dim srInfo As SupplyReturnInformation = New SupplyReturnInformation()
                    srInfo.IsAutoSized = True
                    srInfo.Length = (0.0 * UnitLength.Feet)
                    _manifold.SupplyReturnInfo = srInfo
                Next
            Next
        
        End If
    End Sub


End Class
