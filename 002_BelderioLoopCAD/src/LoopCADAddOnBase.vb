Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units.Templates

''' <summary>
''' The base of the program's add-ons: the add-on the workspace runs. It holds what the whole
''' program reaches through it (the running add-on, its edition and feature flags, the radiant data
''' provider, the heat loss methods, the unit templates) and starts the add-on when the main window
''' loads. Each add-on states its own product facts (ID, component database, supply/return, cooling
''' ...) by overriding.
''' </summary>
Partial Public MustInherit Class LoopCADAddOnBase
    Implements IApplicationAddOn, ILoopCADAddonBase

#Region "Fields"
    Private Shared s_Instance As LoopCADAddOnBase

    ''' <summary>The radiant product data; set by InitProvider.</summary>
    Protected m_RadiantProvider As LoopCADData
    ''' <summary>The heat loss methods the add-on offers, by ID.</summary>
    Protected ReadOnly m_HeatlossMethods As New HeatlossMethodCollection
    ''' <summary>Where progress of a long calculation is reported (percent, text); may be Nothing.</summary>
    Protected m_ReportProgressDelegate As Action(Of Integer, String)
    Private m_Info As AddOnInfo
    ''' <summary>The settings step the add-on and its editions add settings tabs to; made by Start.</summary>
    Protected m_SettingsStep As SettingsStep
#End Region

#Region "Instance"
    ''' <summary>Each add-on made becomes the one Instance returns until the workspace loads one.</summary>
    Protected Sub New()
        s_Instance = Me
        AddMethods()
    End Sub

    ''' <summary>Fills the add-on's heat loss and snow melt methods (in the part of the class that knows them).</summary>
    Partial Private Sub AddMethods()
    End Sub

    ''' <summary>
    ''' The add-on the program runs: the workspace's main add-on when it is one of these, else the
    ''' add-on made last.
    ''' </summary>
    Public Shared Function Instance() As LoopCADAddOnBase
        Dim main = TryCast(App.AW.MainAddOn, LoopCADAddOnBase)
        If main IsNot Nothing Then Return main
        Return s_Instance
    End Function
#End Region

#Region "Edition and licence"
    ''' <summary>True while the licensing SDK reports a valid licence.</summary>
    Public ReadOnly Property IsLicensed As Boolean
        Get
            Return App.AW.Info.IsValid
        End Get
    End Property

    ''' <summary>
    ''' The edition the program runs as: Professional with a valid licence; without one, the
    ''' restricted edition (HeatCAD).
    ''' </summary>
    Public Overridable ReadOnly Property Edition As LoopCADEditions
        Get
            If IsLicensed Then Return LoopCADEditions.Professional
            Return LoopCADEditions.HeatCAD
        End Get
    End Property

    ''' <summary>
    ''' The code of the licence the add-on runs under; templates saved under another add-on's code
    ''' get it in their extension.
    ''' </summary>
    Public Overridable ReadOnly Property LicenseCode As String
        Get
            Return ID
        End Get
    End Property
#End Region

#Region "Feature flags"
    ''' <summary>True when the add-on lists products from a component database.</summary>
    Public MustOverride ReadOnly Property HasComponentDatabase As Boolean
    ''' <summary>True when the add-on offers water temperature control schemes.</summary>
    Public MustOverride ReadOnly Property HasWaterTempControls As Boolean
    ''' <summary>True when quotes may be edited by hand.</summary>
    Public MustOverride ReadOnly Property IsManualQuoteModeEnabled As Boolean
    ''' <summary>True when supply/return piping is designed.</summary>
    Public MustOverride ReadOnly Property IsSupplyReturnEnabled As Boolean
    ''' <summary>True when commercial projects may be made.</summary>
    Public MustOverride ReadOnly Property IsCommercialModeAvailable As Boolean
    ''' <summary>True when radiant cooling may be designed.</summary>
    Public MustOverride ReadOnly Property IsRadiantCoolingAvailable As Boolean

    ''' <summary>Manual J is offered in the Professional and HeatCAD editions, not in Standard.</summary>
    Public Overridable ReadOnly Property IsManualJEnabled As Boolean
        Get
            Return Edition <> LoopCADEditions.Standard
        End Get
    End Property

    ''' <summary>Quick design needs radiant design: every edition but HeatCAD.</summary>
    Public Overridable ReadOnly Property IsQuickDesignModeEnabled As Boolean
        Get
            Return Edition <> LoopCADEditions.HeatCAD
        End Get
    End Property

    ''' <summary>Spreadsheet projects need radiant design: every edition but HeatCAD.</summary>
    Public Overridable ReadOnly Property IsSpreadsheetEnabled As Boolean
        Get
            Return Edition <> LoopCADEditions.HeatCAD
        End Get
    End Property

    ''' <summary>Heat loss in spreadsheet projects: the Professional edition only.</summary>
    Public Overridable ReadOnly Property IsSpreadsheetHeatlossEnabled As Boolean
        Get
            Return IsSpreadsheetEnabled AndAlso Edition = LoopCADEditions.Professional
        End Get
    End Property

    ''' <summary>Snow melt load calculations in spreadsheet projects: the Professional edition only.</summary>
    Public Overridable ReadOnly Property IsSpreadsheetSnowMeltLoadEnabled As Boolean
        Get
            Return IsSpreadsheetEnabled AndAlso Edition = LoopCADEditions.Professional
        End Get
    End Property

    ''' <summary>The manifold assignment editor of spreadsheet projects: wherever spreadsheets are.</summary>
    Public Overridable ReadOnly Property IsSSModeManifoldAssignmentEditorEnabled As Boolean
        Get
            Return IsSpreadsheetEnabled
        End Get
    End Property

    ''' <summary>The panel circuit editor of spreadsheet projects: wherever spreadsheets are.</summary>
    Public Overridable ReadOnly Property IsSSModePanelCircuitEditorEnabled As Boolean
        Get
            Return IsSpreadsheetEnabled
        End Get
    End Property

    ''' <summary>Manual heat loss with calculated back loss needs radiant panels: every edition but HeatCAD.</summary>
    Public Overridable ReadOnly Property IsManualBacklossEnabled As Boolean
        Get
            Return Edition <> LoopCADEditions.HeatCAD
        End Get
    End Property
#End Region

#Region "Project"
    ''' <summary>Lets the user pick a water temperature control scheme; add-ons without schemes cancel.</summary>
    Public MustOverride Function SelectWaterTempControlScheme(WTControlSchemSettings As Belderio.Radiant.WaterTempControlSchemeSettings, document As Belderio.CAD.Document.CADDocument) As WaterTempControlSelectionDialogResult Implements ILoopCADAddonBase.SelectWaterTempControlScheme

    ''' <summary>Checks the project's settings against the add-on's products, mending what it can; the errors found.</summary>
    Public MustOverride Function ValidateProjectSettings(document As Belderio.CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection

    ''' <summary>Converts a project made with another maker's products to this add-on's; the errors found.</summary>
    Public MustOverride Function ConvertProjectToOEM(document As Belderio.CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection

    ''' <summary>Works out a manifold's components and body head loss.</summary>
    Public MustOverride Sub CalculateManifold(manifold As Belderio.CAD.Document.DrawingEntities.Manifold)

    ''' <summary>The maker's settings a new project starts with.</summary>
    Public MustOverride Function GetNewOEMSettings(document As Belderio.CAD.Document.CADDocument) As Belderio.Library.Storage

    ''' <summary>The note quotes show for prices in the currency currencyID.</summary>
    Public MustOverride Function GetCurrencyNoteForID(currencyID As String) As String
#End Region

#Region "Reports"
    ''' <summary>Text the add-on adds to every report's disclaimer; the generic add-on adds none.</summary>
    Public Overridable ReadOnly Property ReportDisclaimer As String
        Get
            Return String.Empty
        End Get
    End Property
#End Region

#Region "IApplicationAddOn"
    ''' <summary>The add-on's key.</summary>
    Public MustOverride ReadOnly Property ID As String Implements IApplicationAddOn.ID

    ''' <summary>
    ''' The key of the program the add-on makes, as the web services and price lists know it
    ''' (GetServiceApplicationString): HC2 for the heat loss edition, LC2 otherwise.
    ''' </summary>
    Public Overridable ReadOnly Property AppID As String Implements IApplicationAddOn.AppID
        Get
            Return If(Edition = LoopCADEditions.HeatCAD, "HC2", "LC2")
        End Get
    End Property

    ''' <summary>The program's name, from its assembly.</summary>
    Public Overridable ReadOnly Property ApplicationName As String Implements IApplicationAddOn.ApplicationName
        Get
            Return My.Application.Info.Title
        End Get
    End Property

    ''' <summary>The product, edition and version texts, from the assembly and the edition.</summary>
    Public Overridable ReadOnly Property Info As AddOnInfo Implements IApplicationAddOn.Info
        Get
            If m_Info Is Nothing Then
                Dim v As Version = My.Application.Info.Version
                m_Info = New AddOnInfo With {
                    .Title = ApplicationName,
                    .Version = v.Major.ToString(),
                    .FullVersionText = v.ToString(),
                    .Year = v.Major.ToString(),
                    .OEMID = ID}
                m_Info.CreatedUsingText = "Created using " & m_Info.Title & " " & m_Info.Version
            End If
            m_Info.SubTitle = Edition.ToString()
            Return m_Info
        End Get
    End Property

    ''' <summary>The user's settings folder of this version: application data\program\year.</summary>
    Public Overridable ReadOnly Property SettingsPath As String Implements IApplicationAddOn.SettingsPath
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), ApplicationName, Info.Year)
        End Get
    End Property

    ''' <summary>The window shown while the program starts: the program's name over its edition.</summary>
    Public Overridable ReadOnly Property SplashForm As Splash
        Get
            Return New Splash With {.Title = Info.Title & vbCrLf & Info.SubTitle, .Text = Info.Title}
        End Get
    End Property

    ''' <summary>Makes the radiant provider and the add-on's calculations.</summary>
    Protected MustOverride Sub InitProvider()

    ''' <summary>
    ''' Called once the main window exists: makes the provider and prices its catalogue from the
    ''' stored price list; with a main window, also the
    ''' start page, the settings step with the add-on's settings tabs and the design steps, shown
    ''' in that order among the window's views, the add-on's menu commands and its information tab
    ''' of the program options; the add-on's reports join the workspace's report list, and its
    ''' Excel export the Export menu.
    ''' </summary>
    Public Overridable Sub Start() Implements IApplicationAddOn.Start
        InitProvider()
        ResetComponentData()
        RemoveHandler App.AW.NewDocumentCreated, AddressOf OnNewDocumentCreated
        AddHandler App.AW.NewDocumentCreated, AddressOf OnNewDocumentCreated
        If App.AW.MainForm IsNot Nothing Then
            AddStartPage(App.AW.MainForm)
            m_SettingsStep = New SettingsStep
            AddSettingTabs(m_SettingsStep)
            App.AW.MainForm.AddView(m_SettingsStep)
            AddDesignSteps(App.AW.MainForm)
            AddMenuCommands(App.AW.MainForm.MenuSites)
            ' The add-on's information (and its price file) among the program options, once.
            If Not App.AW.OptionTabs.OfType(Of AddOnSettingsTab)().Any() Then App.AW.OptionTabs.Add(New AddOnSettingsTab)
        End If
        AddReports(App.AW.Reports)
        App.AW.FileExporters.Add(New ExcelExporterItem)
        RegisterEntityPropertyControls(App.AW)
    End Sub

    ''' <summary>Adds the start page, first of the window's views (in the part of the class that knows it).</summary>
    Partial Private Sub AddStartPage(desktop As Desktop)
    End Sub

    ''' <summary>Adds the design steps after the settings step (in the part of the class that knows them).</summary>
    Partial Private Sub AddDesignSteps(desktop As Desktop)
    End Sub

    ''' <summary>Adds the add-on's reports to the workspace's report list (in the part of the class that knows them).</summary>
    Partial Private Sub AddReports(reports As ReportCollection)
    End Sub

    ''' <summary>Adds the add-on's settings tabs (in the part of the class that knows them).</summary>
    Partial Private Sub AddSettingTabs(settingsStep As SettingsStep)
    End Sub

    ''' <summary>
    ''' When this version has no settings folder yet, copies the files of the newest earlier
    ''' version's folder (the highest year below this one's folder name) into a new one.
    ''' </summary>
    Public Overridable Sub CarryForwardSettings() Implements IApplicationAddOn.CarryForwardSettings
        Dim target As String = SettingsPath
        If Directory.Exists(target) Then Return
        Dim root As String = Path.GetDirectoryName(target)
        If Not Directory.Exists(root) Then Return
        Dim thisYear As Integer
        If Not Integer.TryParse(Path.GetFileName(target), thisYear) Then Return
        Dim source As String = Nothing
        Dim sourceYear As Integer = Integer.MinValue
        For Each folder In Directory.GetDirectories(root)
            Dim year As Integer
            If Integer.TryParse(Path.GetFileName(folder), year) AndAlso year < thisYear AndAlso year > sourceYear Then
                source = folder
                sourceYear = year
            End If
        Next
        If source Is Nothing Then Return
        For Each file In Directory.GetFiles(source, "*", SearchOption.AllDirectories)
            Dim dest As String = Path.Combine(target, file.Substring(source.Length).TrimStart(Path.DirectorySeparatorChar))
            Directory.CreateDirectory(Path.GetDirectoryName(dest))
            System.IO.File.Copy(file, dest)
        Next
    End Sub

    ''' <summary>The input templates in the units of displayTemplates.</summary>
    Public Overridable Function CreateInputTemplates(displayTemplates As UnitTemplates) As InputTemplates Implements IApplicationAddOn.CreateInputTemplates
        Dim templates As InputTemplates = Nothing
        MakeInputTemplates(displayTemplates, templates)
        If templates Is Nothing Then templates = New InputTemplates(displayTemplates)
        Return templates
    End Function

    ''' <summary>Makes the add-on's own input templates (in the part of the class that knows them).</summary>
    Partial Private Sub MakeInputTemplates(displayTemplates As UnitTemplates, ByRef templates As InputTemplates)
    End Sub
#End Region

#Region "Shared access"
    ''' <summary>The templates values are shown with.</summary>
    Public Shared ReadOnly Property UnitTemplates As UnitTemplates
        Get
            Return App.AW.MeasureDisplayTemplates
        End Get
    End Property

    ''' <summary>The running add-on's radiant product data; Nothing before it started.</summary>
    Public Shared ReadOnly Property RadiantProvider As LoopCADData
        Get
            Dim addOn = Instance()
            If addOn Is Nothing Then Return Nothing
            Return addOn.m_RadiantProvider
        End Get
    End Property

    ''' <summary>
    ''' The running add-on's heat loss methods; without includeLegacy, only those still offered for
    ''' new projects (not legacy).
    ''' </summary>
    Public Shared Function HeatlossMethods(Optional includeLegacy As Boolean = True) As HeatlossMethodCollection
        Dim result As New HeatlossMethodCollection
        Dim addOn = Instance()
        If addOn Is Nothing Then Return result
        For Each method In addOn.m_HeatlossMethods
            If includeLegacy OrElse Not method.IsLegacy Then result.Add(method)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The heat loss method with methodID; for an ID the add-on does not offer (a project made
    ''' elsewhere, or none), the manual method, or the first method when there is no manual one.
    ''' Nothing only when the add-on offers no method at all.
    ''' </summary>
    Public Shared Function SafeGetHeatlossMethod(methodID As String) As IHeatlossMethod
        Dim methods = HeatlossMethods(True)
        If methodID IsNot Nothing AndAlso methods.Contains(methodID) Then Return methods(methodID)
        If methods.Contains(Belderio.HeatLoss.Manual.Manual.MethodID) Then Return methods(Belderio.HeatLoss.Manual.Manual.MethodID)
        If methods.Count > 0 Then Return methods(0)
        Return Nothing
    End Function
#End Region

End Class
