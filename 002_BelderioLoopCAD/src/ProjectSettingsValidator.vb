' Checks an opened CAD document against the current provider's catalogs and the running add-on's
' features, replaces each unsupported setting with a supported one, and records a message for the
' user about each replacement. Validate is the main entry point. It clears the shared error
' collection and then runs a fixed sequence: project defaults (fluids included), snow melt method,
' area panel structures, fasteners, tubing, manifolds, water temperature controls, OEM settings,
' spreadsheet panels and drawn supply/return pipes, then PostValidate. Derived classes supply
' provider defaults and validity tests through the MustOverride members, and can override every
' step except the OEM settings step. ConvertProjectToOEM is a separate entry point that swaps
' panel structures for catalog ones. Before adding a message, each step asks the collection
' whether it already contains that message text, so identical text is reported once.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD.LoopLayout.LoopLayout
Imports Belderio.Radiant
Imports Belderio.Radiant.HeatingSystem
Imports Belderio.Units
Imports Belderio.Units.UnitLength
Imports Belderio.CAD.Document
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.HeatLoss
Imports Belderio.Library

''' <summary>
''' Base for per-provider validators; every instance is tied to one document and one provider data
''' set, both given to the constructor and never reassigned.
''' </summary>
Public MustInherit Class ProjectSettingsValidator
    ''' <summary>
    ''' Derrived classes should validate all default settings specific to the OEM they represent.  The validate sub will validate the content of the
    ''' settings created by this function and overwrite the settings in the document.
    ''' </summary>
    ''' <remarks></remarks>
    Protected MustOverride Sub ValidateOEMSettings()

    ''' <summary>
    ''' Return the OEM's default radiant manifold settings.  For example if an OEM were to offer a manifold with brass flow valves as the default radiant manifold settings, this 
    ''' sub would reset the passed in manifold settings to be that manifold with brass flow valves.
    ''' </summary>
    ''' <param name="currentSettings">This are the current manifold settings.  This settings should be updated to be in compliance with the new OEM </param>
    ''' <remarks></remarks>
    Protected MustOverride Function GetNewDefaultRadiantManifoldSettings(currentSettings As ManifoldSettings) As ManifoldSettings

    ''' <summary>
    ''' Return the OEM's default snow melt manifold settings.  For example if an OEM were to offer a manifold with plastic manifold valves for the default the manifold settings, this
    ''' sub would reset the passed in manifold settings to be that manifold with plastic flow valves.
    ''' </summary>
    ''' <param name="currentSettings"></param>
    ''' <remarks></remarks>
    Protected MustOverride Function GetNewDefaultSnowMeltManifoldSettings(currentSettings As ManifoldSettings) As ManifoldSettings

    ''' <summary>
    ''' Return the OEM's default radiant water temp control scheme.  For example if an OEM has a differential timer control that desired as the default, this sub
    ''' would return the OEM's timer control settings.  If the OEM has no default settings, then this function should simply return settings with no control.  
    ''' Providers that do not offer a control should return No Control settings.
    ''' </summary>
    ''' <param name="currentSettings"></param>
    ''' <remarks></remarks>
    Protected MustOverride Function GetNewDefaultWaterTempControlSettings(currentSettings As WaterTempControlSchemeSettings) As WaterTempControlSchemeSettings

    ''' <summary>
    ''' Return the OEM's default snow melt water temp control scheme.  For example if an OEM offered a default snow melt control of differential, this sub would 
    ''' return the differential timer scheme settings.
    ''' </summary>
    ''' <param name="currentSettings"></param>
    ''' <remarks></remarks>
    Protected MustOverride Function GetNewDefaultSnowMeltWaterTempControlSettings(currentSettings As WaterTempControlSchemeSettings) As WaterTempControlSchemeSettings

    ''' <summary>
    ''' Return the OEM's default coil mapping settings.  Coil mapping settings is configured in the preferences window.  This setting are used to establish default pex heat
    ''' recommendations during the initial design phase.  
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function GetNewDefaultCoilMappingSettings() As CoilMappingSettings

    ''' <summary>
    ''' Derrived classes should provide a function that returns if the passed in manifold settings is valid.  If true, then this validator will leave this settings unaltered.  If false
    ''' the GetNewDefaultRadiantManifoldSettings or the GetNewDefaultSnowMeltManifoldSettings settings will be called and assigned as the current default manifold settings.
    ''' </summary>
    ''' <param name="manifoldSettings"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function IsManifoldSettingsValid(manifoldSettings As ManifoldSettings) As Boolean


    ''' <summary>
    ''' Derrived classes should provide a function that returns if the passed in water temp control settings is valid.  If true, then this validator will leave this settings unaltered.  If false
    ''' the GetNewDefaultWaterTempControlSettings or the GetNewDefaultSnowMeltWaterTempControlSettings settings will be called and assigned as the current default manifold settings.
    ''' </summary>
    ''' <param name="WTControlSchemeSettings"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function IsWaterTempControlSchemeSettingsValid(WTControlSchemeSettings As WaterTempControlSchemeSettings) As Boolean


    'The current cad document when the validator was called.
    Private mDoc As CADDocument


    'The current accessible provider data for the document
    Private mProvider As GenericMaterials.IProviderData

    ''' <summary>
    ''' Shared by every validation step and by ConvertProjectToOEM. Only Validate clears it, so a
    ''' message added by ConvertProjectToOEM stays until the next Validate call.
    ''' </summary>
    Protected m_ErrorsList As DesignErrorCollection

    ''' <summary>
    ''' Only the reference to the document is stored, even though it is passed ByRef. The provider
    ''' supplies every catalog used below: panel structures, tube types, attachment methods,
    ''' fasteners, coils and supply/return data.
    ''' </summary>
    Public Sub New(ByRef document As CADDocument, provider As GenericMaterials.IProviderData)

        Me.mDoc = document
        Me.mProvider = provider
        m_ErrorsList = New DesignErrorCollection
    End Sub

    Protected ReadOnly Property Document As CADDocument
        Get
            Return mDoc
        End Get
    End Property

    Protected ReadOnly Property Provider As GenericMaterials.IProviderData
        Get
            Return mProvider
        End Get
    End Property

    ''' <summary>
    ''' A list of errors that should be reported to the user.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ErrorsList As DesignErrorCollection
        Get
            Return m_ErrorsList
        End Get
    End Property

    ''' <summary>
    ''' Returns a clone of the replacement structure that carries the original structure's
    ''' insulation settings, so a provider swap keeps the user's insulation. If the panel types
    ''' differ, or if any step throws, it returns Nothing, and each caller then assigns a fresh,
    ''' unmerged replacement instead.
    ''' </summary>
    Private Function AddMeterialLayers(replacementStructure As RadiantPanelStructure, originalStructure As RadiantPanelStructure) As RadiantPanelStructure

        ' Any exception gives Nothing. This covers a replacement of Nothing or a layer lookup that
        ' fails, so callers only need the Nothing check.
        Try

            ' Insulation is carried over only between structures of the same PanelType. For
            ' example, a slab structure is never given the state of a joist structure's
            ' insulation.
            If replacementStructure.PanelType = originalStructure.PanelType Then


                ' The layers are changed on this clone and never on the structure that was passed
                ' in, so the replacement argument is left as it was.
                Dim cloned As RadiantPanelStructure = replacementStructure.Clone
                ' The state is copied only when both assemblies have a layer named "Insulation".
                ' SaveState on the original feeds RestoreState on the clone's layer of the same
                ' name.
                If cloned.PanelAssembly.Layers.Contains("Insulation") And originalStructure.PanelAssembly.Layers.Contains("Insulation") Then
                    cloned.PanelAssembly.Layers.FindLayerByName("Insulation").RestoreState(originalStructure.PanelAssembly.Layers.FindLayerByName("Insulation").SaveState)
                End If
                ' The joist-cavity insulation is copied only when both structures have a joist
                ' layer with framing, and both inside layers also hold a layer named "Insulation".
                If cloned.PanelAssembly.JoistLayer IsNot Nothing And originalStructure.PanelAssembly.JoistLayer IsNot Nothing Then
                    If cloned.PanelAssembly.JoistLayer.Framing IsNot Nothing And originalStructure.PanelAssembly.JoistLayer.Framing IsNot Nothing Then
                        If cloned.PanelAssembly.JoistLayer.InsideLayer.Layers.Contains("Insulation") And originalStructure.PanelAssembly.JoistLayer.InsideLayer.Layers.Contains("Insulation") Then
                            cloned.PanelAssembly.JoistLayer.InsideLayer.Layers.FindLayerByName("Insulation").RestoreState(originalStructure.PanelAssembly.JoistLayer.InsideLayer.Layers.FindLayerByName("Insulation").SaveState)
                        End If
                    End If
                End If


                Return cloned
            Else
                ' Different panel types give Nothing, which tells the caller to use a plain
                ' replacement.
                Return Nothing
            End If
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This function is called when a Project from a different OEM is opened.  This will validate and suppress specific settings that are expected.  If other settings are found to 
    ''' differ the project will be rejected when it is opened.
    ''' For example: an OEM may allow the use of another OEM's panel structures in their project therefore they will not be suppressed in this function.  An OEM that is 
    ''' expected to use Heat Transfer plates will not have them suppressed in the heat transfer plate function.
    ''' </summary>
    ''' <param name="document"></param>
    ''' <remarks></remarks>
    Public Overridable Sub ConvertProjectToOEM(document As CADDocument)
        ' The flag is set to True before any conversion is tried, so the closing message is added
        ' on every call.
        Dim isSettingConverted As Boolean = False

        'Project default panels
        'Below grade default panel
        isSettingConverted = True

        ' Below-grade default: the replacement comes from the slab-filtered catalog and is merged
        ' with the current insulation. When the merge gives Nothing, GetPanelStructureReplacement
        ' is called a second time and its fresh clone is assigned unmerged.
        Dim RSNameMismatch As RadiantPanelStructure = AddMeterialLayers(GetPanelStructureReplacement(document.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure, mProvider.PanelStructures.FilterSlab), document.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure)
        ' Nothing here means the panel types differ or the merge failed.
        If RSNameMismatch Is Nothing Then
            document.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure = GetPanelStructureReplacement(document.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure, mProvider.PanelStructures.FilterSlab)
        Else
            document.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure = RSNameMismatch
        End If

        'Above grade default panel
        RSNameMismatch = AddMeterialLayers(GetPanelStructureReplacement(document.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure, mProvider.PanelStructures.FilterAboveGrade), document.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure)
        ' Above-grade default: same pattern as above, using the above-grade-filtered catalog.
        If RSNameMismatch Is Nothing Then
            document.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure = GetPanelStructureReplacement(document.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure, mProvider.PanelStructures.FilterAboveGrade)
        Else
            document.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure = RSNameMismatch
        End If

        'Snow melt default panel
        RSNameMismatch = AddMeterialLayers(GetPanelStructureReplacement(document.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure, mProvider.PanelStructures.FilterSnowMelt), document.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure)
        ' Snow melt default: same pattern, using the snow-melt-filtered catalog.
        If RSNameMismatch Is Nothing Then
            document.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure = GetPanelStructureReplacement(document.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure, mProvider.PanelStructures.FilterSnowMelt)
        Else
            document.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure = RSNameMismatch
        End If

        'Project panels
        'Floorplans
        For Each fp As FloorplanDrawing In document.Floorplans
            'Radiant Areas
            For Each area As IRadiantArea In fp.RadiantAreas
                ' Each area's structure type picks the catalog filter used for its replacement.
                ' The identity tests compare against the defaults as they were just replaced
                ' above, so an area is skipped only if it holds that very object.
                Select Case area.RadiantPanel.StructureType
                    Case FloorplanStructureType.BelowGrade
                        ' A below-grade area is skipped if its structure is any one of the three
                        ' defaults. Otherwise it is matched against the whole unfiltered catalog
                        ' rather than a filtered subset.
                        If area.RadiantPanel.RadiantPanel.PanelStructure IsNot document.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure And area.RadiantPanel.RadiantPanel.PanelStructure IsNot document.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure And area.RadiantPanel.RadiantPanel.PanelStructure IsNot document.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure Then
                            RSNameMismatch = AddMeterialLayers(GetPanelStructureReplacement(area.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures), area.RadiantPanel.RadiantPanel.PanelStructure)
                            If RSNameMismatch Is Nothing Then
                                area.RadiantPanel.RadiantPanel.PanelStructure = GetPanelStructureReplacement(area.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures)
                            Else
                                area.RadiantPanel.RadiantPanel.PanelStructure = RSNameMismatch
                            End If
                        End If
                    ' An above-grade area is matched only against above-grade catalog entries.
                    Case FloorplanStructureType.AboveGrade
                        If area.RadiantPanel.RadiantPanel.PanelStructure IsNot document.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure Then
                            RSNameMismatch = AddMeterialLayers(GetPanelStructureReplacement(area.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterAboveGrade), area.RadiantPanel.RadiantPanel.PanelStructure)
                            If RSNameMismatch Is Nothing Then
                                area.RadiantPanel.RadiantPanel.PanelStructure = GetPanelStructureReplacement(area.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterAboveGrade)
                            Else
                                area.RadiantPanel.RadiantPanel.PanelStructure = RSNameMismatch
                            End If
                        End If
                    ' Both slab-on-grade types share the slab filter and are compared with the
                    ' below-grade default.
                    Case FloorplanStructureType.SlabOnGradeFooter, FloorplanStructureType.SlabOnGradeWithGrade
                        If area.RadiantPanel.RadiantPanel.PanelStructure IsNot document.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure Then
                            RSNameMismatch = AddMeterialLayers(GetPanelStructureReplacement(area.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterSlab), area.RadiantPanel.RadiantPanel.PanelStructure)
                            If RSNameMismatch Is Nothing Then
                                area.RadiantPanel.RadiantPanel.PanelStructure = GetPanelStructureReplacement(area.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterSlab)
                            Else
                                area.RadiantPanel.RadiantPanel.PanelStructure = RSNameMismatch
                            End If
                        End If
                    ' A snow melt area is matched only against the snow melt catalog entries.
                    Case FloorplanStructureType.SnowMelt
                        If area.RadiantPanel.RadiantPanel.PanelStructure IsNot document.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure Then
                            RSNameMismatch = AddMeterialLayers(GetPanelStructureReplacement(area.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterSnowMelt), area.RadiantPanel.RadiantPanel.PanelStructure)
                            If RSNameMismatch Is Nothing Then
                                area.RadiantPanel.RadiantPanel.PanelStructure = GetPanelStructureReplacement(area.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterSnowMelt)
                            Else
                                area.RadiantPanel.RadiantPanel.PanelStructure = RSNameMismatch
                            End If
                        End If
                    ' Any other structure type is replaced from the full catalog directly. It gets
                    ' no insulation merge and no identity check against the defaults.
                    Case Else
                        area.RadiantPanel.RadiantPanel.PanelStructure = GetPanelStructureReplacement(area.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures)
                End Select
            Next
        Next

        ' The message has Error severity and uses the same text for key and description, so it
        ' appears once per provider name.
        If isSettingConverted Then
            Dim errorKey As String = "This project originated from a different Add-on.  All panel structure settings have been updated to the current offering for " & Provider.ProviderName & "."
            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Project from a different Add-on", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validate settings that must be returned to run the rest of the application.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Validate()
        ' Messages from a previous run are dropped, so the list reflects only this pass.
        m_ErrorsList.Clear()
        ' Defaults run first. Later steps, and new areas, rely on the default panels, fasteners,
        ' manifolds and controls already being valid.
        ValidateProjectDefaults()

        ' The snow melt method is checked only for snow melt projects, inside the method itself.
        ValidateSnowMeltMethodSettings()

        ' Area panel structures are replaced before the fastener check at the next step, so
        ' fasteners are judged against the final structure of each area.
        ValidatePanelStructures()

        ' Fasteners are checked on radiant rooms and snow melt areas, using the provider's
        ' fastener list for each structure.
        ValidateFastenerSettings()

        ' Tubing comes before manifolds. When supply/return drawing is not enabled, this step also
        ' deletes every Pipe and HydronicSource entity from the document.
        ValidateTubeTypes()

        ' Manifolds are checked after tubing, so their supply/return data is judged after the
        ' tubing step has run.
        ValidateManifolds()

        ' Control schemes of CAD water temperature supplies and quick-design water temperatures
        ' are checked here. The project default scheme was already handled in
        ' ValidateProjectDefaults.
        ValidateWaterTempControls()

        ' The provider-specific storage is checked or regenerated only after the shared settings
        ' have been corrected.
        ValidateOEMSettingsMain()

        ' Quick-design spreadsheet panels get their own panel, tubing and fastener checks.
        ValidateSpreadSheetPanels()

        ' Drawn supply/return pipes are checked last among the standard steps. Pipes marked as
        ' supplied by others are left alone.
        ValidateSRDrawing()

        ' Runs after every base step, so an override sees and can change the fully validated
        ' document.
        PostValidate()

    End Sub


    ''' <summary>
    ''' The derived ValidateOEMSettings runs only when the storage belongs to this provider and
    ''' holds at least one key. Otherwise the whole storage is replaced by a new one from the
    ''' add-on. Because VB And does not short-circuit, both tests are evaluated.
    ''' </summary>
    Protected Sub ValidateOEMSettingsMain()
        If IsSettingsSameOEM() And IsSettingsInitialized() Then
            ValidateOEMSettings()
        Else
            mDoc.RadiantDesignDefaults.OEMProjectSettings = GetNewOEMSettings()
        End If
    End Sub

    ''' <summary>
    ''' Decides whether the stored OEM settings were written for the current provider.
    ''' </summary>
    Protected Overridable Function IsSettingsSameOEM() As Boolean
        Dim settings As Library.Storage = mDoc.RadiantDesignDefaults.OEMProjectSettings
        ' The stored "Provider" value is compared with Provider.ProviderID. For example, storage
        ' written under one provider's ID and opened with another fails the test and is
        ' regenerated by the caller.
        If settings.ContainsKey("Provider") Then
            Return settings.ReadValue("Provider") = Provider.ProviderID
        Else
            'Legacy projects have no OEMSettings yet.
            Return LoopCADAddOnBase.Instance.IsProjectSameOEM(Document)
        End If
    End Function

    ''' <summary>
    ''' A missing storage object and a storage with zero keys both count as uninitialized, which
    ''' makes ValidateOEMSettingsMain replace the storage.
    ''' </summary>
    Protected Function IsSettingsInitialized() As Boolean
        If mDoc.RadiantDesignDefaults.OEMProjectSettings IsNot Nothing Then
            If mDoc.RadiantDesignDefaults.OEMProjectSettings.Keys.Count = 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Makes sure a snow melt project names a snow melt method that the running add-on offers.
    ''' Non-snow-melt projects are not touched.
    ''' </summary>
    Protected Overridable Sub ValidateSnowMeltMethodSettings()
        If mDoc.RadiantDesignDefaults.IsSnowMeltProject Then

            Dim errorKey As String = String.Empty
            Dim methodName As String = String.Empty
            Dim isInvalidMethod As Boolean = False
            ' Any exception while reading or testing the method ID also marks the method invalid.
            Try
                Dim methodID As String = mDoc.RadiantDesignDefaults.SnowMeltMethodID
                If methodID Is Nothing Then
                    isInvalidMethod = True
                End If
                ' VB's = treats Nothing as equal to String.Empty, so a Nothing ID is caught here
                ' too, as well as by the test above.
                If methodID = String.Empty Then
                    isInvalidMethod = True
                End If
                ' The ID must be in the add-on's SnowMeltMethods. For example, an ID left by a
                ' different add-on fails here even though it is not empty.
                If Not LoopCADAddOnBase.Instance.SnowMeltMethods.Contains(methodID) Then
                    isInvalidMethod = True
                End If

            Catch
                isInvalidMethod = True
            End Try

            If isInvalidMethod Then
                ' The pipe-sizing method is preferred when the add-on offers it. Otherwise the
                ' manual method is assigned without checking that it is offered.
                If LoopCADAddOnBase.Instance.SnowMeltMethods.Contains(PipeSizingSnowMeltMethod.MethodID) Then
                    mDoc.RadiantDesignDefaults.SnowMeltMethodID = PipeSizingSnowMeltMethod.MethodID
                    methodName = PipeSizingSnowMeltMethod.MethodName
                Else
                    'Shouldn't ever happen but just a catch
                    mDoc.RadiantDesignDefaults.SnowMeltMethodID = ManualSnowMeltMethod.MethodID
                    methodName = ManualSnowMeltMethod.MethodName
                End If
                ' The message names the method that was assigned, so it reads correctly in either
                ' branch.
                errorKey = "The project snow melt method is not supported by " & Provider.ProviderName & ". This has been changed to " & methodName & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Invalid Snow Melt Method", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If


            End If
        End If
    End Sub

    Protected Overridable Sub PostValidate()
        'Leave open for override.  This allows OEMs to add any additional validation becasue the base verion is invoked last
    End Sub

    ''' <summary>
    ''' Returns inFluid when the add-on's fluid list has an equal entry. Otherwise it tries the same
    ''' glycol percentage with the other glycol type, and falls back to Fluid.Water. For example, an
    ''' unsupported propylene mix at some percentage becomes ethylene at that percentage when the
    ''' list has it. If not, it becomes Water, and a message is added.
    ''' </summary>
    Private Function ValidateFluid(inFluid As Fluid, fluidUse As String) As Fluid
        Dim errorKey As String = String.Empty
        If Not LoopCADAddOnBase.Instance.FluidTypeList.ContainsEqual(inFluid) Then
            Dim replacementFluid As Fluid = Nothing
            ' Propylene is swapped for ethylene and ethylene for propylene. Any other glycol type
            ' tries ethylene. The percentage is always kept.
            Select Case inFluid.GlycolType
                Case Fluid.avGlycolType.Propylene
                    If LoopCADAddOnBase.Instance.FluidTypeList.Contains(inFluid.GlycolPercentage, Fluid.avGlycolType.Ethylene) Then
                        replacementFluid = New Fluid(inFluid.GlycolPercentage, Fluid.avGlycolType.Ethylene)
                    End If
                Case Fluid.avGlycolType.Ethylene
                    If LoopCADAddOnBase.Instance.FluidTypeList.Contains(inFluid.GlycolPercentage, Fluid.avGlycolType.Propylene) Then
                        replacementFluid = New Fluid(inFluid.GlycolPercentage, Fluid.avGlycolType.Propylene)
                    End If
                Case Else
                    If LoopCADAddOnBase.Instance.FluidTypeList.Contains(inFluid.GlycolPercentage, Fluid.avGlycolType.Ethylene) Then
                        replacementFluid = New Fluid(inFluid.GlycolPercentage, Fluid.avGlycolType.Ethylene)
                    End If
            End Select

            ' The candidate must also pass ContainsEqual, the same test applied to the input. When
            ' no candidate passes, Fluid.Water is used without a further check.
            If replacementFluid Is Nothing OrElse Not LoopCADAddOnBase.Instance.FluidTypeList.ContainsEqual(replacementFluid) Then
                replacementFluid = Fluid.Water
            End If

            ' fluidUse appears lowercased in the sentence but unchanged in the title. For example,
            ' "Snow Melt" gives "snow melt applications" and "Invalid Snow Melt Fluid".
            errorKey = Provider.ProviderName & " does not support " & inFluid.Name & " for " & fluidUse.ToLower & " applications.  This has been replaced with " & replacementFluid.Name & "."
            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Invalid " & fluidUse & " Fluid", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If

            Return replacementFluid
        Else
            Return inFluid
        End If
    End Function

    ''' <summary>
    ''' Takes Object and reads FluidOverride, IsSnowMelt and Fluid by late binding, so it serves
    ''' both WaterTemperatureSupply and QuickDesignWaterTemp. It acts only when a fluid override is
    ''' set. It validates the entity's Fluid value and writes the result into FluidOverride.
    ''' </summary>
    Private Sub ValidateWaterTemp(wtEntity As Object)
        'Check default fluid
        If wtEntity.FluidOverride IsNot Nothing Then
            ' The snow melt flag picks the label used in the message and title.
            If wtEntity.IsSnowMelt Then
                wtEntity.FluidOverride = ValidateFluid(CType(wtEntity.Fluid, Fluid), "Snow Melt")
                Dim tempStorage As Fluid = mDoc.RadiantDesignDefaults.DefaultSnowMeltFluid
            Else
                wtEntity.FluidOverride = ValidateFluid(CType(wtEntity.Fluid, Fluid), "Heating")
                Dim tempStorage As Fluid = mDoc.RadiantDesignDefaults.DefaultHeatingFluid
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validate default and custom water temperatures against the current add-ons allowed fluid.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ValidateProjectFluid()

        ' Both project default fluids are checked before the per-entity overrides.
        mDoc.RadiantDesignDefaults.DefaultHeatingFluid = ValidateFluid(mDoc.RadiantDesignDefaults.DefaultHeatingFluid, "Heating")
        mDoc.RadiantDesignDefaults.DefaultSnowMeltFluid = ValidateFluid(mDoc.RadiantDesignDefaults.DefaultSnowMeltFluid, "Snow Melt")


        ' The overrides of CAD water temperature supplies are checked.
        For Each wts As WaterTemperatureSupply In mDoc.RadiantHeatingSystem.WaterTempSupplies
            ValidateWaterTemp(wts)
        Next

        ' The overrides of quick-design water temperatures get the same check.
        For Each wtQD As QuickDesignWaterTemp In mDoc.QuickDesignSettings.WaterTemps
            ValidateWaterTemp(wtQD)
        Next
    End Sub

    ''' <summary>
    ''' Validate the project defaults.  If the project OEM supports the panel options, tubing, heat transfer plates and water temp control, then leave the values.  
    ''' If it has been changed this to something that is supported.  These defaults include:
    ''' Default heating Panel Structures (Panel with tubing, panel with tubing and insulation, Above and below grade)
    ''' Default heating water temp
    ''' Default snow melt water temp
    ''' Default snow melt panel
    ''' Default snow melt method
    ''' Default Coil mapping (for both radiant and snow melt)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ValidateProjectDefaults()

        'Ensure the project default cooling airplex setting is allowed in this version
        If mDoc.RadiantDesignDefaults.IsCoolingEnabled And Not LoopCADAddOnBase.Instance.IsRadiantCoolingAvailable Then
            ' Cooling is switched off and the primary mode is reset to Heating together, so the
            ' document never keeps a cooling mode with cooling disabled.
            mDoc.RadiantDesignDefaults.IsCoolingEnabled = False
            mDoc.RadiantDesignDefaults.PrimaryDesignMode = RadiantDesignMode.Heating
        End If

        ' A manual-with-backloss heatloss method is cleared to an empty ID when the add-on has
        ' manual backloss disabled.
        If mDoc.DesignSettings.HeatlossMethodID = ManualHeatlossWithBacklossMethod.MethodID And Not LoopCADAddOnBase.Instance.IsManualBacklossEnabled Then
            mDoc.DesignSettings.HeatlossMethodID = String.Empty
        End If

        'Validate fluid settings
        ValidateProjectFluid()



        Dim replacementRS As RadiantPanelStructure
        Dim errorKey As String
        Dim inPanelDefaultsReplaced As Boolean = False
        ' Each default panel structure without a catalog match is replaced from the catalog subset
        ' for its kind: slab for below grade, above grade, or snow melt.
        If Not MatchingOEMPanelStructureExists(mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure) Then
            inPanelDefaultsReplaced = True
            replacementRS = GetPanelStructureReplacement(mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure, mProvider.PanelStructures.FilterSlab)

            ' The message is built before the assignment on the next line, so it names the old
            ' structure and then the new one.
            errorKey = "The default panel type, " & mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure.Name & ", is no longer supported by " & Provider.ProviderName & " and has been replaced with " & replacementRS.Name & "."
            mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure = replacementRS

            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If

        End If

        If Not MatchingOEMPanelStructureExists(mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure) Then
            inPanelDefaultsReplaced = True
            replacementRS = GetPanelStructureReplacement(mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure, mProvider.PanelStructures.FilterAboveGrade)

            errorKey = "The default panel type, " & mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure.Name & ", is no longer supported by " & Provider.ProviderName & " and has been replaced with " & replacementRS.Name & "."
            mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure = replacementRS

            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If

        End If

        If Not MatchingOEMPanelStructureExists(mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure) Then
            inPanelDefaultsReplaced = True

            replacementRS = GetPanelStructureReplacement(mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure, mProvider.PanelStructures.FilterSnowMelt)

            errorKey = "The default panel type, " & mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure.Name & ", is no longer supported by " & Provider.ProviderName & " and has been replaced with " & replacementRS.Name & "."
            mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure = replacementRS

            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If

        End If

        Dim newtt As String
        Dim attachMethod As AttachmentMethod

        ' A default tube type the provider lacks is replaced by GetTubeTypeReplacement. When that
        ' gives an empty ID or one the structure's attachment method cannot use, the attachment
        ' method's default for the project category is used. In the base class the replacement is
        ' always empty, so the attachment default is always chosen.
        If Not mProvider.TubeTypes.Contains(mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.TubeTypeID) Then
            inPanelDefaultsReplaced = True
            ' The attachment method comes from the structure as it stands after the panel
            ' replacement above, so the new tube suits the new structure.
            attachMethod = mProvider.AttachmentMethods(mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure.AttachmentMethod)
            newtt = GetTubeTypeReplacement(mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.TubeTypeID)
            If newtt = String.Empty Or Not attachMethod.CompatibleTubeTypes.Contains(newtt) Then
                newtt = attachMethod.GetDefaultTubeType(mDoc.DesignSettings.ProjectCategory).ID
            End If
            mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.TubeTypeID = newtt
            ' The below-grade tubing message is added only for non-snow-melt projects. The
            ' replacement itself happens either way.
            If Not mDoc.RadiantDesignDefaults.IsSnowMeltProject Then
                errorKey = "The default tubing for the default panel structure, " & mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure.Name & ", is no longer supported by " & Provider.ProviderName & " and has been replaced with " & mProvider.TubeTypes(newtt).Text & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If
            End If

        End If

        If Not mProvider.TubeTypes.Contains(mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.TubeTypeID) Then
            inPanelDefaultsReplaced = True
            attachMethod = mProvider.AttachmentMethods(mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure.AttachmentMethod)
            newtt = GetTubeTypeReplacement(mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.TubeTypeID)
            If newtt = String.Empty Or Not attachMethod.CompatibleTubeTypes.Contains(newtt) Then
                newtt = attachMethod.GetDefaultTubeType(mDoc.DesignSettings.ProjectCategory).ID
            End If
            mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.TubeTypeID = newtt
            ' The above-grade tubing message is likewise reported only for non-snow-melt projects.
            If Not mDoc.RadiantDesignDefaults.IsSnowMeltProject Then
                errorKey = "The default tubing for the default panel structure, " & mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure.Name & ", is no longer supported by " & Provider.ProviderName & " and has been replaced with " & mProvider.TubeTypes(newtt).Text & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If
            End If
        End If

        If Not mProvider.TubeTypes.Contains(mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.TubeTypeID) Then
            inPanelDefaultsReplaced = True
            attachMethod = mProvider.AttachmentMethods(mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure.AttachmentMethod)
            newtt = GetTubeTypeReplacement(mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.TubeTypeID)
            If newtt = String.Empty Or Not attachMethod.CompatibleTubeTypes.Contains(newtt) Then
                newtt = attachMethod.GetDefaultTubeType(mDoc.DesignSettings.ProjectCategory).ID
            End If
            mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.TubeTypeID = newtt
            ' The opposite rule applies here: the snow melt tubing message appears only in snow
            ' melt projects.
            If mDoc.RadiantDesignDefaults.IsSnowMeltProject Then
                errorKey = "The default tubing for the default panel structure, " & mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure.Name & ", is no longer supported by " & Provider.ProviderName & " and has been replaced with " & mProvider.TubeTypes(newtt).Text & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If
            End If
        End If

        'Default panels HTPs 
        ValidateHeatTransferPlates(mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure)
        ' Heat transfer plates on the default structures are checked after those structures may
        ' have been replaced.
        ValidateHeatTransferPlates(mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure)
        ValidateHeatTransferPlates(mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure)


        'Panel Fasteners
        Dim fastenerCollection As GenericMaterials.Radiant.Components.FastenerFamilyCollection
        Dim rs As RadiantPanelStructure

        'Fastener Below Grade
        rs = mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure
        ' The fastener list depends on the structure. An unsupported fastener ID is overwritten in
        ' place on the default structure object with the provider's default for that structure.
        fastenerCollection = mProvider.GetFastenerList(rs)
        If Not fastenerCollection.Contains(rs.FastenerTypeID) Then
            rs.FastenerTypeID = mProvider.GetDefaultFastenerID(rs)
            inPanelDefaultsReplaced = True
            ' The Text looked up is that of the newly assigned fastener, taken from the list
            ' fetched for this structure.
            errorKey = "The default fastener for the default panel structure, " & mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure.Name & ", is no longer supported by " & Provider.ProviderName & " and has been replaced with " & fastenerCollection.Item(mDoc.RadiantDesignDefaults.DefaultPanelBelowGrade.PanelStructure.FastenerTypeID).Text & "."
            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If
        End If

        'Fastener Above Grade
        rs = mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure
        fastenerCollection = mProvider.GetFastenerList(rs)
        If Not fastenerCollection.Contains(rs.FastenerTypeID) Then
            rs.FastenerTypeID = mProvider.GetDefaultFastenerID(rs)
            inPanelDefaultsReplaced = True
            errorKey = "The default fastener for the default panel structure, " & mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure.Name & ", is no longer supported by " & Provider.ProviderName & " and has been replaced with " & fastenerCollection.Item(mDoc.RadiantDesignDefaults.DefaultPanelAboveGrade.PanelStructure.FastenerTypeID).Text & "."
            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If
        End If

        'Fastener Snow Melt
        rs = mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure
        fastenerCollection = mProvider.GetFastenerList(rs)
        If Not fastenerCollection.Contains(rs.FastenerTypeID) Then
            rs.FastenerTypeID = mProvider.GetDefaultFastenerID(rs)
            inPanelDefaultsReplaced = True
            errorKey = "The default fastener for the default panel structure, " & mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure.Name & ", is no longer supported by " & Provider.ProviderName & " and has been replaced with " & fastenerCollection.Item(mDoc.RadiantDesignDefaults.DefaultSnowMeltPanel.PanelStructure.FastenerTypeID).Text & "."
            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If
        End If


        'Default manifolds
        If Not IsManifoldSettingsValid(mDoc.RadiantDesignDefaults.DefaultManifoldSettings) Then
            ' The derived class decides validity and builds the replacement, and it receives the
            ' current settings to work from.
            mDoc.RadiantDesignDefaults.DefaultManifoldSettings = GetNewDefaultRadiantManifoldSettings(mDoc.RadiantDesignDefaults.DefaultManifoldSettings)
            inPanelDefaultsReplaced = True
            errorKey = "The default manifold settings are no longer supported by " & Provider.ProviderName & " and have been replaced."
            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If
        End If

        ' Snow melt manifold defaults use the same message text as the radiant ones, so replacing
        ' both yields one message.
        If Not IsManifoldSettingsValid(mDoc.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings) Then
            mDoc.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings = GetNewDefaultSnowMeltManifoldSettings(mDoc.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings)
            inPanelDefaultsReplaced = True
            errorKey = "The default manifold settings are no longer supported by " & Provider.ProviderName & " and have been replaced."
            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If
        End If

        ' IsSupplyReturnDefaultsValid may rewrite the defaults in place and still return True.
        ' Only a False result leads to full replacement, and the message is shown only when
        ' supply/return is enabled in the add-on.
        If Not IsSupplyReturnDefaultsValid(mDoc.RadiantDesignDefaults.SupplyReturnDefaults) Then
            mDoc.RadiantDesignDefaults.SupplyReturnDefaults = GetNewSupplyReturnDefaults(mDoc.RadiantDesignDefaults.SupplyReturnDefaults)

            If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then
                inPanelDefaultsReplaced = True
                errorKey = "The default supply/return settings are no longer supported by " & Provider.ProviderName & " and have been replaced."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If
            End If
        End If

        'Ensure the project default pipe sizing defaults are valid
        If Not IsPipeSizingDefaultsValid(mDoc.RadiantDesignDefaults.AutoPipeSizingSettings) Then
            mDoc.RadiantDesignDefaults.AutoPipeSizingSettings = New Belderio.Radiant.Calculations.PipeSizingSettings
            If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then
                inPanelDefaultsReplaced = True
                errorKey = "The default distribution pipe sizing settings are no longer supported by " & Provider.ProviderName & " and have been replaced."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If
            End If
        End If

        'Default wtControls
        If Not mDoc.RadiantDesignDefaults.IsSnowMeltProject Then
            ' Only the control scheme that matches the project type is checked. The other default
            ' scheme is left as stored.
            If Not IsWaterTempControlSchemeSettingsValid(mDoc.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings) Then
                mDoc.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings = GetNewDefaultWaterTempControlSettings(mDoc.RadiantDesignDefaults.DefaultWaterTempControlSchemeSettings)
                inPanelDefaultsReplaced = True
                errorKey = "The default Water Temperature Control settings are no longer supported by " & Provider.ProviderName & " and have been replaced."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If
            End If
        Else
            If Not IsWaterTempControlSchemeSettingsValid(mDoc.RadiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings) Then
                mDoc.RadiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings = GetNewDefaultSnowMeltWaterTempControlSettings(mDoc.RadiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings)
                inPanelDefaultsReplaced = True
                ' This message text is the same as the radiant one above. Only one of the two
                ' branches runs per call.
                errorKey = "The default Water Temperature Control settings are no longer supported by " & Provider.ProviderName & " and have been replaced."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Setting no longer supported", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If
            End If
        End If

        'Ensure default coil mapping is valid
        Try

            ' The outer Try catches what escapes the two inner handlers, for example a failure
            ' inside their Catch blocks. In that case the whole coil mapping is reset to the
            ' provider default.
            Try
                ' IDs are collected first and removed after the loop, because removing from a
                ' StringCollection while enumerating it throws.
                Dim removeCoilIds As New Specialized.StringCollection
                'Not allowed Coils
                For Each coilID As String In mDoc.RadiantDesignDefaults.CoilMappingSettings.NotAllowedCoilIDs
                    ' A coil ID is kept only when the provider's TubeCoils contains it.
                    If Not mProvider.ComponentsData.TubeCoils.Contains(coilID) Then
                        removeCoilIds.Add(coilID)
                    End If
                Next
                For Each coilID As String In removeCoilIds
                    mDoc.RadiantDesignDefaults.CoilMappingSettings.NotAllowedCoilIDs.Remove(coilID)
                Next
            Catch
                ' If the check fails, the whole Not Allowed list is emptied rather than left
                ' partly checked.
                mDoc.RadiantDesignDefaults.CoilMappingSettings.NotAllowedCoilIDs.Clear()
                inPanelDefaultsReplaced = True
                errorKey = "An error occurred validating the 'Not Allowed' coil mapping settings and the 'Not Allowed' coils have been."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Error validating settings", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If
            End Try
            Try
                Dim removeCoilIds As New Specialized.StringCollection
                'Preferred Coils
                For Each coilID As String In mDoc.RadiantDesignDefaults.CoilMappingSettings.PreferedCoilIDs
                    If Not mProvider.ComponentsData.TubeCoils.Contains(coilID) Then
                        removeCoilIds.Add(coilID)
                    End If
                Next
                For Each coilID As String In removeCoilIds
                    mDoc.RadiantDesignDefaults.CoilMappingSettings.PreferedCoilIDs.Remove(coilID)
                Next
            Catch
                ' A failure empties the preferred list only. The Not Allowed list keeps whatever
                ' the block above left.
                mDoc.RadiantDesignDefaults.CoilMappingSettings.PreferedCoilIDs.Clear()
                inPanelDefaultsReplaced = True
                errorKey = "An error occurred validating the 'Preferred Coils' coil mapping settings and the 'Preferred Coils' coils have been."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, "Error validating settings", errorKey, ErrorSeverity.Error)
                    m_ErrorsList.Add(err)
                End If
            End Try
        Catch
            ' The provider default is cloned, so the document never shares the object the derived
            ' class returned.
            mDoc.RadiantDesignDefaults.CoilMappingSettings = GetNewDefaultCoilMappingSettings.Clone
            inPanelDefaultsReplaced = True
            errorKey = "An error occurred validating the coil mapping settings and have been reset."
            If Not m_ErrorsList.Contains(errorKey) Then
                Dim err As New DesignErrorSimpleNoSolution(errorKey, "Error validating settings", errorKey, ErrorSeverity.Error)
                m_ErrorsList.Add(err)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh supply/return info that keeps only Length from the current one. Everything
    ''' else takes the constructor's values. A Nothing input or Nothing Length gives a plain new
    ''' object.
    ''' </summary>
    Protected Overridable Function GetNewSupplyReturnInfo(currentSettings As Radiant.SupplyReturn.SupplyReturnInformation) As Radiant.SupplyReturn.SupplyReturnInformation
        Dim settings As New Radiant.SupplyReturn.SupplyReturnInformation
        If currentSettings IsNot Nothing Then
            If currentSettings.Length IsNot Nothing Then
                settings.Length = currentSettings.Length
            End If
        End If
        Return settings
    End Function

    ''' <summary>
    ''' The current settings are ignored. The add-on's supply/return defaults are returned as they
    ''' come.
    ''' </summary>
    Protected Overridable Function GetNewSupplyReturnDefaults(currentSettings As CAD.Document.SupplyReturn.SupplyReturnDefaults) As CAD.Document.SupplyReturn.SupplyReturnDefaults
        Dim addOn As LoopCADAddOnBase = LoopCADAddOnBase.Instance
        Return addOn.GetSupplyReturnDefaults
    End Function

    ''' <summary>
    ''' Validate panel structures within the project.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ValidatePanelStructures()
        ' A structure with a catalog match keeps its place and only has its heat transfer plates
        ' checked. A structure without one is replaced according to the area's kind, and a warning
        ' names the old and new panels.
        Dim errorKey As String

        'For each floorplan
        'Validate all radiant areas
        For Each fp As FloorplanDrawing In mDoc.Floorplans
            'Validate all radiant areas 
            For Each radiantArea As IRadiantArea In fp.RadiantAreas
                ' A match is either the same object as a catalog entry or equal to one in every
                ' field tested by MatchingOEMPanelStructureExists.
                If MatchingOEMPanelStructureExists(radiantArea.RadiantPanel.RadiantPanel.PanelStructure) Then

                    If radiantArea.RadiantPanel.RadiantPanel.PanelStructure.TubingLayer.HasHeatTransferPlates Then
                        ValidateHeatTransferPlates(radiantArea.RadiantPanel.RadiantPanel.PanelStructure)
                    End If
                Else
                    'replace panel
                    Dim nm As String = radiantArea.RadiantPanel.RadiantPanel.PanelStructure.Name
                    ' Rooms choose the filter by structure type. Only AboveGrade, the two
                    ' slab-on-grade types and SnowMelt get a replacement. SnowMeltArea instances
                    ' always use the snow melt filter.
                    If TypeOf (radiantArea) Is Room Then
                        Dim r As Room = DirectCast(radiantArea, Room)
                        Select Case r.StructureType
                            Case FloorplanStructureType.AboveGrade
                                r.RadiantPanel.RadiantPanel.PanelStructure = GetPanelStructureReplacement(r.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterAboveGrade)
                            Case FloorplanStructureType.SlabOnGradeFooter, FloorplanStructureType.SlabOnGradeWithGrade
                                r.RadiantPanel.RadiantPanel.PanelStructure = GetPanelStructureReplacement(r.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterSlab)
                            Case FloorplanStructureType.SnowMelt
                                r.RadiantPanel.RadiantPanel.PanelStructure = GetPanelStructureReplacement(r.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterSnowMelt)
                        End Select
                    ElseIf TypeOf (radiantArea) Is SnowMeltArea Then
                        radiantArea.RadiantPanel.RadiantPanel.PanelStructure = GetPanelStructureReplacement(radiantArea.RadiantPanel.RadiantPanel.PanelStructure, mProvider.PanelStructures.FilterSnowMelt)
                    End If
                    ' The message reads the area's structure name after the replacement, so it
                    ' names the new panel.
                    errorKey = "Panel: " & nm & " is not supported in this add-on and has been replaced by " & radiantArea.RadiantPanel.RadiantPanel.PanelStructure.Name & "."
                    If Not m_ErrorsList.Contains(errorKey) Then
                        ' This three-argument form is used for warnings, and the key is then set
                        ' explicitly to the message text so the Contains check above matches it.
                        Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                        err.Key = errorKey
                        m_ErrorsList.Add(err)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only structures with heat transfer plates are checked. A plate ID not offered by the
    ''' structure's attachment method is replaced in place by the first plate the method offers, at
    ''' index 0. For example, a plate from another provider becomes that method's first listed
    ''' plate.
    ''' </summary>
    Protected Overridable Sub ValidateHeatTransferPlates(panelStructure As RadiantPanelStructure)

        If panelStructure.TubingLayer.HasHeatTransferPlates Then
            Dim attachmentMeth As AttachmentMethod = mProvider.AttachmentMethods(panelStructure.AttachmentMethod)
            If Not attachmentMeth.HeatTransferPlateOptions.Contains(panelStructure.TubingLayer.HeatTransferPlate.ID) Then
                Dim origPlate As HeatTransferPlate = panelStructure.TubingLayer.HeatTransferPlate
                Dim replacementPlate As HeatTransferPlate = attachmentMeth.HeatTransferPlateOptions(0)
                panelStructure.TubingLayer.HeatTransferPlate = replacementPlate
                Dim errorKey As String = origPlate.Name & " heat transfer plates are not supported in this add-on and have been replaced by " & replacementPlate.Name & " plates."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                    err.Key = errorKey
                    m_ErrorsList.Add(err)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Radiant rooms and every snow melt area are checked. An unsupported fastener is overwritten
    ''' in place with the provider default for that structure, and a warning naming the panel is
    ''' added.
    ''' </summary>
    Protected Overridable Sub ValidateFastenerSettings()
        Dim errorKey As String
        Dim rs As RadiantPanelStructure
        Dim fastenerCollection As GenericMaterials.Radiant.Components.FastenerFamilyCollection

        For Each floorPlan As FloorplanDrawing In mDoc.Floorplans

            'Validate all "Normal" rooms
            For Each rm As Room In floorPlan.Rooms
                ' Rooms that are not heated radiantly are skipped, so their panel fasteners are
                ' never checked here.
                If rm.HeatingType = HeatLoss.HeatingType.Radiant Then
                    rs = rm.RadiantPanel.RadiantPanel.PanelStructure
                    fastenerCollection = mProvider.GetFastenerList(rs)
                    If Not fastenerCollection.Contains(rs.FastenerTypeID) Then
                        rs.FastenerTypeID = mProvider.GetDefaultFastenerID(rs)
                        errorKey = "The current fastener option for panel: " & rs.Name & " is not supported in " & Provider.ProviderName & " and has been replaced by " & fastenerCollection.Item(rs.FastenerTypeID).Text & "."
                        If Not m_ErrorsList.Contains(errorKey) Then
                            Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                            err.Key = errorKey
                            m_ErrorsList.Add(err)
                        End If
                    End If
                End If
            Next

            'Snow melt areas
            For Each snowmeltArea As SnowMeltArea In floorPlan.SnowMeltAreas

                rs = snowmeltArea.RadiantPanel.RadiantPanel.PanelStructure
                fastenerCollection = mProvider.GetFastenerList(rs)
                If Not fastenerCollection.Contains(rs.FastenerTypeID) Then
                    rs.FastenerTypeID = mProvider.GetDefaultFastenerID(rs)
                    errorKey = "The current fastener option for panel: " & rs.Name & " is not supported in " & Provider.ProviderName & " and has been replaced by " & fastenerCollection.Item(rs.FastenerTypeID).Text & "."
                    If Not m_ErrorsList.Contains(errorKey) Then
                        Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                        err.Key = errorKey
                        m_ErrorsList.Add(err)
                    End If
                End If
            Next

        Next
    End Sub

    ''' <summary>
    ''' Function must return if the panel structure is supported by the current OEM
    ''' </summary>
    ''' <param name="panelStructure"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function MatchingOEMPanelStructureExists(panelStructure As RadiantPanelStructure) As Boolean
        ' Reference identity with any catalog entry is an immediate match. Otherwise one entry
        ' must agree on Category, PanelType, AttachmentMethod, ID and Name all at once. For
        ' example, a structure whose only difference is a new name finds no match, and callers
        ' replace it.
        Dim match As Boolean
        For Each test As RadiantPanelStructure In mProvider.PanelStructures
            ' The flag is reset for each catalog entry, so a mismatch on one entry does not count
            ' against the next.
            match = True
            If test Is panelStructure Then
                'Panel Structure is an exact match
                Return True
            End If
            If test.Category <> panelStructure.Category Then
                match = False
            End If
            If test.PanelType <> panelStructure.PanelType Then
                match = False
            End If
            If test.AttachmentMethod <> panelStructure.AttachmentMethod Then
                match = False
            End If
            If test.ID <> panelStructure.ID Then
                match = False
            End If
            If test.Name <> panelStructure.Name Then
                match = False
            End If
            If test.Category <> panelStructure.Category Then
                match = False
            End If
            If match Then
                'Panel Structure is a match
                Return True
            End If
        Next

        'No match found
        Return False

    End Function
    ''' <summary>
    ''' Must be overridden by OEM to return a proper panel replacement settings for Panel structure.  This replacement should match the category and type
    ''' of Panel structure that was passed in.  
    ''' </summary>
    ''' <param name="panelStructure"></param>
    ''' <param name="availablePanelStructures"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function GetPanelStructureReplacement(panelStructure As RadiantPanelStructure, availablePanelStructures As PanelStructureCollection) As RadiantPanelStructure
        ' Picks the first available entry with the same PanelType and Category. If none has both,
        ' it falls back to the first entry of the collection. The returned object is always a
        ' clone, so callers can change it without touching the catalog.
        Dim panelStructureReplacement As RadiantPanelStructure = Nothing

        'see if we can find the same structure from the list by the type and category
        'there is no iD in custom PS
        For Each ps As RadiantPanelStructure In availablePanelStructures
            ' Both PanelType and Category must agree. The earliest matching entry in collection
            ' order wins.
            If ps.PanelType = panelStructure.PanelType And ps.Category = panelStructure.Category Then
                panelStructureReplacement = ps.Clone
                Exit For
            End If
        Next

        If panelStructureReplacement Is Nothing Then
            'Just replace with something
            Return availablePanelStructures(0).Clone
        Else
            Return panelStructureReplacement.Clone
        End If

    End Function

    ''' <summary>
    ''' Replaces unsupported circuit tubing and, in quick design, unsupported area tubing. It then
    ''' either checks supply/return pipes or, when supply/return drawing is disabled, deletes every
    ''' Pipe and HydronicSource entity.
    ''' </summary>
    Protected Overridable Sub ValidateTubeTypes()

        Dim errorKey As String

        'Validate supply, return and make up tubes
        For Each c As Circuit In mDoc.RadiantHeatingSystem.CircuitsAll
            ' The circuit's tube ID is passed to GetTubeTypeReplacement, and the message then
            ' looks up the returned ID in the provider's tube types.
            If Not mProvider.TubeTypes.Contains(c.TubeTypeID) Then
                c.TubeTypeID = GetTubeTypeReplacement(c.TubeTypeID)

                errorKey = "This project contains tubing that is not supported in " & Provider.ProviderName & " and has been replaced by " & mProvider.TubeTypes.Item(c.TubeTypeID).Text & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                    err.Key = errorKey
                    m_ErrorsList.Add(err)
                End If
            End If
        Next

        ' Area tube types are checked only in radiant quick-design projects.
        If mDoc.RadiantQuickDesign Then
            'Validate panels in the radiant areas
            For Each rArea As IRadiantArea In mDoc.AllRadiantAreas
                ' Exceptions are swallowed area by area, so one area with blank panel data does
                ' not stop the others from being checked.
                Try
                    If Not mProvider.TubeTypes.Contains(rArea.RadiantPanel.RadiantPanel.TubeTypeID) Then
                        rArea.RadiantPanel.RadiantPanel.TubeTypeID = GetTubeTypeReplacement(rArea.RadiantPanel.RadiantPanel.TubeTypeID)
                        errorKey = "This project contains tubing that is not supported in " & Provider.ProviderName & " and has been replaced by " & mProvider.TubeTypes.Item(rArea.RadiantPanel.RadiantPanel.TubeTypeID).Text & "."
                        If Not m_ErrorsList.Contains(errorKey) Then
                            Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                            err.Key = errorKey
                            m_ErrorsList.Add(err)
                        End If
                    End If
                Catch
                    'Catching issues with the TubeID means a panel settings were blank.  This can occur with an old radiant area without the panel component
                End Try

            Next
        End If

        'Validate supply/return

        Dim pp As Pipe
        ' Whether supply/return drawing is enabled is asked of the add-on for this particular
        ' document.
        If LoopCADAddOnBase.Instance.IsSupplyReturnDrawingEnabled(mDoc) Then
            'Validate supply/return layouts
            For Each pp In mDoc.AllPipes(ConnectorSystemDomain.SupplyReturn)
                ' Supply/return pipes are checked against the provider's supply/return tube list,
                ' not the radiant tube list.
                If Not mProvider.SupplyReturnPlumbingData.TubeTypes.Contains(pp.TubeTypeID) Then
                    ' The pipe keeps only a tube family and is marked to auto-size, with its
                    ' specific tube type cleared.
                    pp.AutoSize = True
                    pp.TubeTypeID = String.Empty
                    ' An unsupported family is replaced by the first supply/return family, and the
                    ' message names it. Otherwise the message only notes the switch to auto-size.
                    If Not mProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies.Contains(pp.TubeFamilyID) Then
                        pp.TubeFamilyID = mProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies(0).ID
                        errorKey = "This project contains tubing that is not supported in " & Provider.ProviderName & " and has been replaced with " & mProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies(0).Name & " tubing.  The pipe has been set to auto-size."
                    Else
                        errorKey = "This project contains tubing that is not supported in " & Provider.ProviderName & ". The pipe has been set to auto-size."
                    End If

                    If Not m_ErrorsList.Contains(errorKey) Then
                        Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                        err.Key = errorKey
                        m_ErrorsList.Add(err)
                    End If
                End If
            Next
        Else
            'Remove all supply/ return lines
            mDoc.UndoManager.DisableUndoTracking = True
            ' Undo tracking is off around the deletions, so they are not recorded by the undo
            ' manager, and it is turned back on afterwards.
            For Each cad As CADEntity In mDoc.GetEntitiesByType(GetType(Pipe))
                cad.Delete()
            Next
            For Each cad As CADEntity In mDoc.GetEntitiesByType(GetType(HydronicSource))
                cad.Delete()
            Next
            mDoc.UndoManager.DisableUndoTracking = False
        End If

    End Sub

    ''' <summary>
    ''' If the is no matching supply return tube for the given tubeTypeID then return the replacement
    ''' </summary>
    ''' <param name="tubeTypeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function GetTubeTypeReplacement(tubeTypeID As String) As String
        ' The base class returns String.Empty. ValidateProjectDefaults treats an empty result as
        ' no replacement and uses the attachment method's default tube type instead.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Checks the manifold settings of CAD manifolds and of quick-design manifolds, then their
    ''' supply/return info. When supply/return is disabled in the add-on, every manifold's
    ''' supply/return info is reset to a fresh one that keeps only its length.
    ''' </summary>
    Protected Overridable Sub ValidateManifolds()

        Dim errorKey As String

        'Validate manifold types
        Dim manifoldBefore As String
        For Each mfld As Manifold In mDoc.RadiantHeatingSystem.Manifolds
            If Not IsManifoldSettingsValid(mfld.ManifoldSettings) Then
                ' The type name is captured before replacement, so the message can name both the
                ' old and new types.
                manifoldBefore = mfld.ManifoldSettings.TypeName
                mfld.ManifoldSettings = GetManifoldSettingsReplacement(mfld.ManifoldSettings)
                errorKey = "The manifold type " & manifoldBefore & " for manifold: " & mfld.Name & " is not supported in " & Provider.ProviderName & " and has been replaced by " & mfld.ManifoldSettings.TypeName & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                    err.Key = errorKey
                    m_ErrorsList.Add(err)
                End If
            End If

            ' IsSupplyReturnSettingsValid may change the info in place even when it returns True.
            ' A False result replaces the info and adds a warning.
            If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then
                If Not IsSupplyReturnSettingsValid(mfld.ManifoldSettings, mfld.SupplyReturnInfo) Then
                    mfld.SupplyReturnInfo = GetNewSupplyReturnInfo(mfld.SupplyReturnInfo)
                    errorKey = "The supply/return settings for manifold: " & mfld.Name & " are not supported in " & Provider.ProviderName & " and have been replaced."
                    If Not m_ErrorsList.Contains(errorKey) Then
                        Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                        err.Key = errorKey
                        m_ErrorsList.Add(err)
                    End If
                End If
            Else
                ' With supply/return off, the info is reset without any message.
                mfld.SupplyReturnInfo = GetNewSupplyReturnInfo(mfld.SupplyReturnInfo)
            End If

        Next

        'Validate quick design manifold settings
        For Each qdManifold As QuickDesignManifold In mDoc.QuickDesignSettings.Manifolds
            ' Quick-design manifolds follow the same rules, identified by ManifoldID instead of a
            ' name.
            If Not IsManifoldSettingsValid(qdManifold.Settings) Then
                qdManifold.Settings = GetManifoldSettingsReplacement(qdManifold.Settings)
                errorKey = "The manifold type selected for manifold: " & qdManifold.ManifoldID & " is not supported in " & Provider.ProviderName & " and has been replaced by " & qdManifold.Settings.TypeName & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                    err.Key = errorKey
                    m_ErrorsList.Add(err)
                End If
            End If
            If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then
                If Not IsSupplyReturnSettingsValid(qdManifold.Settings, qdManifold.SupplyReturnInfo) Then
                    qdManifold.SupplyReturnInfo = GetNewSupplyReturnInfo(qdManifold.SupplyReturnInfo)
                    errorKey = "The supply/return settings for manifold: " & qdManifold.ManifoldID & " are not supported in " & Provider.ProviderName & " and have been replaced."
                    If Not m_ErrorsList.Contains(errorKey) Then
                        Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                        err.Key = errorKey
                        m_ErrorsList.Add(err)
                    End If
                End If
            Else
                qdManifold.SupplyReturnInfo = GetNewSupplyReturnInfo(qdManifold.SupplyReturnInfo)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Must be overridden by OEMs to return a replacement manifold settings if the given settings were not in the OEM's allowable litst.
    ''' </summary>
    ''' <param name="Settings"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function GetManifoldSettingsReplacement(Settings As ManifoldSettings) As ManifoldSettings
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns False when supply/return is disabled or the info is Nothing. Empty tube and fitting
    ''' selections are reset in place and accepted. An unsupported tube or an unknown fitting
    ''' component is accepted after a reset when the length is zero or less, and rejected when it is
    ''' positive. For example, an unknown tube on a zero-length run is silently reset, while the
    ''' same tube on a positive length yields False and a warning from the caller.
    ''' </summary>
    Protected Overridable Function IsSupplyReturnSettingsValid(manifoldSettings As ManifoldSettings, supplyReturnSettings As Radiant.SupplyReturn.SupplyReturnInformation) As Boolean
        If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled Then
            If supplyReturnSettings IsNot Nothing Then
                ' Both the tube type and the fitting selection must be empty for this reset
                ' branch. The reset keeps only Length, through GetNewSupplyReturnInfo.
                If supplyReturnSettings.TubeTypeID = String.Empty And supplyReturnSettings.FittingSelectionInfo.SelectionID = String.Empty Then
                    supplyReturnSettings.RestoreState(GetNewSupplyReturnInfo(supplyReturnSettings).SaveState)
                Else
                    ' The supported tube types depend on the manifold settings, so the same info
                    ' can be valid for one manifold and invalid for another.
                    If Not Provider.SupplyReturnTubeTypes(manifoldSettings).Contains(supplyReturnSettings.TubeTypeID) Then
                        If supplyReturnSettings.Length <= UnitLength.Zero Then
                            supplyReturnSettings.RestoreState(GetNewSupplyReturnInfo(supplyReturnSettings).SaveState)
                            Return True
                        Else
                            Return False
                        End If

                    End If
                    ' When the provider has no supply/return fittings, the selection is cleared
                    ' without a message. Otherwise every component ID must exist in the add-on's
                    ' component data.
                    If supplyReturnSettings.FittingSelectionInfo.ComponentIDs.Count > 0 Then
                        If Not LoopCADAddOnBase.RadiantProvider.ComponentsData.HasSupplyReturnFittings Then
                            supplyReturnSettings.FittingSelectionInfo.Clear()
                        Else
                            For Each componentID As String In supplyReturnSettings.FittingSelectionInfo.ComponentIDs
                                If Not LoopCADAddOnBase.Instance.ComponentData.Components.Contains(componentID) Then
                                    If supplyReturnSettings.Length <= UnitLength.Zero Then
                                        supplyReturnSettings.RestoreState(GetNewSupplyReturnInfo(supplyReturnSettings).SaveState)
                                        Return True
                                    Else
                                        Return False
                                    End If

                                End If
                            Next
                        End If

                    End If

                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
        ' This is reached when the tube type is supported and all fittings are known or were
        ' cleared, and also after the empty-selection reset.
        Return True
    End Function

    ''' <summary>
    ''' The base class accepts any pipe sizing defaults. Derived classes override this to make
    ''' ValidateProjectDefaults replace them.
    ''' </summary>
    Protected Overridable Function IsPipeSizingDefaultsValid(pipeSizingDefaults As Belderio.Radiant.Calculations.PipeSizingSettings) As Boolean
        Try
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Empty defaults, meaning no tube family and no fitting preferences, are overwritten in place
    ''' from GetNewSupplyReturnDefaults and accepted. A tube family the provider lacks is rejected.
    ''' A supported family is accepted after its fitting preferences are cleared. Any exception
    ''' counts as rejection.
    ''' </summary>
    Protected Overridable Function IsSupplyReturnDefaultsValid(supplyReturnDefaults As CAD.Document.SupplyReturn.SupplyReturnDefaults) As Boolean
        Dim defMan As CAD.Document.SupplyReturn.SupplyReturnDefaults
        Try
            defMan = GetNewSupplyReturnDefaults(supplyReturnDefaults)
            If supplyReturnDefaults.SRTubeFamilyID = String.Empty And supplyReturnDefaults.SRFittingFamilyPrefs.Count = 0 Then
                supplyReturnDefaults.RestoreState(defMan.SaveState)
                'Invalid Settings replaced with default.
            Else
                If Not Provider.SupplyReturnTubeTypesAll.TubeFamilies.Contains(supplyReturnDefaults.SRTubeFamilyID) Then
                    'Invalid Settings that cant be replaced
                    Return False
                End If
                ' For a supported family, the fitting preferences are always emptied, whatever
                ' they held.
                supplyReturnDefaults.SRFittingFamilyPrefs.Clear()


            End If


        Catch
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Validate the manifold settings and control scheme settings used by each water temp supply.  If any do not match the current list of manifold settings.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ValidateWaterTempControls()
        ' Each CAD water temperature supply and each quick-design water temperature whose control
        ' scheme fails the derived validity test gets the replacement from
        ' GetWaterTempControlSettingsReplacement, and a warning naming the new scheme.
        Dim errorKey As String

        'CAD supplies
        For Each wts As WaterTemperatureSupply In mDoc.RadiantHeatingSystem.WaterTempSupplies

            If Not IsWaterTempControlSchemeSettingsValid(wts.ControlSchemeSettings) Then
                wts.ControlSchemeSettings = GetWaterTempControlSettingsReplacement(wts.ControlSchemeSettings)
                errorKey = "The control type selected for " & wts.Name & " is not supported in " & Provider.ProviderName & " and has been replaced by " & wts.ControlSchemeSettings.SchemeName & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                    err.Key = errorKey
                    m_ErrorsList.Add(err)
                End If
            End If

        Next

        'Quck Design WTS
        For Each wts As QuickDesignWaterTemp In mDoc.QuickDesignSettings.WaterTemps

            If Not IsWaterTempControlSchemeSettingsValid(wts.Settings) Then
                wts.Settings = GetWaterTempControlSettingsReplacement(wts.Settings)
                errorKey = "The control type selected for " & wts.Name & " is not supported in " & Provider.ProviderName & " and has been replaced by " & wts.Settings.SchemeName & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                    err.Key = errorKey
                    m_ErrorsList.Add(err)
                End If
            End If

        Next

    End Sub


    ''' <summary>
    ''' Derived classes must provide a replacement water temperature control scheme settings if the provided settings do not match any options allowed by the OEM
    ''' </summary>
    ''' <param name="settings"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function GetWaterTempControlSettingsReplacement(settings As WaterTempControlSchemeSettings) As WaterTempControlSchemeSettings
        Return Nothing
    End Function


    ''' <summary>
    ''' Each quick-design panel is checked three times in order: its structure (reset to default
    ''' when unmatched), its tube type, and its fastener. The fastener check reads the structure
    ''' after any reset.
    ''' </summary>
    Protected Overridable Sub ValidateSpreadSheetPanels()
        Dim errorKey As String

        For Each pnl As QuickHeatedPanel In mDoc.AllQuickDesignPanels
            If Not MatchingOEMPanelStructureExists(pnl.RadiantPanel.PanelStructure) Then
                'replace panel
                Dim nm As String = pnl.RadiantPanel.PanelStructure.Name
                ' ResetPanelToDefault chooses the new structure itself, and the message reads its
                ' name afterwards.
                pnl.ResetPanelToDefault()
                errorKey = "Panel: " & nm & " is not supported in this add-on and has been replaced by " & pnl.RadiantPanel.PanelStructure.Name & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                    err.Key = errorKey
                    m_ErrorsList.Add(err)
                End If
            End If
            'Tubetype for the panel structure
            If Not mProvider.TubeTypes.Contains(pnl.TubeTypeID) Then
                pnl.TubeTypeID = GetTubeTypeReplacement(pnl.TubeTypeID)
                errorKey = "This project contains tubing that is not supported in " & Provider.ProviderName & " and has been replaced by " & mProvider.TubeTypes.Item(pnl.TubeTypeID).Text & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                    err.Key = errorKey
                    m_ErrorsList.Add(err)
                End If
            End If
            'fasteners
            Dim rs As RadiantPanelStructure = pnl.RadiantPanel.PanelStructure
            Dim fastenerCollection As GenericMaterials.Radiant.Components.FastenerFamilyCollection = mProvider.GetFastenerList(rs)
            If Not fastenerCollection.Contains(rs.FastenerTypeID) Then
                rs.FastenerTypeID = mProvider.GetDefaultFastenerID(rs)
                errorKey = "The current fastener option for panel: " & rs.Name & " is not supported in " & Provider.ProviderName & " and has been replaced by " & fastenerCollection.Item(rs.FastenerTypeID).Text & "."
                If Not m_ErrorsList.Contains(errorKey) Then
                    Dim err As New DesignErrorSimpleNoSolution(errorKey, errorKey, ErrorSeverity.Warning)
                    err.Key = errorKey
                    m_ErrorsList.Add(err)
                End If
            End If
        Next
    End Sub

    Protected Overridable ReadOnly Property GetDefaultDrawnSRTubeFamilyID As String
        Get
            ' The default family for drawn pipes is the first supply/return family in the
            ' provider's list.
            Return mProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies(0).ID
        End Get
    End Property

    ''' <summary>
    ''' For every supply/return pipe not supplied by others whose tube type is not among all
    ''' provider supply/return tube types, the pipe is set to auto-size. When its family is
    ''' unsupported as well, the family is replaced by GetDefaultDrawnSRTubeFamilyID. A warning
    ''' names the family the pipe ends up with.
    ''' </summary>
    Protected Overridable Function ValidateSRDrawing() As Boolean
        Dim ne As New DesignErrorSimpleNoSolution
        For Each flr As FloorplanDrawing In mDoc.Floorplans
            Dim pc As New PipeCollection
            pc = flr.GetPipes(ConnectorSystemDomain.SupplyReturn)
            For Each pip As Pipe In pc
                If Not pip.SuppliedByOthers Then
                    If Not mProvider.SupplyReturnTubeTypesAll.Contains(pip.TubeTypeID) Then
                        If Not mProvider.SupplyReturnTubeTypesAll.TubeFamilies.Contains(pip.TubeFamilyID) Then
                            ' Both branches give the same end state: the default family with
                            ' AutoSize True.
                            If pip.AutoSize Then
                                pip.TubeFamilyID = GetDefaultDrawnSRTubeFamilyID
                            Else
                                pip.TubeFamilyID = GetDefaultDrawnSRTubeFamilyID
                                pip.AutoSize = True
                            End If

                            Dim msg As String = "This project contains distribution tubing that is not supported in " & Provider.ProviderName & " and has been replaced by autosized " & mProvider.SupplyReturnTubeTypesAll.TubeFamilies.Item(pip.TubeFamilyID).Name & " tubing."
                            If Not m_ErrorsList.Contains(msg) Then
                                ne = New DesignErrorSimpleNoSolution(msg, msg, ErrorSeverity.Warning)
                                ne.Key = msg
                                m_ErrorsList.Add(ne)
                            End If
                        Else
                            ' The family is supported, so only the fixed tube type is dropped in
                            ' favour of auto-sizing within the same family.
                            pip.AutoSize = True
                            Dim msg As String = "This project contains distribution tubing that is not supported in " & Provider.ProviderName & " and has been replaced by autosized " & mProvider.SupplyReturnTubeTypesAll.TubeFamilies.Item(pip.TubeFamilyID).Name & " tubing."
                            If Not m_ErrorsList.Contains(msg) Then
                                ne = New DesignErrorSimpleNoSolution(msg, msg, ErrorSeverity.Warning)
                                ne.Key = msg
                                m_ErrorsList.Add(ne)
                            End If
                        End If
                    End If
                End If
            Next
        Next

    End Function
    ''' <summary>
    ''' The add-on builds the new OEM storage for this document. ValidateOEMSettingsMain assigns it
    ''' whenever the existing storage is uninitialized or was written for another provider.
    ''' </summary>
    Protected Function GetNewOEMSettings() As Library.Storage
        Dim addOn As LoopCADAddOnBase = LoopCADAddOnBase.Instance
        Return addOn.GetNewOEMSettings(Document)
    End Function

End Class
