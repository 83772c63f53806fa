' Tests the rules of LoopCADAddOnBase through TestAddOn, a subclass whose edition, heat loss
' methods, settings folder, settings errors and design validator can be set by each test.
' FakeMethod and FakeValidator answer with the IDs and errors they are given. Each TestAddOn
' constructor rewrites the base's method list, so the shared lookups answer from the add-on built
' most recently. The menu and new-document tests change the application workspace's main add-on,
' main form, prototype mode and current document, and restore them in Finally. The Workspace
' collection keeps these tests off parallel runs with others that use the workspace.
Imports System.IO
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.LoopCAD

Namespace LoopCAD

    ''' <summary>
    ''' The add-on base's rules: the heat loss method lookup and its fallback, the legacy filter, the
    ''' edition without a licence and the feature flags per edition, and the carrying forward of an
    ''' earlier version's settings.
    ''' </summary>
    <Collection("Workspace")>
    Public Class LoopCADAddOnBaseTests

        ''' <summary>A heat loss method that only has an ID and a legacy flag.</summary>
        Private Class FakeMethod
            Implements IHeatlossMethod
            ''' <summary>
            ''' Serves as both ID and Name.
            ''' </summary>
            Private ReadOnly m_ID As String
            Private ReadOnly m_Legacy As Boolean
            ''' <summary>
            ''' legacy defaults to False, so only a method built with legacy:=True is left out of
            ''' the non-legacy list.
            ''' </summary>
            Public Sub New(id As String, Optional legacy As Boolean = False)
                m_ID = id
                m_Legacy = legacy
            End Sub
            Public Sub CalculateHeatloss(project As Belderio.CAD.Document.CADDocument) Implements IHeatlossMethod.CalculateHeatloss
            End Sub
            Public Sub ValidateSettings(project As Belderio.CAD.Document.CADDocument) Implements IHeatlossMethod.ValidateSettings
            End Sub
            Public Function ValidateProject(project As Belderio.CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection Implements IHeatlossMethod.ValidateProject
                Return Nothing
            End Function
            Public Sub ResetConstructionDefaults(project As Belderio.CAD.Document.CADDocument) Implements IHeatlossMethod.ResetConstructionDefaults
            End Sub
            Public ReadOnly Property Name As String Implements IHeatlossMethod.Name
                Get
                    Return m_ID
                End Get
            End Property
            Public ReadOnly Property ID As String Implements IHeatlossMethod.ID
                Get
                    Return m_ID
                End Get
            End Property
            ''' <summary>
            ''' The members without bodies keep their default values: Nothing or False.
            ''' </summary>
            Public ReadOnly Property Description As String Implements IHeatlossMethod.Description
            Public ReadOnly Property DesignLocations As Belderio.HeatLoss.DesignLocationCollection Implements IHeatlossMethod.DesignLocations
            Public ReadOnly Property IsManual As Boolean Implements IHeatlossMethod.IsManual
            Public ReadOnly Property IsLegacy As Boolean Implements IHeatlossMethod.IsLegacy
                Get
                    Return m_Legacy
                End Get
            End Property
            Public ReadOnly Property IsCoolingAvailable As Boolean Implements IHeatlossMethod.IsCoolingAvailable
            Public ReadOnly Property Logo As Image Implements IHeatlossMethod.Logo
            Public ReadOnly Property Logo_Small As Image Implements IHeatlossMethod.Logo_Small
            Public ReadOnly Property Disclaimer As String Implements IHeatlossMethod.Disclaimer
            Public Sub CalculateRoomBackLoss(room As Belderio.CAD.Document.DrawingEntities.Room) Implements IHeatlossMethod.CalculateRoomBackLoss
            End Sub
            Public ReadOnly Property InfiltrationUI As Belderio.CAD.Application.ISettingsTab Implements IHeatlossMethod.InfiltrationUI
            Public ReadOnly Property ConstructionUI As Belderio.CAD.Application.ISettingsTab Implements IHeatlossMethod.ConstructionUI
            Public ReadOnly Property Reports As Belderio.CAD.Application.ReportCollection Implements IHeatlossMethod.Reports
            Public ReadOnly Property ConstructionSelectionControls As Belderio.Heatloss.UI.HeatlossConstructionSelectionControls Implements IHeatlossMethod.ConstructionSelectionControls
        End Class

        ''' <summary>An add-on with a chosen edition (or the licence's) and methods; settings under a temp folder.</summary>
        Private Class TestAddOn
            Inherits LoopCADAddOnBase
            ''' <summary>
            ''' Nothing means the edition comes from the licence through MyBase.Edition.
            ''' </summary>
            Private ReadOnly m_Edition As LoopCADEditions?
            ''' <summary>
            ''' Root folder for settings; SettingsPath is its "2024" subfolder, the folder
            ''' CarryForwardSettings fills in the last test.
            ''' </summary>
            Public Property Folder As String
            Public Sub New(edition As LoopCADEditions?, ParamArray methods As IHeatlossMethod())
                m_Edition = edition
                ' The base list is cleared first, so only the given methods are known; with none
                ' given it stays empty.
                m_HeatlossMethods.Clear()
                For Each m In methods
                    m_HeatlossMethods.Add(m)
                Next
            End Sub
            Public Overrides ReadOnly Property Edition As LoopCADEditions
                Get
                    If m_Edition.HasValue Then Return m_Edition.Value
                    Return MyBase.Edition
                End Get
            End Property
            Public Overrides ReadOnly Property SettingsPath As String
                Get
                    Return Path.Combine(Folder, "2024")
                End Get
            End Property
            Public Overrides ReadOnly Property HasComponentDatabase As Boolean
            Public Overrides ReadOnly Property HasWaterTempControls As Boolean
            Public Overrides ReadOnly Property IsManualQuoteModeEnabled As Boolean
            Public Property SupplyReturn As Boolean
            ''' <summary>
            ''' Returned as is by ValidateProjectSettings, so ValidateDocument can be tested both
            ''' with a collection and with Nothing.
            ''' </summary>
            Public Property SettingsErrors As Belderio.CAD.Document.DesignValidation.DesignErrorCollection
            ''' <summary>
            ''' Sets the base's validator field, which ValidateDocument reads.
            ''' </summary>
            Public WriteOnly Property Validator As DesignValidation.IProjectDesignValidator
                Set(value As DesignValidation.IProjectDesignValidator)
                    m_DesignValidator = value
                End Set
            End Property
            Public Overrides ReadOnly Property IsSupplyReturnEnabled As Boolean
                Get
                    Return SupplyReturn
                End Get
            End Property
            Public Overrides ReadOnly Property IsCommercialModeAvailable As Boolean
            Public Overrides ReadOnly Property IsRadiantCoolingAvailable As Boolean
            Public Overrides ReadOnly Property ID As String
                Get
                    Return "TEST"
                End Get
            End Property
            ''' <summary>
            ''' Gives the add-on the generic materials data, the same instance the panel and
            ''' manifold tests compare against; those tests call Start before using the add-on.
            ''' </summary>
            Protected Overrides Sub InitProvider()
                m_RadiantProvider = Belderio.Radiant.GenericMaterials.LoopCADData.Instance
            End Sub
            Public Overrides Function SelectWaterTempControlScheme(settings As Belderio.Radiant.WaterTempControlSchemeSettings, document As Belderio.CAD.Document.CADDocument) As WaterTempControlSelectionDialogResult
                Return Nothing
            End Function
            Public Overrides Function ValidateProjectSettings(document As Belderio.CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection
                Return SettingsErrors
            End Function
            Public Overrides Function ConvertProjectToOEM(document As Belderio.CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection
                Return Nothing
            End Function
            Public Overrides Sub CalculateManifold(manifold As Belderio.CAD.Document.DrawingEntities.Manifold)
            End Sub
            Public Overrides Function GetNewOEMSettings(document As Belderio.CAD.Document.CADDocument) As Belderio.Library.Storage
                Return Nothing
            End Function
            Public Overrides Function GetCurrencyNoteForID(currencyID As String) As String
                Return Nothing
            End Function
            Public Overrides ReadOnly Property ProjectTemplateOverrides As ProjectTemplates.ProjectTemplateOverride()
                Get
                    Return {}
                End Get
            End Property
            Public Overrides Function GetSupplyReturnDefaults() As Belderio.CAD.Document.SupplyReturn.SupplyReturnDefaults
                Return New Belderio.CAD.Document.SupplyReturn.SupplyReturnDefaults
            End Function
            Protected Overrides Function DoMaterialsListCalculation() As Belderio.Quotation.MaterialsCalculationResult
                Return Nothing
            End Function
        End Class

        <Fact>
        Public Sub SafeGetHeatlossMethod_FindsByIdElseFallsBackToManualElseFirst()
            Dim ashrae As New FakeMethod("ASHRAE")
            Dim manual As New FakeMethod(Belderio.HeatLoss.Manual.Manual.MethodID)
            Dim addOn As New TestAddOn(Nothing, ashrae, manual)
            ' An exact ID match returns that method.
            Assert.Same(ashrae, LoopCADAddOnBase.SafeGetHeatlossMethod("ASHRAE"))
            ' An ID that is not in the list falls back to the manual method when there is one.
            Assert.Same(manual, LoopCADAddOnBase.SafeGetHeatlossMethod("CSA F280-90"))
            ' A Nothing ID takes the same fallback.
            Assert.Same(manual, LoopCADAddOnBase.SafeGetHeatlossMethod(CStr(Nothing)))

            ' The new add-on replaces the methods the lookup sees. With no manual method among
            ' them, the first method is returned.
            Dim noManual As New TestAddOn(Nothing, ashrae)
            Assert.Same(ashrae, LoopCADAddOnBase.SafeGetHeatlossMethod("Unknown"))

            Dim none As New TestAddOn(Nothing)
            ' With no methods at all, the lookup gives Nothing.
            Assert.Null(LoopCADAddOnBase.SafeGetHeatlossMethod("ASHRAE"))
        End Sub

        ''' <summary>A validator whose detailed check finds the errors it was given.</summary>
        Private Class FakeValidator
            Implements DesignValidation.IProjectDesignValidator
            Private ReadOnly m_Errors As New DesignErrorCollection
            ''' <summary>
            ''' The given errors come back only from ValidateDetailed; both Validate overloads
            ''' return a new empty collection.
            ''' </summary>
            Public Sub New(ParamArray errors As DesignError())
                m_Errors.AddRange(errors)
            End Sub
            Public Function Validate(project As CADDocument) As DesignErrorCollection Implements DesignValidation.IProjectDesignValidator.Validate
                Return New DesignErrorCollection
            End Function
            Public Function Validate(changedEntities As Belderio.CAD.Document.EntityCollection, project As CADDocument) As DesignErrorCollection Implements DesignValidation.IProjectDesignValidator.Validate
                Return New DesignErrorCollection
            End Function
            Public Function ValidateDetailed(document As CADDocument) As DesignErrorCollection Implements DesignValidation.IProjectDesignValidator.ValidateDetailed
                Return m_Errors
            End Function
        End Class

        <Fact>
        Public Sub SafeGetHeatlossMethod_OfADocumentUsesItsDesignSettingsMethod()
            Dim ashrae As New FakeMethod(Belderio.HeatLoss.ASHRAE.ASHRAE.MethodID)
            Dim manualJ As New FakeMethod(Belderio.HeatLoss.ManualJ.ManualJ.MethodID)
            Dim addOn As New TestAddOn(Nothing, ashrae, manualJ)
            Dim doc As New CADDocument
            ' The document lookup reads DesignSettings.HeatlossMethodID.
            doc.DesignSettings.HeatlossMethodID = manualJ.ID
            Assert.Same(manualJ, LoopCADAddOnBase.SafeGetHeatlossMethod(doc))
            ' Manual J is expected to count as a radiant heat loss method and to keep the ASHRAE
            ' settings hidden.
            Assert.True(addOn.UsesRadiantHeatlossMethod(doc))
            Assert.False(addOn.DisplayAshraeSettings(doc))
            doc.DesignSettings.HeatlossMethodID = "Unknown"
            ' An unknown ID with no manual method falls back to the first method, ASHRAE, which
            ' does not count as radiant.
            Assert.Same(ashrae, LoopCADAddOnBase.GetProjectHeatlossMethod(doc))
            Assert.False(addOn.UsesRadiantHeatlossMethod(doc))
        End Sub

        <Fact>
        Public Sub SupplyReturnAndDucts_FollowTheAddOnTheEditionAndTheProject()
            Dim doc As New CADDocument
            ' Professional edition with the add-on's supply and return flag on.
            Dim addOn As New TestAddOn(LoopCADEditions.Professional) With {.SupplyReturn = True}
            Assert.True(addOn.IsProjectSupplyReturnEnabled(doc))
            Assert.True(addOn.IsSupplyReturnDrawingEnabled(doc))

            ' A spreadsheet document keeps supply and return on but turns off drawing it.
            doc.DocumentType = DocumentType.Spreadsheet
            Assert.True(addOn.IsProjectSupplyReturnEnabled(doc))
            Assert.False(addOn.IsSupplyReturnDrawingEnabled(doc))

            ' DrawingOnly turns supply and return off for the project.
            doc.DesignSettings.DrawingOnly = True
            Assert.False(addOn.IsProjectSupplyReturnEnabled(doc))

            doc.DesignSettings.DrawingOnly = False
            ' Supply and return stays off in the HeatCAD edition even with the add-on flag, and
            ' off in Professional without the flag.
            Assert.False(New TestAddOn(LoopCADEditions.HeatCAD) With {.SupplyReturn = True}.IsProjectSupplyReturnEnabled(doc))
            Assert.False(New TestAddOn(LoopCADEditions.Professional).IsProjectSupplyReturnEnabled(doc))

            doc.DesignSettings.HeatlossMethodID = Belderio.HeatLoss.ManualJ.ManualJ.MethodID
            ' Ducts are on with Manual J in Professional, off in Standard, and off again once the
            ' method is ASHRAE.
            Assert.True(addOn.IsProjectDuctEnabled(doc))
            Assert.False(New TestAddOn(LoopCADEditions.Standard).IsProjectDuctEnabled(doc))
            doc.DesignSettings.HeatlossMethodID = Belderio.HeatLoss.ASHRAE.ASHRAE.MethodID
            Assert.False(addOn.IsProjectDuctEnabled(doc))
        End Sub

        <Fact>
        Public Sub ValidateDocument_JoinsSettingsAndRuleErrorsOnce()
            Dim common As New DesignErrorSimpleNoSolution("Invalid fluid", Belderio.Library.ErrorSeverity.Error)
            Dim settingsErrors As New DesignErrorCollection
            settingsErrors.Add(common)
            Dim addOn As New TestAddOn(Nothing) With {.SettingsErrors = settingsErrors}
            Dim doc As New CADDocument
            ' With the settings error alone, the result has one entry.
            Assert.Equal(1, addOn.ValidateDocument(doc).Count)

            addOn.Validator = New FakeValidator(common, New DesignErrorSimpleNoSolution("Circuit too long", Belderio.Library.ErrorSeverity.Warning))
            Dim errors = addOn.ValidateDocument(doc)
            ' Both sources report the shared error, yet it appears once with the settings errors
            ' first: 1 + 2 − 1 = 2.
            Assert.Equal(2, errors.Count)
            Assert.Same(common, errors(0))

            addOn.SettingsErrors = Nothing
            ' Nothing from the settings check adds no errors, so only the validator's two remain.
            Assert.Equal(2, addOn.ValidateDocument(doc).Count)
        End Sub

        <Fact>
        Public Sub CreateDefaultDocument_IsMarkedAsMadeHereAndCommercialOnRequest()
            Dim addOn As New TestAddOn(Nothing)
            Dim doc = addOn.CreateDefaultDocument()
            ' A document made by the add-on is marked as made by it.
            Assert.True(addOn.IsProjectSameOEM(doc))
            Assert.False(doc.DesignSettings.IsCommercialMode)
            Assert.True(addOn.CreateDefaultCommercialDocument().DesignSettings.IsCommercialMode)
            ' CreatedUsing naming another maker makes IsProjectSameOEM False.
            doc.CreatedUsing = "Other,1.0,OTHERMAKER"
            Assert.False(addOn.IsProjectSameOEM(doc))
        End Sub

        <Fact>
        Public Sub NewDocument_ThroughTheWorkspaceAsTheMenu_HasAFirstFloorplanMadeCurrent()
            Dim addOn As New TestAddOn(Nothing)
            ' Saved here and restored in Finally. If there was none, the Application tests' add-on
            ' is loaded, so later tests still find a main add-on.
            Dim previous = Belderio.CAD.Application.App.AW.MainAddOn
            Try
                Belderio.CAD.Application.ApplicationWorkspaceClass.Instance().LoadMainAddon(addOn)
                addOn.Start()
                ' The document is made through the workspace, as the menu does, and is expected to
                ' become current with its one floorplan current.
                Dim doc = Belderio.CAD.Application.App.AW.NewDocument()
                Assert.Same(doc, Belderio.CAD.Application.App.AW.CurrentDocument)
                Assert.Equal(1, doc.Floorplans.Count)
                Assert.Same(doc.Floorplans(0), doc.CurrentFloorplan)
            Finally
                Belderio.CAD.Application.App.AW.CurrentDocument = Nothing
                Belderio.CAD.Application.App.AW.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

        <Fact>
        Public Sub CanPanelBeUsedForRadiantCooling_WantsATubingLayerTheCalculationsCoverAndNoSnowMelt()
            Dim addOn As New TestAddOn(Nothing)
            addOn.Start()
            Dim provider = Belderio.Radiant.GenericMaterials.LoopCADData.Instance
            ' The generic slab on grade structure qualifies for radiant cooling.
            Assert.True(addOn.CanPanelBeUsedForRadiantCooling(provider.SafeGetPanelStructure("SLAB_ON_GRADE")))
            Dim snowMelt = provider.SafeGetPanelStructure("SLAB_ON_GRADE").Clone()
            ' A clone moved into the Snow Melt category is refused, as is an empty structure with
            ' no tubing layer.
            snowMelt.Category = "Snow Melt"
            Assert.False(addOn.CanPanelBeUsedForRadiantCooling(snowMelt))
            Assert.False(addOn.CanPanelBeUsedForRadiantCooling(New Belderio.Radiant.RadiantPanelStructure))
        End Sub

        <Fact>
        Public Sub GetMaxCircuitsPerManifold_TakesTheModelsLoopsElseTheDefaultModels()
            Dim addOn As New TestAddOn(Nothing)
            addOn.Start()
            Dim provider = Belderio.Radiant.GenericMaterials.LoopCADData.Instance
            Dim doc As New CADDocument
            ' A known manifold ID gives that model's MaxLoops.
            Assert.Equal(provider.ManifoldTypes("MANCOPPER_2").MaxLoops, addOn.GetMaxCircuitsPerManifold("MANCOPPER_2", doc, Nothing))
            ' An unknown ID falls back to the default radiant manifold's loops.
            Assert.Equal(provider.GetDefaultRadiantManifoldType().MaxLoops, addOn.GetMaxCircuitsPerManifold("GONE", doc, Nothing))
            doc.RadiantDesignDefaults.IsSnowMeltProject = True
            ' In a snow melt project, a Nothing ID gives the default snow melt manifold's loops
            ' instead.
            Assert.Equal(provider.GetDefaultSnowMeltManifoldType().MaxLoops, addOn.GetMaxCircuitsPerManifold(Nothing, doc, Nothing))
        End Sub

        <Fact>
        Public Sub ResetPanelSettings_RestoresStructureSpacingAndTheCategorysLengths()
            Dim addOn As New TestAddOn(Nothing)
            addOn.Start()
            Dim provider = Belderio.Radiant.GenericMaterials.LoopCADData.Instance
            Dim original = provider.SafeGetPanelStructure("SLAB_ON_GRADE")
            ' The panel gets a clone, so renaming it does not touch the provider's structure.
            Dim panel As New Belderio.Radiant.RadiantPanel With {.PanelStructure = original.Clone(), .TubeTypeID = "PEX_1_2"}
            panel.PanelStructure.Name = "Edited"
            panel.DefaultSpacing = Nothing
            panel.TargetLength = Nothing

            ' Reset is expected to restore a fresh copy of the named structure, the reset spacing,
            ' and the commercial target and warning lengths from MaxRecommendedCircuitLength.
            addOn.ResetPanelSettings(panel, Belderio.Radiant.ProjectCategoryEnum.Commercial)
            Dim commercial = provider.MaxRecommendedCircuitLength(original, provider.SafeGetTubeType("PEX_1_2"), Belderio.Radiant.ProjectCategoryEnum.Commercial)
            Assert.Equal(original.Name, panel.PanelStructure.Name)
            Assert.NotSame(original, panel.PanelStructure)
            Assert.Equal(panel.GetResetSpacing(), panel.DefaultSpacing)
            Assert.NotNull(panel.DefaultSpacing)
            Assert.Equal(commercial.TargetLength.Value, panel.TargetLength.Value, 6)
            Assert.Equal(commercial.MaxLength.Value, panel.CircuitWarningLimit.Value, 6)

            ' Residential lengths differ from the commercial ones, so this second reset shows that
            ' the category passed in is the one used.
            addOn.ResetPanelSettings(panel, Belderio.Radiant.ProjectCategoryEnum.Residential)
            Dim residential = provider.MaxRecommendedCircuitLength(original, provider.SafeGetTubeType("PEX_1_2"), Belderio.Radiant.ProjectCategoryEnum.Residential)
            Assert.NotEqual(commercial.TargetLength.Value, residential.TargetLength.Value)
            Assert.Equal(residential.TargetLength.Value, panel.TargetLength.Value, 6)
        End Sub

        <Fact>
        Public Sub HeatlossMethods_LeavesOutLegacyOnlyWhenAsked()
            Dim addOn As New TestAddOn(Nothing, New FakeMethod("CSA F280-90", legacy:=True), New FakeMethod("ASHRAE"))
            ' True includes legacy methods: both of them.
            Assert.Equal(2, LoopCADAddOnBase.HeatlossMethods(True).Count)
            Dim current = LoopCADAddOnBase.HeatlossMethods(False)
            Assert.Equal(1, current.Count)
            Assert.True(current.Contains("ASHRAE"))
        End Sub

        <Fact>
        Public Sub Edition_WithoutLicence_IsTheRestrictedHeatCAD()
            Dim addOn As New TestAddOn(Nothing)
            ' No licence is present in the test run, so the edition falls back to HeatCAD.
            Assert.False(addOn.IsLicensed)
            Assert.Equal(LoopCADEditions.HeatCAD, addOn.Edition)
            Using splash = addOn.SplashForm
                ' The splash title is the product title with the edition name on a second line.
                Assert.Equal(addOn.Info.Title & vbCrLf & "HeatCAD", splash.Title)
            End Using
        End Sub

        <Theory>
        <InlineData(LoopCADEditions.Professional, True, True, True, True)>
        <InlineData(LoopCADEditions.Standard, False, True, False, True)>
        <InlineData(LoopCADEditions.HeatCAD, True, False, False, False)>
        Public Sub FeatureFlags_FollowTheEdition(edition As LoopCADEditions, manualJ As Boolean, spreadsheet As Boolean, spreadsheetLoads As Boolean, radiantDesign As Boolean)
            Dim addOn As New TestAddOn(edition)
            Assert.Equal(manualJ, addOn.IsManualJEnabled)
            Assert.Equal(spreadsheet, addOn.IsSpreadsheetEnabled)
            Assert.Equal(spreadsheet, addOn.IsSSModeManifoldAssignmentEditorEnabled)
            Assert.Equal(spreadsheetLoads, addOn.IsSpreadsheetHeatlossEnabled)
            Assert.Equal(spreadsheetLoads, addOn.IsSpreadsheetSnowMeltLoadEnabled)
            Assert.Equal(radiantDesign, addOn.IsQuickDesignModeEnabled)
            Assert.Equal(radiantDesign, addOn.IsManualBacklossEnabled)
        End Sub

        <Fact>
        Public Sub CarryForwardSettings_CopiesTheNewestEarlierYearOnlyIntoAMissingFolder()
            ' A unique temp folder, deleted with all its contents in Finally.
            Dim root = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Try
                Directory.CreateDirectory(Path.Combine(root, "2022"))
                File.WriteAllText(Path.Combine(root, "2022", "a.xml"), "old")
                Directory.CreateDirectory(Path.Combine(root, "2023", "sub"))
                File.WriteAllText(Path.Combine(root, "2023", "sub", "a.xml"), "newer")
                Directory.CreateDirectory(Path.Combine(root, "2025"))
                File.WriteAllText(Path.Combine(root, "2025", "b.xml"), "later")
                Dim addOn As New TestAddOn(Nothing) With {.Folder = root}

                ' 2024 does not exist yet, so the newest earlier year, 2023, is copied with its
                ' subfolders. The older 2022 and the later 2025 are both ignored.
                addOn.CarryForwardSettings()
                Assert.Equal("newer", File.ReadAllText(Path.Combine(root, "2024", "sub", "a.xml")))
                Assert.False(File.Exists(Path.Combine(root, "2024", "b.xml")))

                File.WriteAllText(Path.Combine(root, "2024", "sub", "a.xml"), "mine")
                ' Once 2024 exists nothing is copied, so the user's edited file stays.
                addOn.CarryForwardSettings()
                Assert.Equal("mine", File.ReadAllText(Path.Combine(root, "2024", "sub", "a.xml")))
            Finally
                Directory.Delete(root, True)
            End Try
        End Sub

        ''' <summary>
        ''' Reads the text of every item on a menu site as a DotNetBar item.
        ''' </summary>
        Private Shared Function Texts(site As Belderio.CAD.Application.MenuSite) As List(Of String)
            Return site.Items.Cast(Of DevComponents.DotNetBar.BaseItem)().Select(Function(i) i.Text).ToList()
        End Function

        <Fact>
        Public Sub Start_PutsTheMenuCommandsInTheWindowsMenus_TestCommandsOnlyInPrototypeMode()
            Dim aw = Belderio.CAD.Application.App.AW
            Dim addOn As New TestAddOn(Nothing)
            Dim previous = aw.MainAddOn
            aw.LoadMainAddon(addOn)
            Try
                ' Runs Start once in each mode, on a new desktop form each time, so the menus hold
                ' only that run's commands.
                For Each prototype In {False, True}
                    aw.PrototypeMode = prototype
                    Using form As New LoopCADDesktop
                        aw.MainForm = form
                        addOn.Start()
                        Assert.NotEmpty(Texts(form.MenuSites.ToolsMenu))
                        Assert.Contains("Select All Circuits", Texts(form.MenuSites.EditMenu))
                        Assert.Contains("Create Price List File Report", Texts(form.MenuSites.AdvancedMenu))
                        ' Test Project Search is in the Advanced menu only in prototype mode.
                        Assert.Equal(prototype, Texts(form.MenuSites.AdvancedMenu).Contains("Test Project Search"))
                    End Using
                Next
            Finally
                ' Restores the main form, prototype mode and main add-on so later tests find the
                ' workspace as before.
                aw.MainForm = Nothing
                aw.PrototypeMode = False
                aw.LoadMainAddon(If(previous, New Global.LoopCAD.Tests.Application.TestAddOn))
            End Try
        End Sub

    End Class

End Namespace
