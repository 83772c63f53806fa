Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.Radiant
Imports Belderio.Quotation
Imports Belderio.LoopCAD.Configuration
Imports Belderio.LoopCAD.PropertyControls

' The part of the add-on base that needs the program's calculation classes.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Fields"
    ''' <summary>The radiant calculations; set by InitProvider.</summary>
    Protected m_RadiantCalculations As RadiantCalculations
    Private m_QuoteReportOptions As New QuoteReportOptions
    Private Shared s_ManifoldCalculator As RadiantModel.ManifoldCalculator
    Private Shared s_RadiantModelHeatingCalculations As RadiantModelHeatingCalculations
#End Region

#Region "Shared access"

    ''' <summary>The running add-on's radiant calculations.</summary>
    Public Shared ReadOnly Property RadiantCalculations As RadiantCalculations
        Get
            Return Instance().m_RadiantCalculations
        End Get
    End Property


    ''' <summary>Recalculates the whole current project.</summary>
    Public Shared Sub FullCalculation()
        RadiantCalculations.FullCalculation()
    End Sub

    ''' <summary>The manifold calculation of the radiant model.</summary>
    Public Shared ReadOnly Property RadiantModelLoopCADCalculations As RadiantModel.ManifoldCalculator
        Get
            If s_ManifoldCalculator Is Nothing Then s_ManifoldCalculator = New RadiantModel.ManifoldCalculator
            Return s_ManifoldCalculator
        End Get
    End Property

    ''' <summary>The heating calculation of the radiant model.</summary>
    Public Shared ReadOnly Property RadiantModelRadiantHeatingCalculations As RadiantModelHeatingCalculations
        Get
            If s_RadiantModelHeatingCalculations Is Nothing Then s_RadiantModelHeatingCalculations = New RadiantModelHeatingCalculations
            Return s_RadiantModelHeatingCalculations
        End Get
    End Property
#End Region

#Region "Add-on data"

    ''' <summary>The product components of the radiant provider.</summary>
    Public ReadOnly Property ComponentData As Object Implements IMaterialsList.ComponentData
        Get
            Return m_RadiantProvider.ComponentsData
        End Get
    End Property


    ''' <summary>The options of the quote reports.</summary>
    Public ReadOnly Property QuoteReportOptions As QuoteReportOptions
        Get
            Return m_QuoteReportOptions
        End Get
    End Property


    ''' <summary>The templates filter of the add-on's maker.</summary>
    Public ReadOnly Property OEMTemplateFilter As ProjectTemplates.IProjectTemplateOEMfilter
        Get
            Return New ProjectTemplates.DefaultOEMTemplateFilter
        End Get
    End Property

    ''' <summary>The template values the add-on's maker sets over every template.</summary>
    Public MustOverride ReadOnly Property ProjectTemplateOverrides As ProjectTemplates.ProjectTemplateOverride()

    ''' <summary>The supply/return defaults of a new project.</summary>
    Public MustOverride Function GetSupplyReturnDefaults() As Belderio.CAD.Document.SupplyReturn.SupplyReturnDefaults

#End Region

#Region "Materials list"
    ''' <summary>Makes the materials list of the current document.</summary>
    Protected MustOverride Function DoMaterialsListCalculation() As MaterialsCalculationResult

    ''' <summary>
    ''' Makes the materials list of the current document, reporting progress (percent, text) to
    ''' reportProgress while it runs.
    ''' </summary>
    Public Function CalculateMaterialsList(reportProgress As Action(Of Integer, String)) As MaterialsCalculationResult
        m_ReportProgressDelegate = reportProgress
        Try
            Return DoMaterialsListCalculation()
        Finally
            m_ReportProgressDelegate = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The workspace's call: the materials list of the current document, without progress,
    ''' becomes its quotation's products, supply/return stock and coil mapping.
    ''' </summary>
    Private Sub RunMaterialsList(document As CADDocument)
        Dim result = CalculateMaterialsList(Nothing)
        document.Quotation.SelectedProducts = result.Products
        document.Quotation.SupplyReturnStock = result.SupplyReturnStock
        document.Quotation.StockMappingResult = result.CoilMappingSolution
        document.Quotation.IsDirty = False
    End Sub
#End Region

#Region "Settings tabs"
    ''' <summary>
    ''' The project settings tabs, each shown only where it applies (the tab decides for the
    ''' document and its heat loss method), then the program's options.
    ''' </summary>
    Private Sub AddSettingTabs(settingsStep As SettingsStep)
        settingsStep.AddSettingTab(Function() New DesignSettingsControl)
        settingsStep.AddSettingTab(Function() New DesignConditionsSettingsControl)
        settingsStep.AddSettingTab(Function() New ConstructionSettingsControl)
        settingsStep.AddSettingTab(Function() New InfiltrationSettingsControl)
        settingsStep.AddSettingTab(Function() New MJInternalLoadsSettings)
        settingsStep.AddSettingTab(Function() New CSAInternalLoadsControl)
        settingsStep.AddSettingTab(Function() New MJHotWaterPipesSettings)
        settingsStep.AddSettingTab(Function() New RadiantSettingsControl)
        settingsStep.AddSettingTab(Function() New RadiantCoolingSettingsControl)
        settingsStep.AddSettingTab(Function() New SnowMeltSettingsControl)
        settingsStep.AddSettingTab(Function() New FloorplansControl)
        settingsStep.AddSettingTab(Function() New ManualDFittingSettingsControl)
        settingsStep.AddSettingTab(Function() New MJDuctloadSettings)
        settingsStep.AddSettingTab(Function() New UnitOptionsControl)
        settingsStep.AddSettingTab(Function() New OtherOptionsControl)
    End Sub
#End Region

#Region "Documents"

    ''' <summary>All radiant calculations when full, else the quick update.</summary>
    Private Sub UpdateCalculations(document As CADDocument, full As Boolean)
        If full Then
            RadiantCalculations.FullCalculation()
        Else
            RadiantCalculations.QuickUpdate()
        End If
    End Sub
#End Region

End Class
