' Collects the design errors and warnings for a radiant heating project and returns them as one
' DesignErrorCollection per call. ValidateDetailed runs project-wide checks directly: manifolds,
' rooms without circuits, snow-melt output or supply temperature, unconnected circuits, basement
' depth, water supplies and stock mapping. It also changes document state. The Validate overloads
' instead go through ValidateDocument, which dispatches each floorplan entity by type to
' overridable per-entity methods, then checks zones, load calculations and supply/return piping.
' Each rule comes from an overridable factory method that returns a new rule object, so derived
' validators can swap rules, and two of those factories are MustOverride. The whole class is
' compiled only when the HVACNoRadiant symbol is not defined.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.LoopCAD.Materials
Imports Belderio.Radiant
Imports Belderio.Radiant.Surfaces
Imports Belderio.Units

#If Not HVACNoRadiant Then
Namespace DesignValidation
    ''' <summary>
    ''' Abstract base. Derived validators must supply the two manifold limit rules, and they may
    ''' override any per-entity check or rule factory to change which rules run.
    ''' </summary>
    Public MustInherit Class ProjectDesignValidator
        Implements IProjectDesignValidator

        ''' <summary>
        ''' Error type whose name, description and severity are set directly by its constructor. It
        ''' is used for project-wide problems such as infiltration settings, which have no drawing
        ''' entity to attach to.
        ''' </summary>
        Private Class DesignErrorSetableName
            Inherits DesignErrorSimpleTextSolution

            ''' <summary>
            ''' Writes straight into the inherited fields, so the error carries only the given
            ''' title, text and severity; no entity or solution is attached here.
            ''' </summary>
            Public Sub New(name As String, desc As String, severity As ErrorSeverity)
                m_Name = name
                m_Description = desc
                m_Severity = severity
            End Sub
        End Class
        ''' <summary>
        ''' Runs the project-wide checks into one new collection. It does not call ValidateDocument,
        ''' so the per-entity rules reached through Validate are a separate set. Besides reporting,
        ''' it changes the document: unconnected circuits lose their stored manifold ID, and the
        ''' stock-mapping flag is recomputed.
        ''' </summary>
        Public Function ValidateDetailed(document As CADDocument) As DesignErrorCollection Implements IProjectDesignValidator.ValidateDetailed
            Dim errors As New DesignErrorCollection
            ' Manifold checks run only when the document is not in quick-design mode.
            If Not document.RadiantQuickDesign Then
                'check for manifolds with no circuit
                For Each man As Manifold In document.RadiantHeatingSystem.Manifolds
                    'no circuits
                    If man.NumberOfCircuits = 0 Then
                        Dim manError As New DesignErrorSimple("Manifold has no circuits attached", man, ErrorSeverity.Warning)
                        ' The solution wraps a delete command on the same manifold, so choosing it
                        ' removes the entity the warning points at.
                        manError.AddSolution(New CommandDesignErrorSolution(New DeleteEntityCommand(manError.Entity, "Delete Manifold")))
                        errors.Add(manError)
                    End If

                    ' Uses the non-short-circuit And, so TotalNumberOfActuators is read even for
                    ' single-zone manifolds. The reset-actuators command is offered as the fix.
                    If man.IsMultiZone And man.TotalNumberOfActuators = 0 Then
                        Dim manError As New DesignErrorSimple("Manifold has multiple zones but no actuators specified.", man, ErrorSeverity.Warning)
                        manError.AddSolution(New CommandDesignErrorSolution(New ResetManifoldActuatorsCommand(man)))
                        errors.Add(manError)
                    End If
                Next
            End If

            ' Room-circuit checks are skipped for one edition of the add-on. In all other editions
            ' they run only outside quick-design mode.
            If Not LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Then

                If Not document.RadiantQuickDesign Then
                    'check for rooms with no circuits
                    For Each floor As FloorplanDrawing In document.Floorplans
                        For Each rm As Room In floor.Rooms
                            If rm.HeatingType = Belderio.HeatLoss.HeatingType.Radiant Then
                                ' Rooms of 10 ft² or less are ignored. Example: a radiant room of
                                ' 8 ft² with no circuit segments adds nothing, while a 12 ft²
                                ' radiant room with none adds a warning with the resource tooltip.
                                If rm.RadiantPanel.CircuitSegments.Count = 0 And
                                  rm.InteriorArea > (10 * Units.UnitArea.Feet2) Then

                                    Dim rmError As New DesignErrorSimple("Room has no circuits", rm, ErrorSeverity.Warning)
                                    rmError.ToolTipText = My.Resources.NoCircuitsErrorText
                                    errors.Add(rmError)
                                End If
                            End If
                        Next
                    Next
                End If
            End If

            ' In detailed mode, snow-melt areas are checked against their tubing output. In
            ' quick-design mode, the Else branch checks the quick-design manifold's supply
            ' temperature instead.
            If Not document.RadiantQuickDesign Then
                'check for snow melt with no circuits
                For Each floor As FloorplanDrawing In document.Floorplans
                    For Each area As SnowMeltArea In floor.SnowMeltAreas
                        If area.RadiantPanel.CircuitSegments.Count = 0 Then
                            errors.Add(New DesignErrorSimpleNoSolution("Snow Melt has no circuits", area, ErrorSeverity.Warning))
                        End If

                        ' Two thresholds compare unit output with unit load: below 80% is an error
                        ' unless the design is drawing-only, and below 99% is a warning. Example
                        ' with a load of 100: output 75 gives an error and output 90 a warning. In
                        ' a drawing-only design, output 75 falls through to the ElseIf and gives a
                        ' warning. Output 99.5 gives nothing.
                        If area.RadiantPanel.TubingAreas.Heating_UnitOutput < area.UnitLoad * 0.8 And Not document.DesignSettings.DrawingOnly Then

                            Dim de As New DesignErrorSimpleNoSolution("The actual panel output for '" & area.Name & "' is less than the required output.", area, ErrorSeverity.Error)
                            errors.Add(de)

                        ElseIf area.RadiantPanel.TubingAreas.Heating_UnitOutput < area.UnitLoad * 0.99 Then
                            errors.Add(New DesignErrorSimpleNoSolution("The actual panel output for '" & area.Name & "' is less than the required output.", area, ErrorSeverity.Warning))

                        End If
                    Next

                    ' Quick snow-melt areas are flagged when the panel's supplemental value
                    ' exceeds 10 Btu/h. This error is built without an entity argument, unlike the
                    ' other snow-melt errors.
                    For Each area As QuickSnowMeltArea In floor.QuickSnowMeltDesignAreas
                        If area.FloorHeatingPanel.Supplemental > 10 * Units.UnitPower.Btu_per_Hour Then

                            Dim de As New DesignErrorSimpleNoSolution("The actual panel output for '" & area.Name & "' is less than the required output.", ErrorSeverity.Error)
                            errors.Add(de)

                        End If
                    Next
                Next
            Else
                ' Quick-design supply-temperature checks are skipped for drawing-only designs and
                ' for areas with no quick-design manifold.
                If Not document.DesignSettings.DrawingOnly Then
                    'check for snow melt with no circuits
                    For Each floor As FloorplanDrawing In document.Floorplans
                        For Each area As SnowMeltArea In floor.SnowMeltAreas
                            If area.QuickDesignManifold IsNot Nothing Then
                                ' Compares the manifold supply temperature with the panel's
                                ' required temperature using 10 °F and 2 °F margins. Example with
                                ' 120 °F required: 108 °F is an error, 115 °F is a warning, and
                                ' 119 °F passes.
                                If area.QuickDesignManifold.Heating_SupplyTemperature < area.SnowMeltPanel.RequiredSupplyWaterTemp - (10 * Units.UnitTemperatureDiff.Fahernheit) Then
                                    Dim de As New DesignErrorSimpleNoSolution("The actual panel output for '" & area.Name & "' may be less than the required output due to lower supply water temperature.", area, ErrorSeverity.Error)
                                    errors.Add(de)
                                ElseIf area.QuickDesignManifold.Heating_SupplyTemperature < area.SnowMeltPanel.RequiredSupplyWaterTemp - (2 * Units.UnitTemperatureDiff.Fahernheit) Then
                                    Dim de As New DesignErrorSimpleNoSolution("The actual panel output for '" & area.Name & "' may be less than the required output due to lower supply water temperature.", area, ErrorSeverity.Warning)
                                    ' Only the milder warning sets HaltDesign to False; the error
                                    ' keeps whatever default its type has.
                                    de.HaltDesign = False
                                    errors.Add(de)
                                End If
                            End If
                        Next
                    Next
                End If
            End If

            'check for disconnected circuits
            Dim cList As CircuitsCollection = document.RadiantHeatingSystem.CircuitsAll
            ' Covers every circuit in the heating system, regardless of floor.
            For Each cir As Circuit In cList
                ' A circuit that is not connected but still holds a manifold ID has the ID
                ' cleared, so the stored link matches the drawing before the error is reported.
                If Not cir.IsManifoldConnected And cir.ManifoldID.HasValue Then
                    cir.ManifoldID = Nothing
                End If

                ' Every unconnected circuit becomes an error with two fixes: delete this circuit,
                ' or run the command that deletes all unconnected circuits. The message shows the
                ' circuit length formatted by the circuit-length template.
                If Not cir.IsManifoldConnected Then
                    Dim cirError As New DesignErrorSimple("Unconnected circuit (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(cir.Length) & ")", cir, ErrorSeverity.Error)
                    cirError.AddSolution(New CommandDesignErrorSolution(New DeleteEntityCommand(cirError.Entity, "Delete This Circuit")))
                    cirError.AddSolution(New CommandDesignErrorSolution(New CircuitDeleteUnconnectedCommand))
                    errors.Add(cirError)
                End If
            Next

            'duplicate circuits
            For Each flr As FloorplanDrawing In document.Floorplans
                Dim circList As New CollectionPairs(Of Circuit)(flr.Circuits)
                For Each pr As ObjectPair(Of Circuit) In circList.UniquePairs
                Next
            Next

            ' Applies only under the ISO13070 foundation-loss model. Only heated rooms on a
            ' basement structure whose heat loss is calculated rather than entered manually are
            ' checked.
            If document.DesignSettings.FoundationLossModel = CAD.Document.FoundationLossModel.ISO13070 Then

                For Each floor As FloorplanDrawing In document.Floorplans
                    For Each rm As Room In floor.Rooms
                        If rm.IsHeated And Not rm.IsManualHeatloss Then
                            If rm.StructureType = HeatLoss.FloorplanStructureType.Basement Then
                                ' Rooms less than 0.6 m below grade fail only when their basement
                                ' table is named 8A or 8E. Example: a room 0.5 m deep on table 8A
                                ' is an error, while the same room on another table is not.
                                If rm.AverageDepthBelowGrade < (0.6 * Units.UnitLength.Meters) Then
                                    If rm.Basement.BasementTable.TableName = "8A" Or rm.Basement.BasementTable.TableName = "8E" Then
                                        Dim rmError As New DesignErrorSimple("Basement Construction is not valid. The depth below grade must be a minimum of 0.6m for the selected basement construction.", rm, ErrorSeverity.Error)
                                        rmError.ToolTipText = My.Resources.BasementError
                                        errors.Add(rmError)
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next

            End If

            ' These rule objects come from the overridable factories below, so derived validators
            ' decide which rule class runs here.
            errors.AddRange(UncontrollableRoom.Validate(document))
            errors.AddRange(WindowHeight.Validate(document))

            ' Each water temperature supply is checked through its own overridable method.
            For Each waterTempSupply As WaterTemperatureSupply In document.RadiantHeatingSystem.WaterTempSupplies
                errors.AddRange(ValidateWaterTemperatureSupply(waterTempSupply))
            Next

            ' Adds the project-level checks of the radiant validator that the add-on supplies for
            ' this document.
            errors.AddRange(LoopCADAddOnBase.GetRadiantValidator(document).ValidateProject(document))

            ' The stock-mapping flag is True only when a component database exists and the stock
            ' cutter accepts the quotation's saved mapping. The mapping is checked against a
            ' freshly built materials project and the provider's tube coils; in every other case
            ' the flag is False.
            If LoopCADAddOnBase.Instance.HasComponentDatabase Then
                If StockCutter.IsMappingSolutionValid(MaterialsProjectCreator.CreateMaterialsProject(document, LoopCADAddOnBase.RadiantProvider), document.Quotation.StockMappingResult, LoopCADAddOnBase.RadiantProvider.ComponentsData.TubeCoils) Then
                    document.RadiantHeatingSystem.IsStockMappingOK = True
                Else
                    document.RadiantHeatingSystem.IsStockMappingOK = False
                End If
            Else
                document.RadiantHeatingSystem.IsStockMappingOK = False
            End If

            Return errors
        End Function
        ''' <summary>
        ''' Full validation through ValidateDocument. This is a different check set from
        ''' ValidateDetailed.
        ''' </summary>
        Public Overridable Function Validate(project As CADDocument) As DesignErrorCollection Implements IProjectDesignValidator.Validate
            Return ValidateDocument(project)
        End Function
        ''' <summary>
        ''' Walks every entity in all floorplans and sends each manifold, circuit, room and
        ''' snow-melt area to its own overridable check; other entity types add nothing. Each ElseIf
        ''' compares True with a type test, so it acts as a plain type test. Zones, load
        ''' calculations, the quick-design manifold rule and supply/return piping follow, all merged
        ''' into one new collection.
        ''' </summary>
        Protected Overridable Function ValidateDocument(project As CADDocument) As DesignErrorCollection
            Dim errors As New DesignErrorCollection

            For Each e As CADEntity In project.Floorplans.Entities
                Dim shouldDrawToView As Boolean = True
                If TypeOf e Is Manifold Then
                    errors.AddRange(ValidateManifold(CType(e, Manifold)))
                ElseIf shouldDrawToView = (TypeOf e Is Circuit) Then
                    errors.AddRange(ValidateCircuit(CType(e, Circuit), project.DesignSettings.ProjectCategory))
                ElseIf shouldDrawToView = (TypeOf e Is Room) Then
                    errors.AddRange(ValidateRoom(CType(e, Room)))
                ElseIf shouldDrawToView = (TypeOf e Is SnowMeltArea) Then
                    errors.AddRange(ValidateSnowMelt(CType(e, SnowMeltArea)))
                End If
            Next

            For Each z As Zone In project.Zones
                errors.AddRange(ValidateZone(z))
            Next

            errors.AddRange(QDNoManifolds.Validate(project))
            errors.AddRange(ValidateLoadCalculations(project))
            errors.AddRange(ValidateSRDrawingSystem(project))
            Return errors
        End Function
        ''' <summary>
        ''' Hook for per-supply checks; by default only the cooling dew-point rule runs.
        ''' </summary>
        Protected Overridable Function ValidateWaterTemperatureSupply(waterTempSupply As WaterTemperatureSupply) As DesignErrorCollection
            Dim errors As New DesignErrorCollection
            errors.AddRange(CoolingTempBelowDewPoint.Validate(waterTempSupply))
            Return errors
        End Function
        ''' <summary>
        ''' Incremental entry point. When the change set is non-empty and holds only labels, the
        ''' errors already stored on the project are returned unchanged, which avoids a full pass.
        ''' Otherwise the whole document is revalidated.
        ''' </summary>
        Public Overridable Function Validate(changedEntities As EntityCollection, project As CADDocument) As DesignErrorCollection Implements IProjectDesignValidator.Validate
            Dim allLabel As Boolean = True
            For Each ent In changedEntities
                If TypeOf (ent) IsNot EntityLabel Then
                    allLabel = False
                    Exit For
                End If
            Next
            ' An empty change set would leave allLabel True, so it is forced to False, and an
            ' empty change triggers full validation.
            If changedEntities.Count = 0 Then
                allLabel = False
            End If
            If allLabel = False Then
                Return ValidateDocument(project)
            Else
                Return project.DesignErrors
            End If
        End Function
        ''' <summary>
        ''' Returns an empty collection unless a derived validator overrides it.
        ''' </summary>
        Protected Overridable Function ValidateZone(LCZone As Zone) As DesignErrorCollection
            Dim errors As New DesignErrorCollection

            Return errors
        End Function
        ''' <summary>
        ''' Only the CSA2012 heat-loss method has checks here; any other method returns an empty
        ''' collection.
        ''' </summary>
        Protected Overridable Function ValidateLoadCalculations(project As CADDocument) As DesignErrorCollection
            Dim errors As New DesignErrorCollection

            Select Case project.DesignSettings.HeatlossMethodID
                Case HeatLoss.CSA2012.CSA2012Heatloss.MethodID
                    'check ELA user supplied values.
                    If project.InfiltrationSettings.AIM2.BuildingAirTightness = HeatLoss.CSA2012.AIM2.AIM2Settings.AirTightness.Custom Then
                        'ELA check
                        If project.InfiltrationSettings.AIM2.ELAUser < 10 * Units.UnitArea.Centimeters2 Or project.InfiltrationSettings.AIM2.ELAUser > 20000 * Units.UnitArea.Centimeters2 Then
                            ' A custom ELA outside 10 to 20000 cm² is an error, and a NaN
                            ' infiltration total is reported only when the ELA is within range.
                            ' Example: an ELA of 5 cm² gives the bounds error even if the total is
                            ' NaN.
                            Dim e As New DesignErrorSetableName("Infiltration Settings",
                                "Custom AIM2 ELA settings have been supplied, but are outside of the valid boundaries. Please review your infiltration settings.",
                                ErrorSeverity.Error)
                            errors.Add(e)
                        ElseIf Double.IsNaN(project.InfiltrationHeatLoss.TotalHeatloss.RawValue) Then
                            Dim e As New DesignErrorSetableName("Infiltration Settings",
                                "The AIM2 infiltration calculations are invalid for the supplied settings and building volume. Please review your infiltration settings, especially the custom BDT values.",
                                ErrorSeverity.Error)
                            errors.Add(e)
                        End If
                    Else
                        ' For preset air-tightness levels only the NaN total is checked, and the
                        ' message leaves out the BDT hint given for custom settings.
                        If Double.IsNaN(project.InfiltrationHeatLoss.TotalHeatloss.RawValue) Then
                            Dim e As New DesignErrorSetableName("Infiltration Settings",
                                "The AIM2 infiltration calculations are invalid for the supplied settings and building volume. Please review your infiltration settings.",
                                ErrorSeverity.Error)
                            errors.Add(e)
                        End If
                    End If
            End Select

            Return errors
        End Function
        ''' <summary>
        ''' Per-room checks: first a warning for circuits in a non-radiant room, then a fixed
        ''' sequence of rules taken from factories, with the panel structure going through its own
        ''' hook.
        ''' </summary>
        Protected Overridable Function ValidateRoom(Room As Room) As DesignErrorCollection
            Dim errors As New DesignErrorCollection

            ' Triggers only when the floor panel has circuit segments and the room neither uses
            ' radiant heating nor is radiant conditioned.
            If Room.FloorRadiantPanel.CircuitSegments.Count > 0 And (Room.HeatingType <> Belderio.HeatLoss.HeatingType.Radiant And Not Room.IsRadiantConditioned) Then
                Dim csc = Room.FloorRadiantPanel.CircuitSegments
                ' Either test is enough: heating length over the raw value 240 (20 × 12), or
                ' circuit area over 20% of the room's interior area. Example: in a 200 ft² room,
                ' circuits covering 50 ft² exceed the 40 ft² limit. TotalCalculatedArea is a plain
                ' number made into an area by multiplying it by square inches.
                If csc.TotalHeatingLength > (20 * 12) Or csc.TotalCalculatedArea * Units.UnitArea.Inches2 > (Room.InteriorArea * 0.2) Then
                    Dim e As New DesignErrorSimpleNoSolution("Circuits in a non-radiant room.  Tubing and manifolds have been selected, but other items that may be required (fasteners, heat transfer plates, etc.) have not.", Room, ErrorSeverity.Warning)
                    ' The warning is pinned to the centroid of the room polygon.
                    e.Location = Room.Polygon.Centroid
                    e.ToolTipText = My.Resources.CircuitInNonRadiantRoom
                    errors.Add(e)
                End If
            End If
            errors.AddRange(WTRoomCoolingHeatingConflictsRule.Validate(Room))
            errors.AddRange(ValidatePanelStructure(Room.RadiantPanel.RadiantPanel.PanelStructure))

            ' This backloss rule is constructed directly rather than through a factory, so
            ' overriding a factory cannot replace it.
            Dim y As New DesignRules.RoomPanelBacklossRule()
            errors.AddRange(y.Validate(Room))
            errors.AddRange(HighSurfaceTemp.Validate(Room))
            errors.AddRange(ISO11855PanelDoesntSupportCalcs.Validate(Room))
            errors.AddRange(ISO11855RvCoveringTooLarge.Validate(Room))
            errors.AddRange(ISO11855TubeDepth.Validate(Room))

            errors.AddRange(LowCoolingSurfaceTemp.Validate(Room))
            Return errors
        End Function
        ''' <summary>
        ''' Snow-melt areas get the panel-structure hook and the snow-melt backloss rule; the
        ''' backloss rule is also constructed directly.
        ''' </summary>
        Protected Overridable Function ValidateSnowMelt(SnowMelt As SnowMeltArea) As DesignErrorCollection
            Dim errors As New DesignErrorCollection
            errors.AddRange(ValidatePanelStructure(SnowMelt.SnowMeltPanel.RadiantPanel.PanelStructure))

            Dim y As New DesignRules.SnowMeltBacklossRule()
            errors.AddRange(y.Validate(SnowMelt))
            Return errors
        End Function
        ''' <summary>
        ''' Returns an empty collection unless overridden. Both the room and the snow-melt checks
        ''' call it.
        ''' </summary>
        Protected Overridable Function ValidatePanelStructure(panelStructure As RadiantPanelStructure) As DesignErrorCollection
            Dim errors As New DesignErrorCollection
            Return errors
        End Function
        ''' <summary>
        ''' Two of these three rules come from MustOverride factories, so each concrete validator
        ''' sets its own manifold circuit and flow limits.
        ''' </summary>
        Protected Overridable Function ValidateManifold(manifold As Manifold) As DesignErrorCollection
            Dim errors As New DesignErrorCollection
            errors.AddRange(MaxManifoldCircuits.Validate(manifold))
            errors.AddRange(MaxManifoldFlow.Validate(manifold))
            errors.AddRange(ActuatorsNotAllowed.Validate(manifold))
            Return errors
        End Function
        ''' <summary>
        ''' The project category is passed to the circuit length rule, so the length limit can
        ''' depend on the category.
        ''' </summary>
        Protected Overridable Function ValidateCircuit(circuit As Circuit, category As ProjectCategoryEnum) As DesignErrorCollection
            Dim errors As New DesignErrorCollection
            errors.AddRange(MaxCircuitLength.Validate(circuit, category))
            errors.AddRange(HighWaterTemp.Validate(circuit))
            errors.AddRange(CircuitTubeAttachmentCompatability.Validate(circuit))
            errors.AddRange(ISO11855PipeOD.Validate(circuit))
            errors.AddRange(ISO11855TubeSpacing.Validate(circuit))
            Return errors
        End Function
        ''' <summary>
        ''' Supply/return piping checks run only when the document has pipes in the whole-source
        ''' system; with none, the result is empty.
        ''' </summary>
        Protected Overridable Function ValidateSRDrawingSystem(document As CADDocument) As DesignErrorCollection

            Dim errors As New DesignErrorCollection
            Dim allPipes = document.AllPipes(ConnectorSystemDomain.Source_AllSystem)

            If allPipes.Count > 0 Then

                Dim sources = document.GetEntitiesByType(GetType(HydronicSource))

                For Each item As HydronicSource In sources
                    ' A source feeding manifolds with different supply temperatures gives a
                    ' warning with a text solution. Its key joins "SupplyError" and the source ID,
                    ' so each source gets its own key.
                    If item.ContainsMultipleWaterSupplies Then
                        'Error, source is attached to manifolds with different water supply temperature
                        Dim e As New DesignErrorSimpleTextSolution("SupplyError" & item.ID.ToString, "Building Source Error", "The building supply has manifolds attached that are designed for different supply temperatures. ", item, ErrorSeverity.Warning, "Edit Circuits/Manifolds view", "You can fix this error by either redrawing the supply piping, or modify the manifold/water temperature assignment on the 'Circuits/Manifolds' view.")
                        errors.Add(e)
                    End If
                Next

                Dim manifolds = document.GetEntitiesByType(GetType(Manifold))

                For Each man As Manifold In manifolds
                    Dim nameMan As String = man.Name
                    Dim nameFlr As String = man.Floorplan.Name
                    Dim brokenSupply As Boolean = False
                    Dim brokenReturn As Boolean = False
                    ' Only supply connectors are inspected, and one attached path is expected. Two
                    ' or more set brokenReturn, which is reported as multiple pipes on a single
                    ' inlet.
                    For Each cnr In man.Connectors
                        If cnr.SystemSubType = ConnectorSystemDomain.SupplyReturnSystem_Supply Then
                            Dim cnrSR = cnr.AttachedPaths
                            If cnrSR.Count = 1 Then
                                'supply has one attached line (this is correct)
                            ElseIf cnrSR.Count > 1 Then
                                'error, supply has two or more attached lines
                                brokenReturn = True
                            End If
                        End If

                        'not checking return error, since supply error will highlight both the supply and return line. Can do if  this is an issue.
                    Next

                    If brokenSupply Then
                        errors.Add(ManConnectionError(man))
                    End If

                    If brokenReturn Then
                        errors.Add(ManConnectorMultiPipesError(man))
                    End If

                Next

                ' The large and small pipe velocity limits come from the auto pipe sizing settings
                ' and are read once for all pipes.
                Dim velocityLarge As Measure(Of UnitVelocity) = document.RadiantDesignDefaults.AutoPipeSizingSettings.MaxSRTubeVelocityLarge
                Dim velocitySmall As Measure(Of UnitVelocity) = document.RadiantDesignDefaults.AutoPipeSizingSettings.MaxSRTubeVelocitySmall

                For Each pipe In allPipes
                    ' Tube properties are looked up by the pipe's tube type ID in the provider's
                    ' supply/return plumbing data.
                    Dim tub = LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes(pipe.TubeTypeID)
                    Dim maxVel As Measure(Of UnitVelocity)
                    ' A user flow velocity overrides both limits. Otherwise, pipes at or above the
                    ' threshold nominal size use the large limit and smaller pipes use the small
                    ' one.
                    If document.RadiantDesignDefaults.AutoPipeSizingSettings.UserFlowVelocity Is Nothing Then
                        If tub.NominalSize >= document.RadiantDesignDefaults.AutoPipeSizingSettings.PipeSizeForMaxSRTubeVelocityLarge Then
                            maxVel = velocityLarge
                        Else
                            maxVel = velocitySmall
                        End If
                    Else
                        maxVel = document.RadiantDesignDefaults.AutoPipeSizingSettings.UserFlowVelocity
                    End If
                    ' Velocity is the flow rate divided by the tube's cross-sectional area.
                    Dim pipeVel As Measure(Of UnitVelocity) = pipe.FlowRate / tub.CrossSectionalArea
                    ' A tolerance of 0.05 ft/s above the limit is allowed. Example: with a 4 ft/s
                    ' limit, 4.04 ft/s passes and 4.1 ft/s gives a warning.
                    If (pipeVel - maxVel) > 0.05 * Units.UnitVelocity.Feet_Per_Second Then
                        errors.Add(PipeVelocityError(pipe, pipeVel, maxVel))
                    End If
                Next

                ' Both node rules run on the nodes of all source-system pipes.
                errors.AddRange(MixedPipingAtNode.Validate(allPipes.GetNodes))
                errors.AddRange(FittingNotFoundAtNode.Validate(allPipes.GetNodes))

            End If

            Return errors
        End Function

        ''' <summary>
        ''' Builds a warning on the pipe that quotes the limit formatted by the circuit velocity
        ''' template; no solution is attached.
        ''' </summary>
        Protected Overridable Function PipeVelocityError(pipe As Pipe, pipeVelocity As Measure(Of UnitVelocity), maxVelocity As Measure(Of UnitVelocity)) As DesignErrorSimpleNoSolution
            Dim e As New DesignErrorSimple("The pipe flow velocity exceeds the maximum recommended velocity of " & LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate.ValueUnitsText(maxVelocity) & ".", pipe, ErrorSeverity.Warning)
            Return e
        End Function
        ''' <summary>
        ''' Warning factories for manifold connection problems. They are overridable, so derived
        ''' validators can change the message or severity.
        ''' </summary>
        Protected Overridable Function ManConnectionError(manifold As Manifold) As DesignErrorSimpleNoSolution
            Dim e As New DesignErrorSimple("Incompatible tubing is attached to the manifold " & manifold.Name & ".", manifold, ErrorSeverity.Warning)
            Return e
        End Function
        Protected Overridable Function ManConnectorMultiPipesError(manifold As Manifold) As DesignErrorSimpleNoSolution
            Dim e As New DesignErrorSimple("The manifold " & manifold.Name & " has multiple pipes attached to a single inlet.", manifold, ErrorSeverity.Warning)
            Return e
        End Function
        ''' <summary>
        ''' Each rule factory returns a new rule object on every call, and each use site calls it
        ''' afresh, so no rule instance is reused between checks. Overriding one swaps the rule
        ''' class wherever it is called.
        ''' </summary>
        Overridable Function FittingNotFoundAtNode() As DesignRules.SRDFittingNotFoundRule
            Dim r As New DesignRules.SRDFittingNotFoundRule
            Return r
        End Function
        Overridable Function MixedPipingAtNode() As DesignRules.MixedDualSingleSRPipingRule
            Dim r As New DesignRules.MixedDualSingleSRPipingRule
            Return r
        End Function
        Overridable Function HighSurfaceTemp() As DesignRules.HighSurfaceTempRule
            Dim r As New DesignRules.HighSurfaceTempRule
            Return r
        End Function
        Overridable Function LowCoolingSurfaceTemp() As DesignRules.LowCoolingSurfaceTempRule
            Dim r As New DesignRules.LowCoolingSurfaceTempRule
            Return r
        End Function
        Overridable Function HighWaterTemp() As DesignRules.HighWaterTempRule
            Dim r As New DesignRules.HighWaterTempRule
            Return r
        End Function
        Overridable Function CircuitTubeAttachmentCompatability() As DesignRules.CircuitTubeAttachmentCompatabilityRule
            Dim r As New DesignRules.CircuitTubeAttachmentCompatabilityRule
            Return r
        End Function
        Overridable Function MaxCircuitLength() As DesignRules.MaxCircuitLengthRule
            Dim r As New DesignRules.MaxCircuitLengthRule
            Return r
        End Function
        Overridable Function ActuatorsNotAllowed() As DesignRules.ActuatorsNotAllowedRule
            Dim r As New DesignRules.ActuatorsNotAllowedRule
            Return r
        End Function
        Overridable Function UncontrollableRoom() As DesignRules.UncontrollableRoomsRule
            Dim r As New DesignRules.UncontrollableRoomsRule
            Return r
        End Function
        Overridable Function WindowHeight() As DesignRules.WindowHeightRule
            Dim r As New DesignRules.WindowHeightRule
            Return r
        End Function
        Overridable Function QDNoManifolds() As DesignRules.QDNoManifoldsRule
            Dim r As New DesignRules.QDNoManifoldsRule
            Return r
        End Function
        Overridable Function CoolingTempBelowDewPoint() As DesignRules.CoolingTempBelowDewPointRule
            Dim r As New DesignRules.CoolingTempBelowDewPointRule()
            Return r
        End Function
        Overridable Function ISO11855PanelDoesntSupportCalcs() As DesignRules.ISO11855RoomPanelDoesntSupportCalcsRule
            Dim r As New DesignRules.ISO11855RoomPanelDoesntSupportCalcsRule
            Return r
        End Function
        Overridable Function ISO11855PipeOD() As DesignRules.ISO11855PipeODRule
            Dim r As New DesignRules.ISO11855PipeODRule
            Return r
        End Function
        Overridable Function ISO11855RvCoveringTooLarge() As DesignRules.ISO11855RvCoveringTooLargeRule
            Dim r As New DesignRules.ISO11855RvCoveringTooLargeRule
            Return r
        End Function
        Overridable Function ISO11855TubeDepth() As DesignRules.ISO11855TubeDepthRule
            Dim r As New DesignRules.ISO11855TubeDepthRule
            Return r
        End Function
        Overridable Function ISO11855TubeSpacing() As DesignRules.ISO11855TubeSpacingRule
            Dim r As New DesignRules.ISO11855TubeSpacingRule
            Return r
        End Function
        Overridable Function TurbulentFlowCheck() As DesignRules.TurbulentFlowCheckRule
            Dim r As New DesignRules.TurbulentFlowCheckRule
            Return r
        End Function
        Overridable Function WTRoomCoolingHeatingConflictsRule() As DesignRules.WaterTempRoomCoolingHeatingConflictsRule
            Dim r As New DesignRules.WaterTempRoomCoolingHeatingConflictsRule
            Return r
        End Function
        Overridable Function MixedCircuitsRule() As DesignRules.MixedCircuitRule
            Dim r As New DesignRules.MixedCircuitRule
            Return r
        End Function
        ''' <summary>
        ''' The two manifold limit rules have no default, so every concrete validator must supply
        ''' them.
        ''' </summary>
        Public MustOverride Function MaxManifoldCircuits() As DesignRules.MaxManifoldCircuitsRule
        Public MustOverride Function MaxManifoldFlow() As DesignRules.MaxManifoldFlowRule
    End Class

End Namespace
#End If
