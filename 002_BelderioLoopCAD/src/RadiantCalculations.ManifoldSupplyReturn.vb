' Sizes the tubing and picks the fittings for a manifold's supply and return runs, then computes
' their head losses, and also holds checks that a CAD document can be converted and calculated,
' which run only while a debugger is attached. CalculateManifoldSupplyReturn settles the tube
' type, auto-sizing it when asked or when the stored ID is unknown. It then hands that tube to
' CalculateManifoldSRfittings, which resolves the fitting selection and writes tube,
' equivalent-length and fitting head losses back into the SupplyReturnInformation it was given.
' Fitting lookups go through the provider's GetSRFittingsSelections, once with a preferred fitting
' family taken from the defaults and once with an empty family ID. The detail and rough-in checks
' convert the document to a radiant model, run the project heating calculation and pair model
' objects with drawing objects by SourceObject reference.
Option Explicit On


Imports Belderio.Units
Imports Belderio.Radiant.RadiantModel
Imports Belderio.Radiant.Calculations
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Radiant
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.SupplyReturn
Imports Belderio.LoopCAD.Materials
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Radiant.GenericMaterials.SupplyReturn
Imports Belderio.CAD

Partial Public Class RadiantCalculations


    ''' <summary>
    ''' supplyReturnInfo is updated in place, so afterwards its TubeTypeID is either one of the
    ''' supply/return tube types offered for these manifold settings, an ID returned by auto-sizing,
    ''' or empty.
    ''' </summary>
    Public Overridable Sub CalculateManifoldSupplyReturn(ByVal manifoldSettings As Radiant.ManifoldSettings, ByVal autoPipeSizeSettings As PipeSizingSettings, ByVal supplyReturnInfo As SupplyReturnInformation, ByVal supplyReturnDefaults As SupplyReturnDefaults, ByVal flowRate As Measure(Of UnitVolumetricFlowRate), ByVal fluid As Fluid, ByVal fluidTemperature As Measure(Of UnitTemperature), ByVal OEMProjectSettings As Library.Storage)
        ' A stored ID that is not among the offered supply/return tube types is cleared. This
        ' forces the auto-size branch below and keeps the indexed lookup in the Else branch from
        ' using an unknown key.
        If Not LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(manifoldSettings).Contains(supplyReturnInfo.TubeTypeID) Then
            supplyReturnInfo.TubeTypeID = String.Empty
        End If
        Dim tube As TubeType
        ' Auto-sizing runs when the user asked for it or when no valid tube is stored. The family
        ' to size within comes from the defaults when the ID is empty, otherwise from the family
        ' of the currently stored tube, so a resize stays in the user's family.
        If supplyReturnInfo.IsAutoSized Or supplyReturnInfo.TubeTypeID = String.Empty Then

                If supplyReturnInfo.TubeTypeID = String.Empty Then
                    tube = AutoSizeSupplyReturnTubingWithFittingsCheck(manifoldSettings, autoPipeSizeSettings, supplyReturnDefaults, supplyReturnDefaults.SRTubeFamilyID, flowRate, OEMProjectSettings)
                Else
                    Dim srTubeFamily As TubeFamily = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(manifoldSettings)(supplyReturnInfo.TubeTypeID).TubeTypeFamily
                    tube = AutoSizeSupplyReturnTubingWithFittingsCheck(manifoldSettings, autoPipeSizeSettings, supplyReturnDefaults, srTubeFamily.ID, flowRate, OEMProjectSettings)
            End If

            ' When auto-sizing finds no tube, the ID is cleared and tube stays Nothing;
            ' CalculateManifoldSRfittings then zeroes all three head losses.
            If Not tube Is Nothing Then
                supplyReturnInfo.TubeTypeID = tube.ID
            Else
                supplyReturnInfo.TubeTypeID = String.Empty
            End If
        Else
            tube = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(manifoldSettings)(supplyReturnInfo.TubeTypeID)
        End If

        ' Runs after both branches, so fittings and head losses are recomputed every time, even
        ' when the tube did not change.
        CalculateManifoldSRfittings(manifoldSettings, supplyReturnInfo, supplyReturnDefaults, flowRate, fluid, fluidTemperature, tube, OEMProjectSettings)

    End Sub

    ''' <summary>
    ''' Returns True when the provider offers at least one supply/return fitting for candidateTube,
    ''' trying the preferred family first and then an empty family ID; False only when both lookups
    ''' are empty.
    ''' </summary>
    Private Function SupplyTubeHasFittingsAvailable(ByVal candidateTube As TubeType, ByVal settings As ManifoldSettings, ByVal defaults As SupplyReturnDefaults, ByVal projectStorage As Library.Storage) As Boolean

        Dim fittingPrefKey As FittingGroupFittingFamilyKey
        Dim preferredFittingFamilyID As String
        ' The preferred family is keyed by the fitting group of the candidate tube's family. A
        ' missing preference table, or a group with no entry, yields an empty family ID, so the
        ' first query then matches the second.
        If Not defaults.SRFittingFamilyPrefs Is Nothing Then
            If defaults.SRFittingFamilyPrefs.Contains(candidateTube.TubeTypeFamily.FittingGroup.ID) Then
                fittingPrefKey = defaults.SRFittingFamilyPrefs(candidateTube.TubeTypeFamily.FittingGroup.ID)
                preferredFittingFamilyID = fittingPrefKey.FittingFamilyID
            Else
                preferredFittingFamilyID = String.Empty
            End If
        Else
            preferredFittingFamilyID = String.Empty
        End If
        Dim supplyFittingChoices As IFittingSelectionCollection _
            = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(settings, candidateTube,
            preferredFittingFamilyID, projectStorage)

        If supplyFittingChoices.Count > 0 Then
            Return True
        Else
            ' Lets a tube count as usable when only fittings outside its preferred family exist.
            Dim supplyFittingChoicesWithoutFamilyRestriction As IFittingSelectionCollection _
                = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(settings, candidateTube,
                String.Empty, projectStorage)
            If supplyFittingChoicesWithoutFamilyRestriction.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' With TT Nothing every head loss is zeroed. Otherwise the fitting is either kept from a
    ''' still-valid user selection or auto-assigned, and head losses are computed only for a
    ''' positive flow, a known fluid and temperature, and a positive length.
    ''' </summary>
    Public Overridable Sub CalculateManifoldSRfittings(ByVal manifoldSettings As Radiant.ManifoldSettings, ByVal supplyReturnInfo As SupplyReturnInformation, ByVal supplyReturnDefaults As SupplyReturnDefaults, ByVal flowRate As Measure(Of UnitVolumetricFlowRate), ByVal fluid As Fluid, ByVal fluidTemperature As Measure(Of UnitTemperature), ByVal TT As TubeType, ByVal OEMProjectSettings As Library.Storage)

        ' Stays Nothing unless a selection is resolved below, for example when the user chose not
        ' to add a fitting or the provider data has no supply/return fittings; a Nothing fitting
        ' adds zero fitting head loss.
        Dim fitting As IFittingSelection
        If Not TT Is Nothing Then

            'fittings used in manifold supply and return
            If LoopCADAddOnBase.RadiantProvider.ComponentsData.HasSupplyReturnFittings Then
                Dim doassignsupplyfittings As Boolean = False

                Dim preferredFittingFamilyID As String
                ' A user selection is honoured only if it still fits the tube. The do-not-add
                ' choice is kept with no fitting, while a direct connection, an empty family or a
                ' family the provider finds incompatible with TT all fall through to automatic
                ' assignment.
                If supplyReturnInfo.FittingSelectionInfo.IsUSerSelection Then
                    preferredFittingFamilyID = supplyReturnInfo.FittingSelectionInfo.FittingFamilyID
                    If supplyReturnInfo.FittingSelectionInfo.SelectionID = FittingComponent._DoNotAddFittingID Then
                        'leave the fitting unassigned
                    ElseIf supplyReturnInfo.FittingSelectionInfo.SelectionID = FittingComponent._DirectConnectionFittingID Then
                        doassignsupplyfittings = True
                    ElseIf preferredFittingFamilyID = String.Empty Then
                        doassignsupplyfittings = True
                    ElseIf Not LoopCADAddOnBase.RadiantProvider.IsFittingFamilyCompatibleWithTubeType(
                                                        preferredFittingFamilyID, TT.ID) Then
                        doassignsupplyfittings = True
                    Else

                        ' Two lists are fetched, one limited to the user's family and one queried
                        ' with an empty family ID. The user's exact fitting is kept if it appears
                        ' in the second list. Otherwise the first fitting of the user's family
                        ' replaces it and is stored with SetSelection's last argument True, unlike
                        ' the False used by automatic assignment.
                        Dim supplyFittingChoices As IFittingSelectionCollection _
                            = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(manifoldSettings, TT,
                            preferredFittingFamilyID, OEMProjectSettings)

                        Dim supplyFittingChoicesWithoutFamilyRestriction As IFittingSelectionCollection _
                            = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(manifoldSettings, TT,
                            String.Empty, OEMProjectSettings)

                        If supplyFittingChoicesWithoutFamilyRestriction.Contains(supplyReturnInfo.FittingSelectionInfo.SelectionID) Then
                            fitting = supplyFittingChoicesWithoutFamilyRestriction(supplyReturnInfo.FittingSelectionInfo.SelectionID)
                        ElseIf supplyFittingChoices.Count > 0 Then
                            fitting = supplyFittingChoices(0)
                            supplyReturnInfo.FittingSelectionInfo.SetSelection(fitting.ID, fitting.ComponentIDs,
                                                                  preferredFittingFamilyID, fitting.CustomComponents, True)
                        Else
                            ' Neither list offers the user's fitting nor any fitting of the user's
                            ' family, so automatic assignment takes over.
                            doassignsupplyfittings = True
                        End If

                    End If
                Else
                    doassignsupplyfittings = True
                End If

                ' Automatic assignment takes the preferred family from the defaults, keyed by TT's
                ' family fitting group exactly as in SupplyTubeHasFittingsAvailable. The first
                ' fitting of that family wins, then the first fitting from the empty-family query.
                If doassignsupplyfittings Then

                    Dim fittingPrefKey As FittingGroupFittingFamilyKey
                    If Not supplyReturnDefaults.SRFittingFamilyPrefs Is Nothing Then
                        If supplyReturnDefaults.SRFittingFamilyPrefs.Contains(TT.TubeTypeFamily.FittingGroup.ID) Then
                            fittingPrefKey = supplyReturnDefaults.SRFittingFamilyPrefs(TT.TubeTypeFamily.FittingGroup.ID)
                            preferredFittingFamilyID = fittingPrefKey.FittingFamilyID
                        Else
                            preferredFittingFamilyID = String.Empty
                        End If
                    Else
                        preferredFittingFamilyID = String.Empty
                    End If

                    Dim supplyFittingChoices As IFittingSelectionCollection _
                        = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(manifoldSettings, TT,
                        preferredFittingFamilyID, OEMProjectSettings)

                    ' Example: if the preferred family offers nothing for TT but the empty-family
                    ' query returns three fittings, the first of those three is taken; if both
                    ' lists are empty, fitting is Nothing.
                    If supplyFittingChoices.Count > 0 Then
                            fitting = supplyFittingChoices(0)
                        Else

                            Dim supplyFittingChoicesWithoutFamilyRestriction As IFittingSelectionCollection _
                                = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(manifoldSettings, TT,
                                String.Empty, OEMProjectSettings)
                            If supplyFittingChoicesWithoutFamilyRestriction.Count > 0 Then
                                fitting = supplyFittingChoicesWithoutFamilyRestriction(0)
                            Else
                                fitting = Nothing
                            End If

                        End If

                        ' When nothing was found, the selection is reset to an empty ID and empty
                        ' component lists but still records the preferred family ID.
                        If Not fitting Is Nothing Then

                            supplyReturnInfo.FittingSelectionInfo.SetSelection(fitting.ID, fitting.ComponentIDs, fitting.FittingFamilyID, fitting.CustomComponents, False)
                        Else
                            supplyReturnInfo.FittingSelectionInfo.SetSelection(String.Empty, New List(Of String)(), preferredFittingFamilyID, New List(Of String)(), False)
                        End If

                    End If
            End If


                ' flowRate must be non-null and above zero, fluid and fluidTemperature non-null,
                ' and the run length above zero. Otherwise all three values are set to zero psi
                ' rather than left holding earlier results.
                If (flowRate IsNot Nothing AndAlso flowRate > UnitVolumetricFlowRate.Zero) _
                    And fluidTemperature IsNot Nothing _
                    And fluid IsNot Nothing And supplyReturnInfo.Length > UnitLength.Zero Then

                    ' Tube loss is taken over twice the stored length, covering both runs; for
                    ' example a length of 25 ft is evaluated as 50 ft of TT at the given flow. The
                    ' equivalent length below is passed unchanged.
                    supplyReturnInfo.TubeHeadloss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(TT, supplyReturnInfo.Length * 2, flowRate,
                                                               fluidTemperature, fluid)

                    supplyReturnInfo.EquivalentLengthHeadloss = LoopCADAddOnBase.RadiantCalculations.PipeHeadloss(TT, supplyReturnInfo.EquivalentLength,
                                                               flowRate, fluidTemperature, fluid)

                    If Not fitting Is Nothing Then
                        ' The fitting's head loss at this flow, fluid and temperature is doubled,
                        ' matching the doubled tube length.
                        supplyReturnInfo.FittingHeadloss = (2 * fitting.HeadLoss(flowRate, fluidTemperature, fluid))

                    Else
                        supplyReturnInfo.FittingHeadloss = 0 * UnitPressure.Psi
                    End If
                Else
                    supplyReturnInfo.TubeHeadloss = 0 * UnitPressure.Psi
                    supplyReturnInfo.EquivalentLengthHeadloss = 0 * UnitPressure.Psi
                    supplyReturnInfo.FittingHeadloss = 0 * UnitPressure.Psi
                End If
            Else
                ' Without a tube there is nothing to size against, so all results are zeroed.
                fitting = Nothing
                supplyReturnInfo.TubeHeadloss = 0 * UnitPressure.Psi
                supplyReturnInfo.EquivalentLengthHeadloss = 0 * UnitPressure.Psi
                supplyReturnInfo.FittingHeadloss = 0 * UnitPressure.Psi
            End If


    End Sub

    ''' <summary>
    ''' Calculates the headloss based in the cv and the flowrate, output in Unit Pressure Psi
    ''' </summary>
    ''' <param name="flowRate">The flowrate of the manifold set</param>
    ''' <param name="cv">The cv value for the component</param>
    Public Shared Function CalculateHeadLossFromFlowRateCv(ByVal flowRate As Measure(Of Belderio.Units.UnitVolumetricFlowRate), ByVal cv As Double, ByVal f As Radiant.Fluid) As Measure(Of Belderio.Units.UnitPressure)
        ' The flow is converted to US gallons per minute before dividing by cv, so any input flow
        ' unit works; for example 10 gpm with a cv of 5 gives (10/5)^2 = 4 psi.
        Return ((flowRate.ConvertTo(Belderio.Units.UnitVolumetricFlowRate.GallonsUS_Per_Minute) / cv) ^ 2) * Belderio.Units.UnitPressure.Psi
    End Function

    ''' <summary>
    ''' Empty in this class; being Overridable, a derived class can supply the behaviour.
    ''' </summary>
    Public Overridable Sub UpdateSSManifold(quickDesignManifold As QuickDesignManifold)
        'Nothing
    End Sub

    ''' <summary>
    ''' Without an attached debugger, and for snow-melt projects, returns True without converting
    ''' anything. Radiant documents use the detail check; other document types use the quick-design
    ''' check when there are no circuits and quick design is on, and the rough-in check otherwise.
    ''' </summary>
    Private Function AreCadPropertiesSetupCorrectly(ByVal cadDoc As CADDocument) As Boolean
        If Debugger.IsAttached Then
        If Not cadDoc.RadiantDesignDefaults.IsSnowMeltProject Then
            If cadDoc.DocumentType = DocumentType.Radiant Then

                Return AreDetailCadPropertiesSetupCorrectly(cadDoc)

            Else

                ' And evaluates both operands, so RadiantQuickDesign is read even when circuits
                ' exist.
                If cadDoc.RadiantHeatingSystem.CircuitsAll.Count = 0 And cadDoc.RadiantQuickDesign Then
                    Return AreQuickDesignCadPropertiesSetupCorrectly(cadDoc)
                Else

                    Return AreRoughinCadPropertiesSetupCorrectly(cadDoc)
                End If
            End If
        Else
            Return True
        End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Converts the document into a radiant model and runs the heating calculation only when every
    ''' room has backloss mode None and a zero percent. It returns True on every path, so a problem
    ''' reaches the caller only as an exception thrown during conversion or calculation.
    ''' </summary>
    Private Function AreRoughinCadPropertiesSetupCorrectly(ByVal cadDoc As CADDocument) As Boolean

        If Not cadDoc.RadiantDesignDefaults.IsSnowMeltProject Then

            'check cadDocument is calculable
            Dim backLosspercent As Boolean = False
            For Each floorplan In cadDoc.Floorplans
                For Each roomItem In floorplan.Rooms()
                    ' One room with a backloss mode other than None or a nonzero percent skips the whole check.
                    If roomItem.BacklossMode <> BackLossMode.None OrElse roomItem.BacklossPercent <> 0 Then
                        backLosspercent = True
                    End If
                Next
            Next

            If Not backLosspercent Then

                'create the calculator
                Dim radiantModelCalculator As New RadiantModelHeatingCalculations(m_PanelTemps)
                Dim coolingModelCalculator As New CoolingCalculations

                Dim hvacSystem As RadiantModel.RadiantModelHVACSystem = RadiantModelConverter.ConvertToRadiantModel(cadDoc, LoopCADAddOnBase.RadiantProvider)

                ' Heating is calculated once for the whole converted model, before any
                ' per-floorplan matching.
                radiantModelCalculator.CalculateProjectHeating(hvacSystem)
                Dim matchedFloorplan As RadiantFloorplan = Nothing
                For Each floorplan As FloorplanDrawing In cadDoc.Floorplans
                    ' Only floorplans whose backloss is calculated from parameters are walked.
                    ' matchedFloorplan is reset for each one, and the scan does not stop early, so
                    ' the last model floorplan with the same SourceObject reference is used.
                    If floorplan.BacklossMode = BackLossMode.CalculateFromParameters Then
                        matchedFloorplan = Nothing
                        For Each rmfloorplan In hvacSystem.Floorplans
                            If rmfloorplan.SourceObject Is floorplan Then
                                matchedFloorplan = rmfloorplan
                            End If
                        Next
                        For Each drawingRoom As Room In floorplan.Rooms()
                            ' matchedFloorplan is dereferenced here, so a parameter-calculated
                            ' floorplan must have a counterpart in the model.
                            For Each rmroom In matchedFloorplan.Rooms
                                If rmroom.SourceObject IsNot drawingRoom Then
                                Else
                                End If
                            Next
                        Next

                        ' Manifolds and water supplies are paired against the whole model system,
                        ' not only the matched floorplan.
                        For Each drawingManifold As Manifold In floorplan.Manifolds
                            For Each radManifold As RadiantModel.RadiantManifold In hvacSystem.Manifolds
                                If radManifold.SourceObject IsNot drawingManifold Then
                                Else
                                End If
                            Next
                        Next
                        For Each setting As WaterTemperatureSupply In cadDoc.RadiantHeatingSystem.WaterTempSupplies
                            For Each rmSetting In hvacSystem.WaterSupplyTemperatures
                                If rmSetting.SourceObject IsNot setting Then
                                Else
                                End If
                            Next
                        Next
                        For Each drawingCircuit As Circuit In floorplan.Circuits
                            For Each rmCircuit In matchedFloorplan.Circuits
                                If rmCircuit.SourceObject IsNot drawingCircuit Then
                                Else
                                End If

                            Next
                        Next

                    End If
                Next

            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Skips the work when any floorplan's settings carry a backloss mode or percent. Otherwise it
    ''' builds a materials-list project and a radiant model from the document, runs heating, and
    ''' walks quick-design areas, water temperatures, manifolds and circuits, returning True on
    ''' every path.
    ''' </summary>
    Private Function AreDetailCadPropertiesSetupCorrectly(ByVal cadDoc As CADDocument) As Boolean
        If Debugger.IsAttached Then
            If Not cadDoc.RadiantDesignDefaults.IsSnowMeltProject Then

            'check cadDocument is calculable
            Dim backLosspercent As Boolean = False
            For Each floorplan In cadDoc.Floorplans
                If floorplan.Settings.BacklossMode <> BackLossMode.None OrElse floorplan.Settings.BacklossPercent <> 0 Then
                    backLosspercent = True
                End If
            Next

            If Not backLosspercent Then

                'create the calculator
                Dim radiantModelCalculator As New RadiantModelHeatingCalculations(m_PanelTemps)
                Dim coolingModelCalculator As New CoolingCalculations


                'Make the MLModels
                Dim ProjectML As MaterialsListProject = MaterialsProjectCreator.CreateMaterialsProject(cadDoc, LoopCADAddOnBase.RadiantProvider)
                Dim hvacSystem As RadiantModel.RadiantModelHVACSystem = RadiantModelConverter.ConvertToRadiantModel(cadDoc, LoopCADAddOnBase.RadiantProvider)

                radiantModelCalculator.CalculateProjectHeating(hvacSystem)

                Dim matchedFloorplan As RadiantFloorplan = Nothing

                Dim tempglobalintvariable As Integer = 0

                For Each floorplan As FloorplanDrawing In cadDoc.Floorplans
                    If floorplan.BacklossMode = BackLossMode.CalculateFromParameters Then
                        matchedFloorplan = Nothing
                        For Each rmfloorplan In hvacSystem.Floorplans
                            If rmfloorplan.SourceObject Is floorplan Then
                                matchedFloorplan = rmfloorplan
                            End If
                        Next
                        ' Quick-design areas are paired with the matched floorplan's model rooms
                        ' by SourceObject identity, which requires that floorplan to have been
                        ' found.
                        For Each areaItem As QuickDesignArea In floorplan.QuickDesignAreas
                            For Each rmroom In matchedFloorplan.Rooms
                                If rmroom.SourceObject IsNot areaItem Then
                                Else
                                End If
                            Next
                        Next
                        Dim radMLWaterTemperature As RadiantWaterSupply = Nothing
                        ' Each quick-design water temperature is matched to the model water supply
                        ' with the same SourceObject, and its materials-list entry is fetched by
                        ' the string form of WaterTempID; both results are dereferenced below, so
                        ' both lookups must succeed.
                        For Each waterTemp In cadDoc.QuickDesignSettings.WaterTemps
                            radMLWaterTemperature = Nothing
                            For Each rmSetting In hvacSystem.WaterSupplyTemperatures
                                If rmSetting.SourceObject Is waterTemp Then
                                    radMLWaterTemperature = rmSetting
                                End If
                            Next

                            Dim MLTemp = ProjectML.WaterTemperatures(waterTemp.WaterTempID.ToString())
                            Dim rm_Manifold As RadiantModel.RadiantManifold = Nothing
                            ' The inner scan looks for the model manifold sharing this
                            ' materials-list manifold's SourceObject and jumps to the label on the
                            ' first hit, ending the inner loop early.
                            For Each mfg In MLTemp.Manifolds
                                For Each rmMfg In radMLWaterTemperature.Manifolds
                                    If rmMfg.SourceObject Is mfg.SourceObject Then
                                        rm_Manifold = rmMfg
                                        GoTo labelmanifoldfound
                                    End If
                                Next

labelmanifoldfound:
                                ' Adds the matched model manifold's circuit count to a running
                                ' total across all water temperatures and floorplans; for example
                                ' manifolds with 4 and 6 circuits raise it by 10.
                                tempglobalintvariable += (rm_Manifold.Circuits.Count)

                                ' Circuits of the materials-list manifold are compared with the
                                ' matched floorplan's model circuits by SourceObject identity.
                                For Each circuitItem As MLCircuit In mfg.Circuits
                                    For Each rmCircuit In matchedFloorplan.Circuits
                                        If rmCircuit.SourceObject IsNot circuitItem.SourceObject Then
                                        Else
                                        End If
                                    Next
                                Next

                            Next
                        Next

                    End If
                Next

            End If
            End If
        End If

        Return True

    End Function

End Class
