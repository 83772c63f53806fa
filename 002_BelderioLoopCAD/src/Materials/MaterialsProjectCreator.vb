' Builds a MaterialsListProject from a CAD document for the materials list, using one of three
' builders. Spreadsheet documents are read from quick-design water temperatures, manifolds and
' circuits. Quick-design layouts with no drawn circuits get circuits built per room or snow melt
' area from each area's assigned manifold. Every other document copies its drawn pipes, fitting
' nodes, radiant areas, zones, water temperatures, manifolds and circuits. Each builder fills
' settings first, then floorplans and areas, then water temperatures with their manifolds and
' circuits, because later records look up floorplans, zones and areas already stored in the
' project by ID; tubing areas then link each circuit and its area both ways.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD.CommonUI
Imports Belderio.LoopCAD.LoopLayout.Pathfinding
Imports Belderio.Quotation
Imports Belderio.Radiant
Imports Belderio.Radiant.Fittings
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Radiant.GenericMaterials.MLFramework.SupplyReturn
Imports Belderio.StockCutting
Imports Belderio.Units
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.LoopCAD.CommonUI.UnderfloorPipePlanning
Imports Belderio.Radiant.GenericMaterials.PanelEstimatorTools

Namespace Materials

    ''' <summary>
    ''' Holds only shared members and no fields; each call builds a new MaterialsListProject,
    ''' reading from the document, the provider data and the LoopCADAddOnBase instance.
    ''' </summary>
    Public Class MaterialsProjectCreator

        ''' <summary>
        ''' Picks the builder from the document. A Spreadsheet document always goes to spreadsheet
        ''' mode. Otherwise, a document flagged RadiantQuickDesign goes to quick-design mode only
        ''' when its radiant heating system has zero circuits, so a quick-design document that
        ''' already has drawn circuits is built in floorplan mode. The returned project is finished
        ''' here with mode flags and heating/cooling switches before post-processing.
        ''' </summary>
        Public Shared Function CreateMaterialsProject(ByVal document As CADDocument, ByVal provider As IProviderData) As MaterialsListProject
            Try

                Dim projectFW As MaterialsListProject

                ' Okay so materials project will now support multiple materials list
                ' modes depending on the document type, projects with floorplans
                ' are loaded differently than projects based on spreadsheet mode

                If document.DocumentType = DocumentType.Spreadsheet Then
                    projectFW = CreateMaterialsProjectSpreadSheetMode(document, provider)
                Else

                    ' with trac-184 a layout type project without a circuit is
                    ' considered a quick design, this was the old code being used
                    ' done before the count of quick design is added to the project

                    If document.RadiantHeatingSystem.CircuitsAll.Count = 0 And document.RadiantQuickDesign Then
                        projectFW = CreateMaterialsProjectQuickDesignMode(document, provider)
                    Else
                        projectFW = CreateMaterialsProjectFloorPlanMode(document, provider)
                    End If
                End If

                ' set the document type of the project object
                ' this will be used to know what type of document is to be loaded,
                ' as well as how the materials list based on spreadsheet mode vs
                ' floorplan mode should appear
                '
                ' we are moving the IsRadiantQuickDesign to the project settings instead
                ' of the RadiantCalculations object
                projectFW.IsSpreadSheetProject = (document.DocumentType = DocumentType.Spreadsheet)
                ' Spreadsheet mode already sets both flags on its own project; they are written
                ' again here from the same document values, so every mode leaves with them
                ' matching the document.
                projectFW.IsRadiantQuickDesign = document.RadiantQuickDesign

                ' These switches are copied after the builder returns, so all three modes end up
                ' with the same heating and cooling switches taken from the design defaults.
                projectFW.Settings.IsRadiantCoolingEnabled = document.RadiantDesignDefaults.IsCoolingEnabled
                projectFW.Settings.IsRadiantHeatingEnabled = document.RadiantDesignDefaults.IsHeatingEnabled

                ' Post-processing runs last, after the flags and switches above are in place, and
                ' gets both the finished project and the source document.
                LoopCADAddOnBase.RadiantCalculations.PostProcessMaterialsProject(projectFW, document)
                Return projectFW
            Catch ex As Exception
                Dim s As String = "The materials list framework could not be generated." + vbCrLf + "Exception: " + ex.Message
                Dim ap As New ApplicationException(s, ex)
                Throw ap
            End Try
        End Function

        Private Shared Function AssignLoadWaterTempToCircuit(ByVal materialsListProject As MaterialsListProject, ByVal iproviderData As IProviderData)

        End Function

        ''' <summary>
        ''' Turns path-network nodes into MLPipeNode records for one floorplan. A node yields a
        ''' record only if it holds a Fitting, carries at least one Component in AdditionalData, or
        ''' has its error flag set; a node with none of these yields nothing. Each record lists only
        ''' the node's pipes that already exist in mlfloorPlan.PipeNetwork, so callers fill the
        ''' network first, and pipes left out of it are also left off the node.
        ''' </summary>
        Private Shared Sub FormPipeNetworkNodes(ByVal mlfloorPlan As MLFloorPlan, ByVal pathNetworkNodeCollection As PathNetworkNodeCollection)
            'populate PipeCollection with PipeConnector.ConnectedPipes (pipes on network that starts at Delta-ConCentric Header

            For Each singleNodeP As PathNetworkNode In pathNetworkNodeCollection

                ' Reset for each node. Whichever of the three sections below first needs a record
                ' creates it, and the later sections reuse it, so a node with a fitting,
                ' components and an error still produces a single record.
                Dim newPipeNode As MLPipeNode = Nothing

                '======== INLINE FITTINGS ==================

                If singleNodeP.Data IsNot Nothing AndAlso TypeOf singleNodeP.Data Is Fitting Then

                    ' The record is appended to PipeNetworkNodes right away; components and error
                    ' details set later on the same object appear in the collection without being
                    ' added again.
                    Dim fitting As Fitting = CType(singleNodeP.Data, Fitting)
                    newPipeNode = New MLPipeNode
                    newPipeNode.Fitting = fitting

                    ' AllPaths can include pipes that were never copied into the network; the
                    ' Contains check by ID string skips them, so only network pipes are linked to
                    ' the node.
                    For Each pipe As DrawingEntities.Pipe In singleNodeP.AllPaths
                        If mlfloorPlan.PipeNetwork.Contains(pipe.ID.ToString) Then
                            newPipeNode.Pipes.Add(mlfloorPlan.PipeNetwork.Item(pipe.ID.ToString))
                        End If
                    Next

                    mlfloorPlan.PipeNetworkNodes.Add(newPipeNode)
                End If

                '============ ADDITIONAL ITEMS AT THE NODE ===============
                If singleNodeP.AdditionalData IsNot Nothing Then

                    For Each item As Object In singleNodeP.AdditionalData

                        ' Only Component items are taken; any other object in AdditionalData is
                        ' ignored and does not create a record on its own.
                        If TypeOf item Is Component Then

                            ' A node without a fitting gets its record here, built the same way as
                            ' above, when its first component is found; further components on that
                            ' node reuse it.
                            If newPipeNode Is Nothing Then
                                newPipeNode = New MLPipeNode
                                For Each pipe As DrawingEntities.Pipe In singleNodeP.AllPaths
                                    If mlfloorPlan.PipeNetwork.Contains(pipe.ID.ToString) Then
                                        newPipeNode.Pipes.Add(mlfloorPlan.PipeNetwork.Item(pipe.ID.ToString))
                                    End If
                                Next
                                mlfloorPlan.PipeNetworkNodes.Add(newPipeNode)
                            End If

                            newPipeNode.AdditionalComponents.Add(CType(item, Component))
                        End If
                    Next

                End If

                '============ NODE HAS AN ERROR ===============
                If singleNodeP.ErrorFlag Then

                    ' Error nodes always end up with a record, even without a fitting or
                    ' component, so that the node text and the custom fitting description reach
                    ' the materials list.
                    If newPipeNode Is Nothing Then
                        newPipeNode = New MLPipeNode
                        For Each pipe As DrawingEntities.Pipe In singleNodeP.AllPaths
                            If mlfloorPlan.PipeNetwork.Contains(pipe.ID.ToString) Then
                                newPipeNode.Pipes.Add(mlfloorPlan.PipeNetwork.Item(pipe.ID.ToString))
                            End If
                        Next
                        mlfloorPlan.PipeNetworkNodes.Add(newPipeNode)
                    End If

                    newPipeNode.NodeText = singleNodeP.Text
                    newPipeNode.CustomFittingDescription = singleNodeP.CustomFittingDescription
                    ' Only reached when the node's flag is set, so this always copies True;
                    ' records created by the fitting or component sections alone keep whatever
                    ' MLPipeNode starts with.
                    newPipeNode.ErrorFlag = singleNodeP.ErrorFlag

                End If

            Next
        End Sub

        ''' <summary>
        ''' Copies one drawn pipe into an MLPipe keyed by the pipe's ID string, with its length,
        ''' name, flow rate and inline fittings. The tube type comes from the supply/return plumbing
        ''' tube types by the pipe's TubeTypeID, not from the provider's general TubeTypes list that
        ''' circuits use. Both the floorplan pipe network and the supply/return pipes of hydronic
        ''' sources are built through this method.
        ''' </summary>
        Private Shared Function FromPipeToMLPipe(ByVal Pipe As DrawingEntities.Pipe, ByVal iproviderData As IProviderData) As MLPipe

            Dim singlePipeML As New MLPipe(Pipe.ID.ToString, Pipe)

            With singlePipeML
                .ID = Pipe.ID.ToString
                .Length = Pipe.Length
                .Name = Pipe.Name
                .FlowRate = Pipe.FlowRate
                .TubeType = iproviderData.SupplyReturnPlumbingData.TubeTypes.Item(Pipe.TubeTypeID)

                ' Each inline fitting becomes an MLInlineFitting that keeps the drawn fitting as
                ' its source, with name and fitting type; the order follows the pipe's
                ' InlineFittings collection.
                For Each inlineFitting As DrawingEntities.InlineFitting In Pipe.InlineFittings

                    Dim mlinlineFitting As New MLInlineFitting(inlineFitting.ID, inlineFitting)
                    mlinlineFitting.Name = inlineFitting.Name
                    mlinlineFitting.FittingType = inlineFitting.FittingType

                    .InlineFittings.Add(mlinlineFitting)
                Next

            End With

            Return singlePipeML

        End Function

        ''' <summary>
        ''' Builds the project from the drawn design in four passes: project settings; then, per
        ''' floorplan, the pipe network, fitting nodes and radiant areas with their zones; then, per
        ''' water temperature, manifolds and circuits with tubing areas; and last the pipes of
        ''' hydronic sources. The order matters because manifolds and circuits look up floorplans by
        ''' ID and tubing areas look up radiant areas by ID from the earlier passes. Circuit
        ''' numbers, loads and capacities are copied from the drawn circuits, not computed here.
        ''' </summary>
        Private Shared Function CreateMaterialsProjectFloorPlanMode(ByVal document As CADDocument, ByVal provider As IProviderData) As MaterialsListProject

            Dim p As New MaterialsListProject

            'project settings
            p.Settings.Cooling_Humidity = document.DesignSettings.IndoorHumidityPercent_Cooling
            p.Settings.Cooling_DewPoint = document.DesignSettings.Cooling_DewPoint
            p.Settings.DrawingOnly = document.DesignSettings.DrawingOnly
            p.Settings.DefaultHeatingFluid = document.RadiantDesignDefaults.DefaultHeatingFluid
            p.Settings.DefaultSnowMeltFluid = document.RadiantDesignDefaults.DefaultSnowMeltFluid
            p.Settings.OEMProjectSettings = document.RadiantDesignDefaults.OEMProjectSettings
            p.Settings.WaterTempControlSchemeSettings = document.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings
            ' Default watertemperature option for snowmelt
            p.Settings.SMWaterTempControlSchemeSettings = document.RadiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings
            p.Settings.ManifoldSettings = document.RadiantDesignDefaults.DefaultManifoldSettings
            p.Settings.SMManifoldSettings = document.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings
            p.Settings.SupplyReturnSettings = New MLSRProjectSettings
            p.Settings.SupplyReturnSettings.IncludeStraightLengths = document.RadiantDesignDefaults.SupplyReturnDefaults.IncludeStraightLengths
            p.Settings.SupplyReturnSettings.IsSupplyReturnEnabled = LoopCADAddOnBase.Instance.IsSupplyReturnEnabled
            p.Settings.SupplyReturnSettings.PipeLengthFactor = document.RadiantDesignDefaults.SupplyReturnDefaults.SRPipeFactor
            p.Settings.MaxNumCircuits_SSMode = document.RadiantDesignDefaults.MaxNumCircuits_SSMode
            p.Settings.SpecifyMaxNumCircuits_SSMode = document.RadiantDesignDefaults.SpecifyMaxNumCircuits_SSMode
            p.Settings.CoilMappingPreferences = document.RadiantDesignDefaults.CoilMappingSettings.Clone
            p.Settings.MaterialsSettings = document.RadiantDesignDefaults.MaterialsSettings.Clone
            p.IsSnowMeltProject = document.RadiantDesignDefaults.IsSnowMeltProject

            'Recalculate the DefaultCoilMappingOptimization as it might have changed
            p.DefaultCoilMappingOptimization = DefaultOptimization(document)

            ' The snow melt method is fetched for every project, even when snow melt is off; it
            ' supplies the project-wide report items just below and later the report summary of
            ' each heated snow melt area.
            Dim gInterface1 = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(document.RadiantDesignDefaults.SnowMeltMethodID)
            If p.IsSnowMeltProject Then
                p.Settings.SnowMeltReportItems = gInterface1.ReportSummaryProjectWideSettings(document)
            End If

            'Floorplans
            For Each floorplan As FloorplanDrawing In document.Floorplans

                'MLFloorPlan Creation
                Dim floorplanML As New MLFloorPlan(floorplan)
                With floorplanML
                    .Name = floorplan.Name
                    .ID = floorplan.ID.ToString
                End With

                ' Floorplans are added before anything refers to them; manifolds and circuits
                ' later find their MLFloorPlan through p.Floorplans.Item using the floorplan ID
                ' string.
                p.Floorplans.Add(floorplanML)

                'Pipe Network
                Dim pipecollectionEntered As New Belderio.CAD.Document.PipeCollection
                Dim pipeCollectionM As New CAD.Document.PipeCollection
                ' Only pipes in the radiant connector domain are read, so pipes of other domains
                ' never enter the pipe network or its nodes.
                pipecollectionEntered = floorplan.GetPipes(Belderio.CAD.Document.ConnectorSystemDomain.Radiant)

                For Each singlePipeP As DrawingEntities.Pipe In pipecollectionEntered

                    ' Pipes marked SuppliedByOthers stay out of the network, and because
                    ' FormPipeNetworkNodes links only pipes found in the network, they are also
                    ' left off every fitting node.
                    If singlePipeP.SuppliedByOthers = False Then
                        pipeCollectionM.Add(singlePipeP)

                        Dim singlePipeML As MLPipe = FromPipeToMLPipe(singlePipeP, provider)
                        floorplanML.PipeNetwork.Add(singlePipeML)
                    End If

                Next

                ' PIPE NETWORK NODES
                FormPipeNetworkNodes(floorplanML, floorplan.GetPathNetworkNodes(Belderio.CAD.Document.ConnectorSystemDomain.Radiant))

                ' RADIANT AREAS
                For Each radiantArea As CAD.Document.IRadiantArea In floorplan.Entities.EntitiesByInterface(GetType(CAD.Document.IRadiantArea))

                    Dim newMLRadiantArea As MLRadiantArea

                    ' Snow melt areas get the MLSnowMeltArea subtype and every other area the base
                    ' type; the later cast to MLSnowMeltArea for heated snow melt areas depends on
                    ' this choice.
                    If TypeOf radiantArea Is DrawingEntities.SnowMeltArea Then
                        newMLRadiantArea = New MLSnowMeltArea(radiantArea.ID.ToString, radiantArea, floorplanML)
                    Else
                        newMLRadiantArea = New MLRadiantArea(radiantArea.ID.ToString, radiantArea, floorplanML)
                    End If

                    newMLRadiantArea.Name = radiantArea.AreaName
                    ' Heated area is the total of the area's tubing areas, and panel structure and
                    ' average spacing come from the same radiant panel; these are set for every
                    ' area type before the type-specific branches.
                    newMLRadiantArea.HeatedArea = radiantArea.RadiantPanel.TubingAreas.TotalArea
                    newMLRadiantArea.PanelStructure = radiantArea.RadiantPanel.RadiantPanel.PanelStructure
                    newMLRadiantArea.TubeSpacingAverage = radiantArea.RadiantPanel.TubingAreas.TubeSpacingAverage

                    ' This branch handles everything that is not a snow melt area. Inside it, only
                    ' Room entities receive loads and zone data, so any other IRadiantArea type
                    ' keeps just its name, heated area, panel structure and spacing.
                    If TypeOf radiantArea Is DrawingEntities.SnowMeltArea = False Then

                        If TypeOf radiantArea Is DrawingEntities.Room Then

                            Dim room = CType(radiantArea, DrawingEntities.Room)

                            newMLRadiantArea.HeatingType = room.HeatingType
                            newMLRadiantArea.IsRadiantCooling = room.IsRadiantCooling

                            newMLRadiantArea.SupplementalHeatingType = room.SecondaryHeatingType

                            ' Zones are attached only to rooms that are heated or radiantly
                            ' conditioned. They are shared by ID: the first such room in a zone
                            ' creates the MLZone with its name and sensor count, later rooms reuse
                            ' it, and each room is added to the zone's Rooms list.
                            If room.IsHeated Or room.IsRadiantConditioned Then

                                'Adds a zone object (and the corresponding ML object) if needed
                                Dim zoneML As MLZone
                                If p.Zones.Contains(room.Zone.ID.ToString) Then
                                    zoneML = p.Zones.Item(room.Zone.ID.ToString)
                                Else
                                    zoneML = New MLZone(room.Zone.ID.ToString, room.Zone)
                                    zoneML.Name = room.Zone.Name
                                    zoneML.NumSensors = room.Zone.NumSensors
                                    p.Zones.Add(zoneML)
                                End If
                                newMLRadiantArea.Zone = zoneML
                                zoneML.Rooms.Add(newMLRadiantArea)

                            End If

                            ' Interior and gross areas and all heating and cooling values are
                            ' copied for every Room, including rooms with no zone; the heating
                            ' load comes from the room's heat loss summary, the rest from the room
                            ' or its floor radiant panel.
                            newMLRadiantArea.RoomArea = room.InteriorArea
                            newMLRadiantArea.GrossArea = room.GrossArea
                            newMLRadiantArea.Heating_Supplemental = room.SupplementalHeat
                            newMLRadiantArea.Cooling_Supplemental = room.Cooling_Supplemental
                            newMLRadiantArea.Heating_SurfaceTemp = room.FloorRadiantPanel.Heating_ActualSurfaceTemp
                            newMLRadiantArea.Cooling_SurfaceTemp = room.FloorRadiantPanel.Cooling_AverageSurfaceTemp
                            newMLRadiantArea.Heating_TotalRadiantLoad = room.GetHeatlossSummary.RadiantHeatingLoad
                            newMLRadiantArea.Cooling_TotalRadiantLoad = room.Cooling_TotalRadiantLoad
                            newMLRadiantArea.Heating_Backloss = room.FloorRadiantPanel.Heating_TotalBackloss
                            newMLRadiantArea.Heating_RecoveredBackloss = room.FloorRadiantPanel.Heating_RecoveredBackloss
                            newMLRadiantArea.Heating_RequiredPanelOutput = room.FloorRadiantPanel.Heating_RequiredPanelOutput
                            newMLRadiantArea.Heating_ActualPanelOutput = room.FloorRadiantPanel.Heating_ActualOutput
                            newMLRadiantArea.Cooling_Backloss = room.FloorRadiantPanel.Cooling_TotalBackloss
                            newMLRadiantArea.Cooling_RecoveredBackloss = room.FloorRadiantPanel.Cooling_RecoveredBackloss
                            newMLRadiantArea.Cooling_RequiredPanelOutput = room.FloorRadiantPanel.Cooling_RequiredPanelOutput
                            newMLRadiantArea.Cooling_ActualPanelOutput = room.FloorRadiantPanel.Cooling_ActualOutput

                            newMLRadiantArea.CoveringRv = room.FloorCovering

                        End If
                    Else
                        Dim smArea = CType(radiantArea, DrawingEntities.SnowMeltArea)

                        ' Only heated snow melt areas are kept. Their loads come from the area,
                        ' supplemental heat and recovered backloss are fixed at zero, and actual
                        ' output is unit output times heated area, e.g. a unit output of 50 per
                        ' square foot over 400 square feet gives 20000. An unheated area is set to
                        ' Nothing and never reaches the floorplan.
                        If smArea.IsHeated Then
                            newMLRadiantArea.RoomArea = smArea.Area
                            newMLRadiantArea.Heating_Supplemental = UnitPower.Zero
                            newMLRadiantArea.Heating_TotalRadiantLoad = smArea.TotalLoad
                            newMLRadiantArea.Heating_Backloss = smArea.Backloss
                            newMLRadiantArea.Heating_RecoveredBackloss = UnitPower.Zero
                            newMLRadiantArea.Heating_RequiredPanelOutput = smArea.SnowMeltLoad
                            newMLRadiantArea.Heating_ActualPanelOutput = smArea.RadiantPanel.TubingAreas.Heating_UnitOutput * smArea.HeatedArea

                            ' The cast holds because this branch runs only for SnowMeltArea
                            ' entities, which were built as MLSnowMeltArea above; the report
                            ' summary comes from the snow melt method fetched at the start.
                            Dim sm As MLSnowMeltArea = CType(newMLRadiantArea, MLSnowMeltArea)
                            With sm
                                .SnowMeltSettings = (gInterface1.ReportSummary(smArea))
                                .IsManualLoad = smArea.IsUserUnitLoad
                            End With
                        Else
                            newMLRadiantArea = Nothing
                        End If
                    End If

                    ' The Nothing check drops unheated snow melt areas; every other area reaching
                    ' this point is added to the floorplan under its ID.
                    If newMLRadiantArea Is Nothing = False Then
                        floorplanML.RadiantAreas.Add(newMLRadiantArea)
                    End If

                Next

            Next

            'Water Temperatures
            For Each WaterTemperature As WaterTemperatureSupply In document.RadiantHeatingSystem.WaterTempSupplies

                ' Creates one MLWaterTemperature per water temperature supply in the radiant
                ' heating system, copying its temperatures, snow melt flag, fluid, control scheme,
                ' and pump, valve and heat exchanger IDs. Manifolds are read from the supply, so
                ' each manifold appears only under the supply that owns it.
                Dim wtML As New MLWaterTemperature(WaterTemperature.ID.ToString, WaterTemperature)
                wtML.IsHeatingEnabled = WaterTemperature.IsHeatingEnabled
                wtML.IsCoolingEnabled = WaterTemperature.IsCoolingEnabled

                With wtML
                    .Name = WaterTemperature.Name
                    .Heating_Temperature = WaterTemperature.Heating_Temperature
                    .Cooling_Temperature = WaterTemperature.Cooling_Temperature
                    .IsSnowMelt = WaterTemperature.IsSnowMelt
                    .Fluid = WaterTemperature.Fluid
                    .ControlSchemeSettings = WaterTemperature.ControlSchemeSettings

                    .PumpModelID = WaterTemperature.PumpModelID
                    .ValveID = WaterTemperature.ValveID
                    .HeatExchangerID = WaterTemperature.HeatExchangerID
                    .MaxHeadloss = WaterTemperature.MaxHeadloss
                End With

                p.WaterTemperatures.Add(wtML)

                For Each manifold As DrawingEntities.Manifold In WaterTemperature.Manifolds

                    Dim manifoldML As New MLManifold(manifold.ID.ToString, manifold, wtML)
                    manifoldML.Name = manifold.Name
                    ' The manifold's floorplan is resolved by ID from the floorplans already
                    ' built, so manifold and circuit records point at the same MLFloorPlan
                    ' instances that hold the radiant areas.
                    manifoldML.FloorPlan = p.Floorplans.Item(manifold.Floorplan.ID.ToString)
                    manifoldML.ManifoldSettings = manifold.ManifoldSettings
                    manifoldML.MaxHeadloss = manifold.MaxHeadloss
                    manifoldML.BodyLoss = manifold.BodyHeadloss
                    manifoldML.AutoSelectionSettings = manifold.ManifoldAutoSelectionSettings
                    ' IsPrimaryHeating is true only when the manifold's primary design mode is
                    ' Heating; any other mode counts as not primary heating.
                    manifoldML.IsPrimaryHeating = manifold.PrimaryDesignMode = RadiantDesignMode.Heating
                    manifoldML.SRInfo.FittingSelectionInfo = manifold.SupplyReturnInfo.FittingSelectionInfo
                    manifoldML.SRInfo.FittingHeadloss = manifold.SupplyReturnInfo.FittingHeadloss
                    manifoldML.SRInfo.IsPipeNetworkSR = manifold.SupplyReturnInfo.IsPipeNetworkSR

                    ' Supply/return tube details are copied only for a positive supply/return
                    ' length; at zero length SRInfo keeps just the fitting selection, fitting
                    ' headloss and pipe-network flag set above. The tube type comes from the
                    ' provider's full supply/return tube type list rather than the circuit tube
                    ' types.
                    If manifold.SupplyReturnInfo.Length > UnitLength.Zero Then
                        manifoldML.SRInfo.Length = manifold.SupplyReturnInfo.Length
                        manifoldML.SRInfo.TubeType = provider.SupplyReturnTubeTypesAll.Item(manifold.SupplyReturnInfo.TubeTypeID)
                        manifoldML.SRInfo.TubeHeadloss = manifold.SupplyReturnInfo.TubeHeadloss
                        manifoldML.SRInfo.EquivalentLengthHeadloss = manifold.SupplyReturnInfo.EquivalentLengthHeadloss
                        manifoldML.SRInfo.EquivalentLength = manifold.SupplyReturnInfo.EquivalentLength
                    End If

                    'write circuits
                    For Each circuit As DrawingEntities.Circuit In manifold.Circuits

                        ' Each drawn circuit is copied with its own number, flow, required
                        ' temperatures, delta T values, area and headloss; the comments inside
                        ' explain why load and capacity use total actual design power.
                        Dim cirucuitML As New MLCircuit(circuit, manifoldML)

                        With cirucuitML
                            .ID = circuit.ID.ToString
                            .Name = circuit.Name
                            .FullNumber = circuit.FullNumber
                            .HasActuator = circuit.HasActuator
                            .FlowRate = circuit.FlowRate
                            .Heating_RequiredTemp = circuit.Heating_SupplyTempRequired
                            .Heating_DesignDeltaT = circuit.Heating_DesignDeltaT
                            .Heating_ActualDeltaT = circuit.Heating_ActualDeltaT

                            .Cooling_RequiredTemp = circuit.Cooling_SupplyTempRequired
                            .Cooling_DesignDeltaT = circuit.Cooling_DesignDeltaT
                            .Cooling_ActualDeltaT = circuit.Cooling_ActualDeltaT

                            .IsPrimaryHeating = circuit.PrimaryDesignMode = RadiantDesignMode.Heating

                            .ActiveSurfaceArea = circuit.TubingAreas.TotalArea
                            .DeltaTMode = circuit.DeltaTMode

                            ' ensure that display load and capacity are based on total actual design capacity
                            ' total actual design capacity includes the 2 directions of heating and cooling and their respective
                            ' backlosses for heating. This will ensure that the display we get in the materials page will be consistent
                            ' with the values displayed in the radiant circuit and layout properties page.

                            .Heating_Load = circuit.Heating_TotalActualDesignPower
                            .Cooling_Load = circuit.Cooling_TotalActualDesignPower
                            .Heating_PeakCapacity = circuit.Heating_capacity

                            ' this should also be the actual design cooling capacity not the heating not the cooling_ActualCapacity
                            .Cooling_PeakCapacity = circuit.Cooling_Capacity

                            .HeadLoss = circuit.Headloss
                            .Length = circuit.Length
                            ' Circuit tubing is resolved from the provider's TubeTypes by the
                            ' circuit's TubeTypeID, a different list from the supply/return tube
                            ' types used for manifolds and pipes.
                            .TubeType = provider.TubeTypes.Item(circuit.TubeTypeID)

                            .FloorPlan = p.Floorplans.Item(circuit.Floorplan.ID.ToString)
                            .ValveSetting = circuit.ValveSetting

                        End With

                        ' Both design spacings are always added in floorplan mode, in this order
                        ' and whatever their values; spreadsheet mode adds only spacings greater
                        ' than zero.
                        cirucuitML.DisplaySpacings.Add(circuit.DisplayDesignSpacing1)
                        cirucuitML.DisplaySpacings.Add(circuit.DisplayDesignSpacing2)

                        ' RoomsServed is built as a comma-prefixed join and the leading comma is
                        ' then cut off: rooms Kitchen and Bath give ",Kitchen,Bath" and then
                        ' "Kitchen,Bath". A circuit serving no rooms keeps the empty string, which
                        ' the Length check leaves untouched.
                        cirucuitML.RoomsServed = String.Empty
                        For Each radiantArea As CAD.Document.IRadiantArea In circuit.RoomsServed
                            cirucuitML.RoomsServed = cirucuitML.RoomsServed + "," + radiantArea.Name
                        Next

                        If cirucuitML.RoomsServed.Length > 0 Then cirucuitML.RoomsServed = cirucuitML.RoomsServed.Substring(1)

                        ' Circuits on snow melt supplies and circuits without a zone get no zone.
                        ' A circuit's zone is registered by rooms only when one of them is heated
                        ' or conditioned, so when it is missing it is created here and added to
                        ' the project, and later circuits in that zone reuse it.
                        If WaterTemperature.IsSnowMelt = False AndAlso circuit.Zone IsNot Nothing Then
                            If p.Zones.Contains(circuit.Zone.ID.ToString) Then
                                'exist
                                cirucuitML.Zone = p.Zones.Item(circuit.Zone.ID.ToString)
                            Else

                                Dim zoneML As New MLZone(circuit.Zone.ID.ToString, circuit.Zone)
                                zoneML.Name = circuit.Zone.Name
                                zoneML.NumSensors = circuit.Zone.NumSensors
                                cirucuitML.Zone = zoneML

                                p.Zones.Add(zoneML)
                            End If
                        End If

                        'Tubing Areas
                        For Each tubingarea As CAD.Document.RadiantTubingArea In circuit.TubingAreas

                            ' An area whose panel has no tubing areas is skipped, so the circuit
                            ' gets no tubing area record for it.
                            If tubingarea.RadiantArea.RadiantPanel.TubingAreas.Count > 0 Then
                                'this can happen when a manifold supplies a panel which is part radiant and part overhead
                                'So we have an ACC or RFC on Radiant connector point and ACC or RFC on the Overhead connector point pointing at the same circuit.

                                Dim ta As New MLTubingArea(tubingarea)
                                ta.Area = tubingarea.Area

                                ' Perimeter is the area polygon's perimeter scaled by this tubing
                                ' area's share of the polygon area, with the tubing area converted
                                ' to square inches and the result taken as inches: a perimeter of
                                ' 480, polygon area of 14400 and tubing area of 7200 square inches
                                ' give 480 × 0.5 = 240 inches.
                                ta.Perimeter = (tubingarea.RadiantArea.Polygon.Permimeter * (tubingarea.Area.ConvertTo(UnitArea.Inches2) / tubingarea.RadiantArea.Polygon.Area)) * UnitLength.Inches
                                ta.IsPrimaryHeating = tubingarea.IsPrimaryHeatingArea
                                ta.Spacing = tubingarea.Spacing
                                ta.TubingLength = tubingarea.TubingLength

                                Dim areaML As MLRadiantArea
                                ' The radiant area is looked up according to the supply type: snow
                                ' melt supplies search the project's snow melt areas and other
                                ' supplies its room areas. The area has to be in the project from
                                ' the floorplan pass, where unheated snow melt areas were dropped.
                                If WaterTemperature.IsSnowMelt Then
                                    areaML = p.SnowMeltAreas().Item(tubingarea.RadiantArea.ID.ToString)
                                Else
                                    areaML = p.RoomAreas().Item(tubingarea.RadiantArea.ID.ToString)
                                End If

                                ta.RadiantArea = areaML
                                ta.Circuit = cirucuitML

                                ' The same tubing area object goes into both the area and the
                                ' circuit, so each side can reach the other through it.
                                areaML.TubingAreas.Add(ta)
                                cirucuitML.TubingAreas.Add(ta)

                            End If

                        Next

                        ' A circuit is added to its manifold only after its zone and tubing areas
                        ' are attached, and the manifold joins the water temperature only after
                        ' all its circuits are in.
                        manifoldML.Circuits.Add(cirucuitML)

                    Next

                    wtML.Manifolds.Add(manifoldML)

                Next

            Next

            ' Hydronic sources are read from the whole document, not per floorplan. A source
            ' contributes its pipes as supply/return pipes only when it has a water temperature
            ' supply that exists in the project; sources without one are skipped.
            Dim pipes As Global.Belderio.CAD.Document.EntityCollection =
                document.GetEntitiesByType(GetType(DrawingEntities.HydronicSource))

            For Each item As DrawingEntities.HydronicSource In pipes

                If item.WaterTempSupply IsNot Nothing Then
                    If p.WaterTemperatures.Contains(item.WaterTempSupply.ID.ToString) Then
                        Dim water_Temp = p.WaterTemperatures.Item(item.WaterTempSupply.ID.ToString)
                        For Each pipe As DrawingEntities.Pipe In item.AllPipes
                            Dim n = FromPipeToMLPipe(pipe, provider)
                            'Adding for Tracker # 11

                            water_Temp.SupplyReturnPipes.Add(n)

                        Next

                    End If
                End If

            Next

            Return p

        End Function


        ''' <summary>
        ''' Builds the project for a quick-design layout with no drawn circuits. Settings,
        ''' floorplans, pipe network, nodes and radiant areas are read much as in floorplan mode,
        ''' but values come from each area's quick-design panel data, and drawing-only documents get
        ''' zero loads and outputs. Circuits are built by scanning every floorplan, for each
        ''' manifold, for radiant-conditioned rooms and snow melt areas assigned to it, creating
        ''' each area's NumCircuits circuits with equal shares. Circuit labels then follow the label
        ''' scheme, and failures are wrapped in an ApplicationException.
        ''' </summary>
        Private Shared Function CreateMaterialsProjectQuickDesignMode(ByVal document As CADDocument, ByVal provider As IProviderData) As MaterialsListProject

            Try

                Dim p As New MaterialsListProject

                'project settings
                p.Settings.DrawingOnly = document.DesignSettings.DrawingOnly
                p.Settings.Cooling_Humidity = document.DesignSettings.IndoorHumidityPercent_Cooling
                p.Settings.Cooling_DewPoint = document.DesignSettings.Cooling_DewPoint
                p.Settings.DefaultHeatingFluid = document.RadiantDesignDefaults.DefaultHeatingFluid
                p.Settings.DefaultSnowMeltFluid = document.RadiantDesignDefaults.DefaultSnowMeltFluid
                p.Settings.OEMProjectSettings = document.RadiantDesignDefaults.OEMProjectSettings
                p.Settings.WaterTempControlSchemeSettings = document.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings
                ' Default watertemperature option for snowmelt
                p.Settings.SMWaterTempControlSchemeSettings = document.RadiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings
                p.Settings.ManifoldSettings = document.RadiantDesignDefaults.DefaultManifoldSettings
                p.Settings.SMManifoldSettings = document.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings
                p.Settings.SupplyReturnSettings = New MLSRProjectSettings
                p.Settings.SupplyReturnSettings.IncludeStraightLengths = document.RadiantDesignDefaults.SupplyReturnDefaults.IncludeStraightLengths
                p.Settings.SupplyReturnSettings.IsSupplyReturnEnabled = LoopCADAddOnBase.Instance.IsSupplyReturnEnabled
                p.Settings.SupplyReturnSettings.PipeLengthFactor = document.RadiantDesignDefaults.SupplyReturnDefaults.SRPipeFactor
                p.Settings.MaxNumCircuits_SSMode = document.RadiantDesignDefaults.MaxNumCircuits_SSMode
                p.Settings.SpecifyMaxNumCircuits_SSMode = document.RadiantDesignDefaults.SpecifyMaxNumCircuits_SSMode
                p.Settings.CoilMappingPreferences = document.RadiantDesignDefaults.CoilMappingSettings.Clone
                p.Settings.MaterialsSettings = document.RadiantDesignDefaults.MaterialsSettings.Clone
                p.IsSnowMeltProject = document.RadiantDesignDefaults.IsSnowMeltProject

                'Snow Melt Settings
                p.DefaultCoilMappingOptimization = DefaultOptimization(document)
                Dim gInterface1 = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(document.RadiantDesignDefaults.SnowMeltMethodID)
                If p.IsSnowMeltProject Then
                    p.Settings.SnowMeltReportItems = gInterface1.ReportSummaryProjectWideSettings(document)
                End If

                'Floorplans
                For Each floorplan As FloorplanDrawing In document.Floorplans

                    'MLFloorPlan Creation
                    Dim floorplanML As New MLFloorPlan(floorplan)
                    With floorplanML
                        .Name = floorplan.Name
                        .ID = floorplan.ID.ToString
                        ' Floorplan letters are copied only in this mode; the Floorplan numbering
                        ' scheme at the end builds circuit labels from them.
                        .FloorplanLetter = floorplan.FloorplanLetter
                    End With
                    p.Floorplans.Add(floorplanML)

                    'Pipe Network
                    Dim pipecollectionEntered As New Belderio.CAD.Document.PipeCollection
                    pipecollectionEntered = floorplan.GetPipes(Belderio.CAD.Document.ConnectorSystemDomain.Radiant)

                    For Each singlePipeP As DrawingEntities.Pipe In pipecollectionEntered
                        If singlePipeP.SuppliedByOthers = False Then
                            ' the pipe network won't include pipe circle tubing that
                            ' we want under joists in concrete subfloor areas
                            ' exclude these pipes when pipe.supplyobyOthers is true

                            Dim singlePipeML As MLPipe = FromPipeToMLPipe(singlePipeP, provider)
                            floorplanML.PipeNetwork.Add(singlePipeML)
                        End If
                    Next

                    ' PIPE NETWORK NODES
                    FormPipeNetworkNodes(floorplanML, floorplan.GetPathNetworkNodes(Belderio.CAD.Document.ConnectorSystemDomain.Radiant))

                    ' Radiant Areas
                    For Each radiantArea As CAD.Document.IRadiantArea In floorplan.Entities.EntitiesByInterface(GetType(CAD.Document.IRadiantArea))
                        Dim newMLRadiantArea As MLRadiantArea
                        ' Every radiant area is cast to IQuickDrawingDesignPanelInfo, so an area
                        ' type that does not implement it throws InvalidCastException, which the
                        ' Catch at the end wraps.
                        Dim panelInterface = CType(radiantArea, IQuickDrawingDesignPanelInfo)

                        If TypeOf radiantArea Is DrawingEntities.SnowMeltArea = False Then
                            newMLRadiantArea = New MLRadiantArea(radiantArea.ID.ToString, radiantArea, floorplanML)
                        Else
                            newMLRadiantArea = New MLSnowMeltArea(radiantArea.ID.ToString, radiantArea, floorplanML)
                        End If

                        newMLRadiantArea.Name = radiantArea.AreaName
                        ' RoomArea starts as the area's generic Area; rooms overwrite it below
                        ' with their interior area.
                        newMLRadiantArea.RoomArea = radiantArea.Area
                        newMLRadiantArea.PanelStructure = radiantArea.RadiantPanel.RadiantPanel.PanelStructure
                        ' Spacing and multi-spacing come from the quick-design panel interface,
                        ' not from tubing areas as in floorplan mode.
                        newMLRadiantArea.TubeSpacingAverage = panelInterface.Spacing
                        newMLRadiantArea.MultiSpacing = panelInterface.MultiSpacing


                        If TypeOf radiantArea Is DrawingEntities.SnowMeltArea = False Then

                            If TypeOf radiantArea Is DrawingEntities.Room Then
                                Dim room = CType(radiantArea, DrawingEntities.Room)
                                newMLRadiantArea.HeatingType = room.HeatingType
                                newMLRadiantArea.IsRadiantCooling = room.IsRadiantCooling
                                newMLRadiantArea.SupplementalHeatingType = room.SecondaryHeatingType

                                ' Same zone registration as in floorplan mode: heated or
                                ' conditioned rooms share one MLZone per zone ID. The circuit pass
                                ' below reads this zone back for conditioned rooms, so it depends
                                ' on this registration having run.
                                If room.IsHeated Or room.IsRadiantConditioned Then

                                    'Adds a zone object (and the corresponding ML object) if needed
                                    Dim zoneML As MLZone
                                    If p.Zones.Contains(room.Zone.ID.ToString) Then
                                        zoneML = p.Zones.Item(room.Zone.ID.ToString)
                                    Else
                                        zoneML = New MLZone(room.Zone.ID.ToString, room.Zone)
                                        zoneML.Name = room.Zone.Name
                                        zoneML.NumSensors = room.Zone.NumSensors
                                        p.Zones.Add(zoneML)
                                    End If
                                    newMLRadiantArea.Zone = zoneML
                                    zoneML.Rooms.Add(newMLRadiantArea)

                                End If

                                newMLRadiantArea.RoomArea = room.InteriorArea
                                newMLRadiantArea.GrossArea = room.GrossArea

                                ' Heated area counts only when the room is radiantly conditioned
                                ' and is zero otherwise, while TotalCircuitArea always takes the
                                ' panel's available circuit area.
                                If room.IsRadiantConditioned Then
                                    newMLRadiantArea.HeatedArea = room.FloorRadiantPanel.HeatedArea
                                Else
                                    newMLRadiantArea.HeatedArea = UnitArea.Zero
                                End If
                                newMLRadiantArea.TotalCircuitArea = panelInterface.AvailableCircuitArea

                                newMLRadiantArea.Heating_Supplemental = room.SupplementalHeat
                                newMLRadiantArea.Cooling_Supplemental = room.Cooling_Supplemental
                                newMLRadiantArea.Heating_SurfaceTemp = room.FloorRadiantPanel.Heating_ActualSurfaceTemp
                                newMLRadiantArea.Cooling_SurfaceTemp = room.FloorRadiantPanel.Cooling_AverageSurfaceTemp
                                newMLRadiantArea.Heating_TotalRadiantLoad = room.GetHeatlossSummary.RadiantHeatingLoad

                                newMLRadiantArea.CoveringRv = room.FloorCovering
                                ' Cooling total load here is the floor panel's backloss plus its
                                ' actual output, e.g. 300 plus 2700 gives 3000, whereas floorplan
                                ' mode copies the room's own Cooling_TotalRadiantLoad. It is set
                                ' before the drawing-only check below, so it is not zeroed for
                                ' drawing-only documents.
                                newMLRadiantArea.Cooling_TotalRadiantLoad = room.FloorRadiantPanel.Cooling_TotalBackloss + room.FloorRadiantPanel.Cooling_ActualOutput

                                ' For drawing-only documents every backloss and panel output is
                                ' set to zero; the values set above this check, such as surface
                                ' temperatures and total loads, are copied either way.
                                If document.DesignSettings.DrawingOnly = False Then
                                    newMLRadiantArea.Heating_Backloss = room.FloorRadiantPanel.Heating_TotalBackloss
                                    newMLRadiantArea.Heating_RecoveredBackloss = room.FloorRadiantPanel.Heating_RecoveredBackloss
                                    newMLRadiantArea.Heating_RequiredPanelOutput = room.FloorRadiantPanel.Heating_RequiredPanelOutput
                                    newMLRadiantArea.Heating_ActualPanelOutput = room.FloorRadiantPanel.Heating_ActualOutput
                                    newMLRadiantArea.Cooling_Backloss = room.FloorRadiantPanel.Cooling_TotalBackloss
                                    newMLRadiantArea.Cooling_RecoveredBackloss = room.FloorRadiantPanel.Cooling_RecoveredBackloss
                                    newMLRadiantArea.Cooling_RequiredPanelOutput = room.FloorRadiantPanel.Cooling_RequiredPanelOutput
                                    newMLRadiantArea.Cooling_ActualPanelOutput = room.FloorRadiantPanel.Cooling_ActualOutput
                                Else
                                    newMLRadiantArea.Heating_Backloss = UnitPower.Zero
                                    newMLRadiantArea.Heating_RecoveredBackloss = UnitPower.Zero
                                    newMLRadiantArea.Heating_RequiredPanelOutput = UnitPower.Zero
                                    newMLRadiantArea.Heating_ActualPanelOutput = UnitPower.Zero
                                    newMLRadiantArea.Cooling_Backloss = UnitPower.Zero
                                    newMLRadiantArea.Cooling_RecoveredBackloss = UnitPower.Zero
                                    newMLRadiantArea.Cooling_RequiredPanelOutput = UnitPower.Zero
                                    newMLRadiantArea.Cooling_ActualPanelOutput = UnitPower.Zero
                                End If
                            End If

                        Else
                            ' Unlike floorplan mode, every snow melt area is kept, heated or not,
                            ' with its estimated heated area. Actual panel output is always zero,
                            ' and drawing-only documents also zero the loads.
                            Dim smArea = CType(radiantArea, DrawingEntities.SnowMeltArea)
                            newMLRadiantArea.RoomArea = smArea.Area
                            newMLRadiantArea.HeatedArea = smArea.SnowMeltPanel.EstimatedHeatedArea
                            If document.DesignSettings.DrawingOnly = False Then
                                newMLRadiantArea.Heating_Supplemental = UnitPower.Zero
                                newMLRadiantArea.Heating_TotalRadiantLoad = smArea.TotalLoad
                                newMLRadiantArea.Heating_Backloss = smArea.Backloss
                                newMLRadiantArea.Heating_RecoveredBackloss = UnitPower.Zero
                                newMLRadiantArea.Heating_RequiredPanelOutput = smArea.SnowMeltLoad
                                newMLRadiantArea.Heating_ActualPanelOutput = UnitPower.Zero
                            Else
                                newMLRadiantArea.Heating_Supplemental = UnitPower.Zero
                                newMLRadiantArea.Heating_TotalRadiantLoad = UnitPower.Zero
                                newMLRadiantArea.Heating_Backloss = UnitPower.Zero
                                newMLRadiantArea.Heating_RecoveredBackloss = UnitPower.Zero
                                newMLRadiantArea.Heating_RequiredPanelOutput = UnitPower.Zero
                                newMLRadiantArea.Heating_ActualPanelOutput = UnitPower.Zero
                            End If

                            ' The cast holds since snow melt areas were built as MLSnowMeltArea
                            ' above; circuit area, report summary and manual-load flag are set
                            ' whatever the drawing-only setting is.
                            Dim sm As MLSnowMeltArea = CType(newMLRadiantArea, MLSnowMeltArea)
                            With sm
                                .TotalCircuitArea = smArea.SnowMeltPanel.AvailableCircuitArea
                                .SnowMeltSettings = gInterface1.ReportSummary(smArea)
                                .IsManualLoad = smArea.IsUserUnitLoad
                            End With

                        End If

                        ' All areas are added here, so the circuit pass below can find any room or
                        ' snow melt area by its ID.
                        floorplanML.RadiantAreas.Add(newMLRadiantArea)
                    Next
                Next

                'Water Temperatures
                For Each WaterTemperature As WaterTemperatureSupply In document.RadiantHeatingSystem.WaterTempSupplies

                    Dim wtML As New MLWaterTemperature(WaterTemperature.ID.ToString, WaterTemperature)

                    wtML.IsHeatingEnabled = WaterTemperature.IsHeatingEnabled
                    wtML.IsCoolingEnabled = WaterTemperature.IsCoolingEnabled

                    With wtML
                        .Name = WaterTemperature.Name
                        .Heating_Temperature = WaterTemperature.Heating_Temperature
                        .Cooling_Temperature = WaterTemperature.Cooling_Temperature
                        .IsSnowMelt = WaterTemperature.IsSnowMelt
                        .Fluid = WaterTemperature.Fluid
                        .ControlSchemeSettings = WaterTemperature.ControlSchemeSettings
                        .PumpModelID = WaterTemperature.PumpModelID
                        .ValveID = WaterTemperature.ValveID
                        .HeatExchangerID = WaterTemperature.HeatExchangerID
                        .MaxHeadloss = WaterTemperature.MaxHeadloss
                    End With
                    p.WaterTemperatures.Add(wtML)

                    For Each manifold As DrawingEntities.Manifold In WaterTemperature.Manifolds
                        Dim manifoldML As New MLManifold(manifold.ID.ToString, manifold, wtML)
                        manifoldML.Name = manifold.Name
                        ' Manifold records also take the drawn manifold's number, which the
                        ' ManifoldBased labels at the end use.
                        manifoldML.FloorPlan = p.Floorplans.Item(manifold.Floorplan.ID.ToString)
                        manifoldML.ManifoldSettings = manifold.ManifoldSettings
                        manifoldML.MaxHeadloss = manifold.MaxHeadloss
                        manifoldML.BodyLoss = manifold.BodyHeadloss
                        manifoldML.AutoSelectionSettings = manifold.ManifoldAutoSelectionSettings
                        manifoldML.Number = manifold.Number
                        manifoldML.IsPrimaryHeating = manifold.PrimaryDesignMode = RadiantDesignMode.Heating
                        manifoldML.SRInfo.FittingSelectionInfo = manifold.SupplyReturnInfo.FittingSelectionInfo
                        manifoldML.SRInfo.FittingHeadloss = manifold.SupplyReturnInfo.FittingHeadloss
                        manifoldML.SRInfo.IsPipeNetworkSR = manifold.SupplyReturnInfo.IsPipeNetworkSR

                        If manifold.SupplyReturnInfo.Length > UnitLength.Zero Then
                            manifoldML.SRInfo.Length = manifold.SupplyReturnInfo.Length
                            manifoldML.SRInfo.TubeType = provider.SupplyReturnTubeTypesAll.Item(manifold.SupplyReturnInfo.TubeTypeID)
                            manifoldML.SRInfo.TubeHeadloss = manifold.SupplyReturnInfo.TubeHeadloss
                            manifoldML.SRInfo.EquivalentLengthHeadloss = manifold.SupplyReturnInfo.EquivalentLengthHeadloss
                            manifoldML.SRInfo.EquivalentLength = manifold.SupplyReturnInfo.EquivalentLength
                        End If

                        'write circuits
                        For Each floorplan As FloorplanDrawing In document.Floorplans
                            For Each room As DrawingEntities.Room In floorplan.Rooms
                                ' Only radiantly conditioned rooms get circuits, and only when
                                ' their quick-design manifold has this manifold's ID; rooms with
                                ' no quick-design manifold are skipped.
                                If room.IsRadiantConditioned Then
                                    Dim gabes = New QuickDesignRadiantObjectView(room)
                                    Dim quickRoomPanel As IQuickDrawingDesignPanelInfo = Nothing
                                    If room.QuickDesignManifold IsNot Nothing AndAlso room.QuickDesignManifold.ID = manifold.ID Then
                                        ' Actuators start from the drawn manifold's multi-zone
                                        ' flag; the loop after all floorplans sets them again from
                                        ' the ML manifold.
                                        Dim hasActuators As Boolean = manifold.IsMultiZone
                                        Dim numCircuits As Integer = gabes.NumCircuits
                                        ' NumCircuits circuits are made per room, each taking an
                                        ' equal share; with 3 circuits, a panel area of 300 and
                                        ' total flow of 6 give 100 and 2 per circuit. The ID joins
                                        ' floorplan, room, manifold and the 1-based index with
                                        ' hyphens, so it differs for each room, manifold and
                                        ' index.
                                        For i As Integer = 1 To numCircuits
                                            quickRoomPanel = room
                                            Dim cirucuitML As MLCircuit = New MLCircuit(Nothing, manifoldML)
                                            cirucuitML.ID = (floorplan.ID.ToString & "-" & room.ID.ToString & "-" & manifold.ID.ToString & "-" & i.ToString)
                                            cirucuitML.Name = "Circuit" & room.Name & "-" & i
                                            cirucuitML.ActiveSurfaceArea = quickRoomPanel.PanelArea / quickRoomPanel.NumCircuits
                                            cirucuitML.HasActuator = hasActuators
                                            cirucuitML.Heating_ActualDeltaT = gabes.ActualDeltaT
                                            cirucuitML.Heating_DesignDeltaT = quickRoomPanel.Manifold.Heating_DesignDeltaT
                                            cirucuitML.Cooling_ActualDeltaT = quickRoomPanel.Cooling_ActualDeltaT
                                            cirucuitML.Cooling_DesignDeltaT = quickRoomPanel.Manifold.Cooling_DesignDeltaT
                                            cirucuitML.IsPrimaryHeating = manifoldML.IsPrimaryHeating
                                            cirucuitML.DeltaTMode = quickRoomPanel.Manifold.DeltaTMode

                                            ' In drawing-only documents flow, headloss, heating
                                            ' load and both peak capacities are zero, while
                                            ' required water temperatures are still read from the
                                            ' floor panel. Otherwise peak capacity per circuit is
                                            ' (peak output + total backloss) / circuit count, e.g.
                                            ' (9000 + 1000) / 2 = 5000.
                                            If document.DesignSettings.DrawingOnly = False Then
                                                cirucuitML.FlowRate = quickRoomPanel.TotalFlowRate / quickRoomPanel.NumCircuits
                                                cirucuitML.HeadLoss = quickRoomPanel.MaxCircuitHeadloss
                                                cirucuitML.Heating_RequiredTemp = room.FloorRadiantPanel.Heating_RequiredSupplyWaterTemp
                                                cirucuitML.Cooling_RequiredTemp = room.FloorRadiantPanel.Cooling_RequiredWaterTemperature
                                                cirucuitML.Heating_Load = quickRoomPanel.Heating_TotalRadiantLoad / gabes.NumCircuits
                                                cirucuitML.Cooling_Load = room.Cooling_TotalRadiantLoad / gabes.NumCircuits
                                                cirucuitML.Heating_PeakCapacity = (gabes.Heating_PeakOutput + room.FloorRadiantPanel.Heating_TotalBackloss) / gabes.NumCircuits
                                                cirucuitML.Cooling_PeakCapacity = (gabes.Cooling_PeakOutput + room.FloorRadiantPanel.Cooling_TotalBackloss) / gabes.NumCircuits
                                            Else
                                                cirucuitML.FlowRate = UnitVolumetricFlowRate.Zero
                                                cirucuitML.HeadLoss = 0 * UnitPressure.Psi
                                                cirucuitML.Heating_RequiredTemp = room.FloorRadiantPanel.Heating_RequiredSupplyWaterTemp
                                                cirucuitML.Cooling_RequiredTemp = room.FloorRadiantPanel.Cooling_RequiredWaterTemperature
                                                cirucuitML.Heating_Load = UnitPower.Zero
                                                cirucuitML.Heating_PeakCapacity = UnitPower.Zero
                                                cirucuitML.Cooling_PeakCapacity = UnitPower.Zero
                                            End If

                                            cirucuitML.Length = gabes.CircuitLength
                                            cirucuitML.TubeType = gabes.TubeType

                                            ' The zone must already be registered; this holds
                                            ' because only conditioned rooms reach here and the
                                            ' radiant-area pass registered a zone for every heated
                                            ' or conditioned room.
                                            cirucuitML.Zone = p.Zones.Item(room.Zone.ID.ToString)
                                            cirucuitML.FloorPlan = p.Floorplans.Item(room.Floorplan.ID.ToString)
                                            cirucuitML.RoomsServed = room.Name

                                            ' Display spacings are added only for multi-spacing
                                            ' panels, both spacings in order; single-spacing rooms
                                            ' get none.
                                            If quickRoomPanel.MultiSpacing IsNot Nothing AndAlso quickRoomPanel.MultiSpacing.IsMultiSpacing Then
                                                cirucuitML.DisplaySpacings.Add(quickRoomPanel.MultiSpacing.Spacing1)
                                                cirucuitML.DisplaySpacings.Add(quickRoomPanel.MultiSpacing.Spacing2)
                                            End If
                                            manifoldML.Circuits.Add(cirucuitML)

                                            ' Perimeter assumes a 3:2 rectangle of the heated
                                            ' area: short side √(2A/3), perimeter five times that,
                                            ' split across circuits. With 150 square feet and 2
                                            ' circuits, √100 = 10 and 5/2 × 10 = 25 feet; VB's /
                                            ' divides in floating point, so 5/2 is 2.5. Tubing
                                            ' length removes two leaders from the circuit length,
                                            ' e.g. 300 − 2 × 20 = 260.
                                            Dim tubingarea = New MLTubingArea(Nothing) With {
                                                .Area = gabes.HeatedArea / gabes.NumCircuits,
                                                .Perimeter = 5 / gabes.NumCircuits * Math.Sqrt((2.0 / 3.0) * gabes.HeatedArea.ConvertTo(UnitArea.Feet2)) * UnitLength.Feet,
                                                .IsPrimaryHeating = True,
                                                .Spacing = gabes.Spacing,
                                                .TubingLength = cirucuitML.Length - 2 * gabes.LeaderLength
                                            }
                                            ' The room's area was added in the radiant-area pass
                                            ' under the room ID, and the tubing area links both
                                            ' ways as in floorplan mode.
                                            Dim areaML As MLRadiantArea = p.RoomAreas().Item(room.ID.ToString)
                                            tubingarea.RadiantArea = areaML
                                            tubingarea.Circuit = cirucuitML
                                            areaML.TubingAreas.Add(tubingarea)
                                            cirucuitML.TubingAreas.Add(tubingarea)
                                        Next
                                    End If
                                End If
                            Next
                            ' Snow melt areas are matched to the manifold the same way but are not
                            ' filtered by heated state; their circuits start without actuators,
                            ' have no zone and carry only heating values.
                            For Each snowmeltArea As DrawingEntities.SnowMeltArea In floorplan.SnowMeltAreas
                                Dim gabes = New QuickDesignRadiantObjectView(snowmeltArea)
                                If snowmeltArea.QuickDesignManifold IsNot Nothing AndAlso snowmeltArea.QuickDesignManifold.ID = manifold.ID Then
                                    '--------- REPEAT CIRCUIT STUFF at this point for snowmelt
                                    Dim hasActuators As Boolean = False
                                    Dim numCircuits As Integer = gabes.NumCircuits
                                    For i As Integer = 1 To numCircuits
                                        Dim cirucuitML As MLCircuit = New MLCircuit(Nothing, manifoldML)
                                        cirucuitML.ID = (floorplan.ID.ToString & "-" & snowmeltArea.ID.ToString & "-" & manifold.ID.ToString & "-" & i.ToString)
                                        cirucuitML.Name = "Circuit" & snowmeltArea.Name & "-" & i
                                        cirucuitML.HasActuator = hasActuators
                                        cirucuitML.Heating_DesignDeltaT = snowmeltArea.RadiantPanel.RadiantPanel.Heating_DeltaT
                                        cirucuitML.Heating_ActualDeltaT = gabes.ActualDeltaT
                                        cirucuitML.DeltaTMode = gabes.RadiantPanel.DeltaTMode
                                        Dim rPanel As IQuickDrawingDesignPanelInfo = snowmeltArea
                                        ' Per-circuit flow and headloss come from the area's
                                        ' quick-design panel interface, and the load is the area's
                                        ' total load divided by the circuit count, e.g. 12000 over
                                        ' 4 gives 3000. Drawing-only documents zero flow, headloss
                                        ' and load but keep the required supply temperature.
                                        If document.DesignSettings.DrawingOnly = False Then
                                            cirucuitML.FlowRate = rPanel.TotalFlowRate / rPanel.NumCircuits
                                            cirucuitML.HeadLoss = rPanel.MaxCircuitHeadloss
                                            cirucuitML.Heating_Load = snowmeltArea.TotalLoad / gabes.NumCircuits
                                            cirucuitML.Heating_RequiredTemp = snowmeltArea.SnowMeltPanel.RequiredSupplyWaterTemp
                                        Else
                                            cirucuitML.FlowRate = UnitVolumetricFlowRate.Zero
                                            cirucuitML.HeadLoss = 0 * UnitPressure.Psi
                                            cirucuitML.Heating_RequiredTemp = snowmeltArea.SnowMeltPanel.RequiredSupplyWaterTemp
                                            cirucuitML.Heating_Load = UnitPower.Zero
                                        End If
                                        cirucuitML.Length = gabes.CircuitLength
                                        cirucuitML.TubeType = gabes.TubeType
                                        cirucuitML.Zone = Nothing
                                        cirucuitML.FloorPlan = p.Floorplans.Item(snowmeltArea.Floorplan.ID.ToString)
                                        cirucuitML.RoomsServed = snowmeltArea.Name
                                        manifoldML.Circuits.Add(cirucuitML)
                                        Dim tubingarea = New MLTubingArea(Nothing) With {
                                            .Area = gabes.HeatedArea / gabes.NumCircuits,
                                            .Perimeter = 5 / gabes.NumCircuits * Math.Sqrt((2.0 / 3.0) * gabes.HeatedArea.ConvertTo(UnitArea.Feet2)) * UnitLength.Feet,
                                            .IsPrimaryHeating = True,
                                            .Spacing = gabes.Spacing,
                                            .TubingLength = cirucuitML.Length - 2 * gabes.LeaderLength
                                        }
                                        Dim areaML As MLRadiantArea = p.SnowMeltAreas.Item(snowmeltArea.ID.ToString)
                                        tubingarea.RadiantArea = areaML
                                        tubingarea.Circuit = cirucuitML
                                        areaML.TubingAreas.Add(tubingarea)
                                        cirucuitML.TubingAreas.Add(tubingarea)
                                    Next
                                End If
                            Next
                        Next
                        ' When the ML manifold reports multi-zone, every circuit on it is given an
                        ' actuator, including the snow melt circuits that were created without
                        ' one.
                        If manifoldML.IsMultiZone Then
                            For Each member As MLCircuit In manifoldML.Circuits
                                member.HasActuator = True
                            Next
                        End If
                        wtML.Manifolds.Add(manifoldML)
                    Next

                Next

                Dim pipes As Global.Belderio.CAD.Document.EntityCollection =
                    document.GetEntitiesByType(GetType(DrawingEntities.HydronicSource))

                For Each item As DrawingEntities.HydronicSource In pipes

                    If item.WaterTempSupply IsNot Nothing Then
                        If p.WaterTemperatures.Contains(item.WaterTempSupply.ID.ToString) Then
                            Dim water_Temp = p.WaterTemperatures.Item(item.WaterTempSupply.ID.ToString)
                            For Each pipe As DrawingEntities.Pipe In item.AllPipes
                                Dim n = FromPipeToMLPipe(pipe, provider)
                                'Adding for TT#11
                                water_Temp.SupplyReturnPipes.Add(n)

                            Next

                        End If
                    End If

                Next

                'Labels for Circuits
                Select Case document.RadiantDesignDefaults.LabelSettings.CircuitNumberScheme

                    ' Labels are "M", the manifold number, a dot and a counter, e.g. manifold 2
                    ' with counter value 3 gives M2.3; the counter is declared once per water
                    ' temperature. Schemes other than the two cases here leave the built circuits
                    ' without a FullNumber.
                    Case CircuitNumberScheme.ManifoldBased

                        For Each waterTemp In p.WaterTemperatures
                            Dim cirNumber As Integer = 0
                            For Each manifold In waterTemp.Manifolds
                                For Each circuit In manifold.Circuits
                                    cirNumber += 1
                                    circuit.FullNumber = "M" & manifold.Number & "." & cirNumber.ToString
                                Next
                            Next
                        Next

                    ' Floorplan labels are the floorplan letter, a hyphen and a counter restarted
                    ' per floorplan, e.g. B-1, B-2. Every project circuit is scanned for each
                    ' floorplan and matched by reference with Is, which works because circuits
                    ' took their FloorPlan from the same p.Floorplans instances.
                    Case CircuitNumberScheme.Floorplan

                        For Each floorplan In p.Floorplans

                            Dim cirNumber As Integer = 0

                            For Each circuit In p.CircuitsAll

                                If circuit.FloorPlan Is floorplan Then
                                    cirNumber += 1
                                    circuit.FullNumber = floorplan.FloorplanLetter & "-" & cirNumber.ToString
                                End If
                            Next
                        Next
                End Select

                Return p

            Catch ex As Exception
                Dim s As String = "The materials list framework could not be generated." + vbCrLf + "Exception: " + ex.Message
                Dim ap As New ApplicationException(s, ex)
                Throw ap
            End Try

        End Function

        ''' <summary>
        ''' An explicit override in the coil mapping settings always wins. Without one, quick-design
        ''' documents and RadiantHeating documents get Level0 and everything else Level1; for
        ''' example, a spreadsheet document without an override or the quick-design flag gets
        ''' Level1.
        ''' </summary>
        Private Shared Function DefaultOptimization(document As CADDocument) As CoilMappingSettings.OptimizationLevel
            If document.RadiantDesignDefaults.CoilMappingSettings.OptimizationLevelOverride.HasValue Then
                Return document.RadiantDesignDefaults.CoilMappingSettings.OptimizationLevelOverride.Value
            End If
            If document.RadiantQuickDesign Then
                Return CoilMappingSettings.OptimizationLevel.Level0
            End If
            If document.DocumentType = DocumentType.RadiantHeating Then Return CoilMappingSettings.OptimizationLevel.Level0
            Return CoilMappingSettings.OptimizationLevel.Level1
        End Function

        ''' <summary>
        ''' Builds the project only from quick-design data, with no drawing entities: water
        ''' temperatures and manifolds come from QuickDesignSettings, areas from each floorplan's
        ''' quick-design and quick snow melt areas, and each QuickCircuit becomes one MLCircuit with
        ''' one tubing area. Water temperatures come first because manifolds find theirs by
        ''' WaterTempID, and floorplans before manifolds because circuits find their floorplan, zone
        ''' and area by ID. A final pass sets each water temperature's headloss and heating
        ''' temperature from its manifolds and circuits.
        ''' </summary>
        Private Shared Function CreateMaterialsProjectSpreadSheetMode(ByVal document As CADDocument, ByVal provider As IProviderData) As MaterialsListProject

            ' Panel data is gathered from the document before any quick-design value below is
            ' read.
            QuickDesignRadiantCalcs.GetAllPanels(document)

            Dim p As New MaterialsListProject

            ' set the document type of the project object
            ' this will be used to know what type of document is to be loaded,
            ' as well as how the materials list based on spreadsheet mode vs
            ' floorplan mode should appear

            p.IsSpreadSheetProject = (document.DocumentType = DocumentType.Spreadsheet)
            p.IsRadiantQuickDesign = document.RadiantQuickDesign

            'project settings
            p.Settings.DrawingOnly = document.DesignSettings.DrawingOnly
            p.Settings.Cooling_Humidity = document.DesignSettings.IndoorHumidityPercent_Cooling
            p.Settings.Cooling_DewPoint = document.DesignSettings.Cooling_DewPoint
            p.Settings.DefaultHeatingFluid = document.RadiantDesignDefaults.DefaultHeatingFluid
            p.Settings.DefaultSnowMeltFluid = document.RadiantDesignDefaults.DefaultSnowMeltFluid
            p.Settings.OEMProjectSettings = document.RadiantDesignDefaults.OEMProjectSettings
            p.Settings.WaterTempControlSchemeSettings = document.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings
            ' Default watertemperature option for snowmelt
            p.Settings.SMWaterTempControlSchemeSettings = document.RadiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings
            p.Settings.ManifoldSettings = document.RadiantDesignDefaults.DefaultManifoldSettings
            p.Settings.SMManifoldSettings = document.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings
            p.Settings.SupplyReturnSettings = New MLSRProjectSettings
            p.Settings.SupplyReturnSettings.IncludeStraightLengths = document.RadiantDesignDefaults.SupplyReturnDefaults.IncludeStraightLengths
            p.Settings.SupplyReturnSettings.IsSupplyReturnEnabled = LoopCADAddOnBase.Instance.IsSupplyReturnEnabled
            p.Settings.SupplyReturnSettings.PipeLengthFactor = document.RadiantDesignDefaults.SupplyReturnDefaults.SRPipeFactor
            p.Settings.CoilMappingPreferences = New CoilMappingSettings
            p.Settings.CoilMappingPreferences = document.RadiantDesignDefaults.CoilMappingSettings.Clone
            p.Settings.MaterialsSettings = document.RadiantDesignDefaults.MaterialsSettings.Clone
            p.Settings.MaxNumCircuits_SSMode = document.RadiantDesignDefaults.MaxNumCircuits_SSMode
            p.Settings.SpecifyMaxNumCircuits_SSMode = document.RadiantDesignDefaults.SpecifyMaxNumCircuits_SSMode
            p.IsSnowMeltProject = document.RadiantDesignDefaults.IsSnowMeltProject
            ' The commercial-mode flag is copied only in this mode.
            p.IsCommercialProject = document.DesignSettings.IsCommercialMode

            'Recalculate the DefaultCoilMappingOptimization as it might have changed
            p.DefaultCoilMappingOptimization = DefaultOptimization(document)

            Dim gInterface1 = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(document.RadiantDesignDefaults.SnowMeltMethodID)
            If p.IsSnowMeltProject Then
                p.Settings.SnowMeltReportItems = gInterface1.ReportSummaryProjectWideSettings(document)
            End If

            QuickDesignRadiantCalcs.GetAllPanels(document)

            'Water Temperatures
            For Each WaterTemperature As QuickDesignWaterTemp In document.QuickDesignSettings.WaterTemps

                ' Water temperatures are keyed by WaterTempID, the same value manifolds use for
                ' lookup later. They are heating-only, take the snow melt flag from the
                ' project-wide setting, and their heating temperature is replaced in the final
                ' pass.
                Dim wtML As New MLWaterTemperature(WaterTemperature.WaterTempID)

                With wtML
                    .Name = WaterTemperature.Name
                    .Heating_Temperature = WaterTemperature.Temperature
                    .ControlSchemeSettings = WaterTemperature.Settings
                    .SourceObject = WaterTemperature
                    .IsSnowMelt = document.RadiantDesignDefaults.IsSnowMeltProject
                    .Fluid = WaterTemperature.Fluid
                    .IsHeatingEnabled = True
                    .IsCoolingEnabled = False
                End With

                p.WaterTemperatures.Add(wtML)

            Next

            'Floorplans
            For Each floorplan As FloorplanDrawing In document.Floorplans

                Dim count As Integer = 0
                'MLFloorPlan Creation
                Dim floorplanML As New MLFloorPlan(floorplan)
                With floorplanML
                    .Name = floorplan.Name
                    .ID = floorplan.ID.ToString
                End With
                p.Floorplans.Add(floorplanML)

                ' radiant areas
                For Each quickarea As QuickDesignArea In floorplan.QuickDesignAreas

                    ' Only heated quick areas become ML areas. Each one's Zone is read directly
                    ' and registered or reused by ID, as in the other modes, so circuits can find
                    ' it later.
                    If quickarea.IsHeated Then

                        Dim newMLRadiantArea As MLRadiantArea = New MLRadiantArea(quickarea.ID.ToString, quickarea, floorplanML)
                        newMLRadiantArea.Name = quickarea.Name
                        newMLRadiantArea.HeatedArea = quickarea.FloorHeatingPanel.TubingArea
                        newMLRadiantArea.PanelStructure = quickarea.FloorHeatingPanel.RadiantPanel.PanelStructure
                        newMLRadiantArea.TubeSpacingAverage = quickarea.FloorHeatingPanel.Spacing
                        newMLRadiantArea.MultiSpacing = quickarea.FloorHeatingPanel.MultiSpacing

                        'Adds a zone object (and the corresponding ML object) if needed
                        Dim zoneML As MLZone
                        If p.Zones.Contains(quickarea.Zone.ID.ToString) Then
                            zoneML = p.Zones.Item(quickarea.Zone.ID.ToString)
                        Else
                            zoneML = New MLZone(quickarea.Zone.ID.ToString, quickarea.Zone)
                            zoneML.Name = quickarea.Zone.Name
                            zoneML.NumSensors = quickarea.Zone.NumSensors
                            p.Zones.Add(zoneML)
                        End If
                        newMLRadiantArea.Zone = zoneML
                        zoneML.Rooms.Add(newMLRadiantArea)

                        ' Radiant load leaves out supplemental heat: a total of 5000 with 1200
                        ' supplemental gives 3800. Actual panel output is set to the required
                        ' output rather than a separate value.
                        newMLRadiantArea.Heating_TotalRadiantLoad = quickarea.TotalHeatingLoad - quickarea.SupplementalHeat
                        newMLRadiantArea.Heating_Supplemental = quickarea.SupplementalHeat
                        newMLRadiantArea.Heating_Backloss = quickarea.FloorHeatingPanel.BackLoss
                        newMLRadiantArea.Heating_RecoveredBackloss = quickarea.FloorHeatingPanel.RecoveredBackloss
                        newMLRadiantArea.Heating_RequiredPanelOutput = quickarea.FloorHeatingPanel.RequiredPanelOutput
                        newMLRadiantArea.Heating_ActualPanelOutput = quickarea.FloorHeatingPanel.RequiredPanelOutput
                        newMLRadiantArea.RoomArea = quickarea.Area
                        newMLRadiantArea.CoveringRv = quickarea.FloorCovering

                        'assume all heated rooms in DR
                        newMLRadiantArea.HeatingType = quickarea.HeatingType
                        newMLRadiantArea.SupplementalHeatingType = quickarea.SecondaryHeatingType
                        floorplanML.RadiantAreas.Add(newMLRadiantArea)

                    End If
                Next

                'Snow Melt Areas
                For Each smarea As QuickSnowMeltArea In floorplan.QuickSnowMeltDesignAreas


                    ' Every quick snow melt area is added, heated or not, with zero supplemental
                    ' heat, recovered backloss and actual output; loads come from the area's main
                    ' heating panel, and the snow melt method is looked up per area from the
                    ' area's own document.
                    Dim newsmML As New MLSnowMeltArea(smarea.ID.ToString, smarea, floorplanML)
                    newsmML.Name = smarea.Name
                    newsmML.HeatedArea = smarea.FloorHeatingPanel.TubingArea
                    newsmML.PanelStructure = smarea.FloorHeatingPanel.RadiantPanel.PanelStructure
                    newsmML.TubeSpacingAverage = smarea.FloorHeatingPanel.Spacing
                    newsmML.RoomArea = smarea.Area
                    floorplanML.RadiantAreas.Add(newsmML)
                    newsmML.Heating_Supplemental = UnitPower.Zero
                    newsmML.Heating_TotalRadiantLoad = smarea.MainHeatingPanel.TotalRadiantLoad
                    newsmML.Heating_Backloss = smarea.MainHeatingPanel.BackLoss
                    newsmML.Heating_RecoveredBackloss = UnitPower.Zero
                    newsmML.Heating_RequiredPanelOutput = smarea.SnowMeltLoad
                    newsmML.Heating_ActualPanelOutput = UnitPower.Zero
                    With newsmML
                        Dim gInterface = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(smarea.Document.RadiantDesignDefaults.SnowMeltMethodID)
                        .SnowMeltSettings = (gInterface.ReportSummary(smarea))
                        .IsManualLoad = smarea.IsManualHeatloss
                    End With

                Next


            Next

            'Manifolds
            If p.WaterTemperatures.Count() > 0 Then

                For Each Quickmanifold As QuickDesignManifold In document.QuickDesignSettings.Manifolds

                    Dim waterTempML As MLWaterTemperature = p.WaterTemperatures.Item(Quickmanifold.WaterTempID)

                    ' The source passed is Nothing, with SourceObject holding the quick manifold
                    ' instead; the name is "Manifold " followed by the manifold ID.
                    Dim manifoldML As MLManifold = New MLManifold(Quickmanifold.ManifoldID, Nothing, waterTempML) With {
                        .Name = "Manifold " & Quickmanifold.ManifoldID
                    }

                    waterTempML.Manifolds.Add(manifoldML)
                    manifoldML.AutoSelectionSettings = Quickmanifold.ManifoldAutoSelectionSettings
                    manifoldML.IsPrimaryHeating = True 'add cooling stuff later
                    manifoldML.ManifoldSettings = Quickmanifold.Settings
                    manifoldML.SourceObject = Quickmanifold

                    ' With load and system calculations included, max headloss is the largest
                    ' circuit headloss plus the supply/return total plus the body headloss, e.g. 6
                    ' + 2 + 1 = 9; otherwise both headloss fields are assigned Nothing.
                    If document.DesignSettings.ExcludeLoadAndSystemCalculations = False Then
                        manifoldML.MaxHeadloss = Quickmanifold.Circuits.MaxHeadLoss + Quickmanifold.SupplyReturnInfo.TotalHeadloss + Quickmanifold.BodyHeadloss
                        manifoldML.BodyLoss = Quickmanifold.BodyHeadloss
                    Else
                        manifoldML.MaxHeadloss = Nothing
                        manifoldML.BodyLoss = Nothing
                    End If

                    manifoldML.SRInfo.FittingSelectionInfo = Quickmanifold.SupplyReturnInfo.FittingSelectionInfo
                    manifoldML.SRInfo.FittingHeadloss = Quickmanifold.SupplyReturnInfo.FittingHeadloss

                    ' As in the other modes, supply/return tube details are copied only for a
                    ' positive supply/return length.
                    If Quickmanifold.SupplyReturnInfo.Length > UnitLength.Zero Then
                        manifoldML.SRInfo.Length = Quickmanifold.SupplyReturnInfo.Length
                        manifoldML.SRInfo.TubeType = provider.SupplyReturnTubeTypesAll.Item(Quickmanifold.SupplyReturnInfo.TubeTypeID)
                        manifoldML.SRInfo.TubeHeadloss = Quickmanifold.SupplyReturnInfo.TubeHeadloss
                        manifoldML.SRInfo.EquivalentLengthHeadloss = Quickmanifold.SupplyReturnInfo.EquivalentLengthHeadloss
                        manifoldML.SRInfo.EquivalentLength = Quickmanifold.SupplyReturnInfo.EquivalentLength
                    End If

                    'write circuits
                    Dim count As Integer
                    For Each circuitAbstract As QuickCircuit In Quickmanifold.Circuits

                        ' The circuit's RadiantArea supplies the room-level data: design and
                        ' actual delta T, delta-T mode, required supply temperature, tube type,
                        ' zone and circuit count.
                        Dim room As QuickHeatedPanel = circuitAbstract.RadiantArea
                        count = count + 1

                        'write circuits
                        Dim cirucuitML As New MLCircuit(Nothing, manifoldML)
                        ' count has no initializer inside the manifold loop, and VB keeps such a
                        ' local's value between iterations, so it keeps rising across manifolds; a
                        ' circuit that is first on the second manifold after two earlier circuits
                        ' gets the suffix _3.
                        cirucuitML.ID = room.Room.ID.ToString + "_" + count.ToString

                        cirucuitML.Name = circuitAbstract.Name

                        ' FullNumber is the circuit's name, so spreadsheet labels are whatever
                        ' names the quick circuits carry.
                        cirucuitML.FullNumber = circuitAbstract.Name

                        cirucuitML.HasActuator = circuitAbstract.HasActuator
                        cirucuitML.FlowRate = circuitAbstract.Flow
                        cirucuitML.Heating_DesignDeltaT = room.RadiantPanel.Heating_DeltaT
                        cirucuitML.Heating_ActualDeltaT = room.ActualDeltaT
                        cirucuitML.DeltaTMode = room.RadiantPanel.DeltaTMode
                        cirucuitML.Heating_RequiredTemp = room.RequiredSupplyWaterTemp
                        cirucuitML.HeadLoss = circuitAbstract.HeadLoss
                        cirucuitML.Heating_Load = circuitAbstract.TotalLoad

                        cirucuitML.Length = circuitAbstract.TotalLength
                        ' Tube type goes through the provider's SafeGetTubeType with the room's
                        ' TubeTypeID instead of an indexed lookup.
                        cirucuitML.TubeType = provider.SafeGetTubeType(room.TubeTypeID)

                        cirucuitML.SourceObject = circuitAbstract

                        ' A zone is optional here; when present it is looked up among the zones
                        ' registered for heated quick areas in the floorplan pass.
                        If room.Zone IsNot Nothing Then
                            'assume there is no zone in cooling mode for now
                            cirucuitML.Zone = p.Zones.Item(room.Zone.ID.ToString)
                        End If
                        cirucuitML.FloorPlan = p.Floorplans.Item(room.Room.Floorplan.ID.ToString)


                        cirucuitML.RoomsServed = room.Room.Name
                        'For quick design include the spacing information in the materials for reporting
                        cirucuitML.IsPrimaryHeating = True
                        ' Only positive spacings are listed, so a single-spacing circuit shows one
                        ' value.
                        If circuitAbstract.Spacing1 > UnitLength.Zero Then
                            cirucuitML.DisplaySpacings.Add(circuitAbstract.Spacing1)
                        End If
                        If circuitAbstract.Spacing2 > UnitLength.Zero Then
                            cirucuitML.DisplaySpacings.Add(circuitAbstract.Spacing2)
                        End If
                        manifoldML.Circuits.Add(cirucuitML)

                        ' Perimeter uses the same 3:2 rectangle estimate as quick-design mode, but
                        ' on the room's whole tubing area and its circuit count; tubing length is
                        ' the circuit's length inside the panel.
                        Dim tubingarea = New MLTubingArea(Nothing) With {
                            .Area = circuitAbstract.TotalArea,
                            .Perimeter = 5 / room.NumCircuits * Math.Sqrt((2.0 / 3.0) * room.TubingArea.ConvertTo(UnitArea.Feet2)) * UnitLength.Feet,
                            .IsPrimaryHeating = True,
                            .Spacing = circuitAbstract.AverageSpacing,
                            .TubingLength = circuitAbstract.TotalLengthInPanel
                        }

                        ' The area is looked up in the circuit's own floorplan under the room's
                        ' ID; it has to have been added as a heated quick area in the floorplan
                        ' pass.
                        Dim floorplanML As MLFloorPlan = p.Floorplans.Item(room.Room.Floorplan.ID.ToString)
                        Dim areaML As MLRadiantArea = floorplanML.RadiantAreas.Item(room.Room.ID.ToString)
                        tubingarea.RadiantArea = areaML
                        tubingarea.Circuit = cirucuitML
                        areaML.TubingAreas.Add(tubingarea)
                        cirucuitML.TubingAreas.Add(tubingarea)

                    Next

                Next

            End If

            ' Runs after all circuits exist: each water temperature takes MaxHeadloss from its
            ' manifold collection, and its heating temperature, first set from the quick-design
            ' water temperature, is overwritten with Heating_MaxRequiredTemp of its circuits.
            For Each water In p.WaterTemperatures

                water.MaxHeadloss = water.Manifolds.MaxHeadloss

                water.Heating_Temperature = water.Circuits().Heating_MaxRequiredTemp

            Next

            Return p
        End Function

        ''' <summary>
        ''' Splits numCircuits across the fewest manifolds holding at most maxCircuitsPerManifold
        ''' each, as evenly as possible with larger counts first. 8 circuits at 4 per manifold give
        ''' {4, 4}; 10 at 4 give three manifolds with a base share of floor(10/3) = 3 and one extra,
        ''' so {4, 3, 3}. A zero or negative numCircuits returns a one-element array holding 0, and
        ''' a zero maxCircuitsPerManifold makes the integer Mod throw DivideByZeroException.
        ''' </summary>
        Public Shared Function SplitManifoldLocation(ByVal numCircuits As Integer, ByVal maxCircuitsPerManifold As Integer) As Integer()

            Dim manifoldArray(0) As Integer

            If numCircuits > 0 Then

                If numCircuits Mod maxCircuitsPerManifold = 0 Then

                    ' The division gives a Double, but it is exact here because the remainder is
                    ' zero, so converting it to Integer loses nothing.
                    Dim numManifold As Integer = numCircuits / maxCircuitsPerManifold
                    ReDim manifoldArray(numManifold - 1)

                    For i As Integer = 0 To numManifold - 1
                        manifoldArray(i) = maxCircuitsPerManifold
                    Next

                    Return manifoldArray

                Else

                    ' Ceiling gives the manifold count and Floor the base share per manifold; both
                    ' Doubles hold whole numbers, so converting them to Integer is exact.
                    Dim numManifold As Integer = Math.Ceiling(numCircuits / maxCircuitsPerManifold)
                    Dim circuitpermanifold As Integer = CInt(Math.Floor(numCircuits / numManifold))
                    ReDim manifoldArray(numManifold - 1)

                    For i As Integer = 0 To numManifold - 1
                        manifoldArray(i) = circuitpermanifold
                    Next

                    ' The leftover is always smaller than numManifold, so the loop below hands out
                    ' at most one extra circuit per manifold, starting with the first, and the
                    ' While finishes in a single pass.
                    Dim extracircuit As Integer = numCircuits - numManifold * circuitpermanifold

                    While extracircuit > 0

                        For k As Integer = 0 To numManifold - 1
                            If extracircuit > 0 Then
                                manifoldArray(k) += 1
                                extracircuit -= 1
                            End If
                        Next

                    End While

                    Return manifoldArray

                End If

            Else
                Return manifoldArray
            End If

        End Function

        Public Shared Sub MapWTForPumpControl(ByVal WaterTemperature As MLWaterTemperature)

        End Sub
    End Class
End Namespace
