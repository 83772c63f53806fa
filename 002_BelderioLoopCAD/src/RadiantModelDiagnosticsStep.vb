' Provides a diagnostics view step that shows only in prototype mode and fills two embedded web
' browsers with HTML reports for the current document. ShowStep shows the control and then calls
' RefreshView, which rebuilds both pages every time. RefreshView converts the document to a
' radiant model, runs the heating calculation on it, and renders report groups through
' HTMLReportRenderer. The first browser gets the model view, the CSA load results and the model
' system report. The second gets the model view again, the same CSA results and a materials list.
Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports Belderio.Units

Public Class RadiantModelDiagnosticsStep
    Implements IViewInterface

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' No help topic is supplied for this step.
    ''' </summary>
    Private ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
        Get
            Return String.Empty
        End Get
    End Property

    Public Sub HideStep() Implements IViewInterface.HideStep
        Hide()
    End Sub
    Private ReadOnly Property ID As String Implements IViewInterface.ID
        Get
            Return "RADIANTMODELDIAGNOSTICS"
        End Get
    End Property
    Private ReadOnly Property Image As Image Implements IViewInterface.Image
        Get
            Return ToolIcons.Table_32
        End Get
    End Property
    ''' <summary>
    ''' The step counts as enabled exactly while the control is visible.
    ''' </summary>
    Private ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
        Get
            Return Visible
        End Get
    End Property
    Private ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
        Get
            ' The step is visible only when the application runs in prototype mode.
            If App.AW.PrototypeMode Then Return True
            Return False
        End Get
    End Property
    Public Sub LeaveStep() Implements IViewInterface.LeaveStep

    End Sub
    Public Sub RefreshView() Implements IViewInterface.RefreshView
        ' With no open document both browsers are cleared and no model is built.
        If App.AW.CurrentDocument Is Nothing Then
            WebBrowser1.DocumentText = String.Empty
            WebBrowser2.DocumentText = String.Empty
            Exit Sub
        End If

        Dim sb1 As New Text.StringBuilder
        sb1.Append(String.Empty)

        '1. Radiant Model View
        Dim hvac As Radiant.RadiantModel.RadiantModelHVACSystem = RadiantModelConverter.ConvertToRadiantModel(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)
        Dim calc As RadiantModelHeatingCalculations = LoopCADAddOnBase.RadiantModelRadiantHeatingCalculations

        ' The heating calculation runs on hvac before any report is built from it, and every
        ' report call below takes that same hvac.
        calc.CalculateProjectHeating(hvac)
        Dim rptGroup As Units.ReportGroup = Radiant.RadiantModelView.BuildReport(hvac)
        sb1.Append(HTMLReportRenderer.Render(rptGroup))

        '2. CSA 2012 Loads and heatloss report
        Dim bld As HeatLoss.CSA2012.CSABuilding = Nothing
        ' The document's cached CSA building is used when present; otherwise the results are
        ' computed. Either source may give Nothing, and that case is handled below.
        If App.AW.CurrentDocument.Cached_CSABuilding IsNot Nothing Then
            bld = App.AW.CurrentDocument.Cached_CSABuilding
        Else
            bld = CSA2012Heatloss.GetCSAResults
        End If
        If bld IsNot Nothing Then
            ' The load result text is written first, then a line break, then the rendered CSA
            ' diagnostics report.
            sb1.Append(ExtensionMethods.BuildText(bld.LoadResult, App.AW.MeasureDisplayTemplates.HeatlossTemplate, App.AW.MeasureDisplayTemplates.AreaTemplate))
            sb1.Append("<br>")
            Dim rptGroup2 As Units.ReportGroup = HeatLoss.CSA2012.CSADiagnostics.BuildCSAReport(bld)
            sb1.Append(HTMLReportRenderer.Render(rptGroup2))
        Else
            sb1.Append("No CSA Building Found.")
        End If

        '3. Radiant Model System
        Dim rptGroup3 As Units.ReportGroup = Radiant.RadiantModel.RadiantModelReport.GenerateReport(hvac)
        sb1.Append(HTMLReportRenderer.Render(rptGroup3))

        WebBrowser1.DocumentText = sb1.ToString

        ' This second page renders rptGroup again and reuses the same bld, so both pages show
        ' identical load sections.
        Dim sb As New Text.StringBuilder()
        '4. Component Quantities
        sb.Append(HTMLReportRenderer.Render(rptGroup))

        '5. Loads
        If bld IsNot Nothing Then
            sb.Append(ExtensionMethods.BuildText(bld.LoadResult, App.AW.MeasureDisplayTemplates.HeatlossTemplate, App.AW.MeasureDisplayTemplates.AreaTemplate))
            sb.Append("<br>")
            Dim rptGroup2 As Units.ReportGroup = HeatLoss.CSA2012.CSADiagnostics.BuildCSAReport(bld)
            sb.Append(HTMLReportRenderer.Render(rptGroup2))
        Else
            sb.Append("No CSA Building Found.")
        End If

        '7. Materials List
        Dim mlProject As GenericMaterials.MLFramework.MaterialsListProject = Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)
        Dim rptGroup4 As Units.ReportGroup = GenericMaterials.MLFramework.MLReport.GenerateReport(mlProject)
        sb.Append(HTMLReportRenderer.Render(rptGroup4))

        WebBrowser2.DocumentText = sb.ToString


    End Sub

    Private Function BuildRadiantModelReport() As Units.ReportGroup

    End Function

    ''' <summary>
    ''' Lists every provider component whose package descriptor is not "EA". PriceEach is formatted
    ''' as "$0.00", so 3.5 becomes "$3.50", while PricePackage is added unformatted.
    ''' </summary>
    Private Function BuildNonEAParts() As Units.ReportTable
        Dim sb5 As New Text.StringBuilder()
        Dim nonEAPartTable As New ReportTable
        nonEAPartTable.Title = "Non 'EA' Components"
        nonEAPartTable.Header.Add("PartNumber")
        nonEAPartTable.Header.Add("DisplayGroupText")
        nonEAPartTable.Header.Add("Description")
        nonEAPartTable.Header.Add("PackageDescriptor")
        nonEAPartTable.Header.Add("PackageQuantity")
        nonEAPartTable.Header.Add("PriceEach")
        nonEAPartTable.Header.Add("PricePackage")
        nonEAPartTable.Header.Add("QuoteInPackages")
        Dim compsCol As Quotation.ComponentCollection = LoopCADAddOnBase.RadiantProvider.ComponentsData.Components
        For Each comp In compsCol
            ' ToUpper makes the comparison case-insensitive, so "ea" and "Ea" are excluded too.
            If comp.PackageDescriptor.ToUpper <> "EA" Then
                nonEAPartTable.AddRow(New Object() {comp.PartNumber, comp.DisplayGroupText, comp.Description, comp.PackageDescriptor, comp.PackageQuantity, Format(comp.PriceEach, "$0.00"), comp.PricePackage, comp.QuoteInPackages})
            End If
        Next
        Return nonEAPartTable
    End Function
    Public Sub ShowStep() Implements IViewInterface.ShowStep
        Show()
        ' Refreshing right after Show means the reports are rebuilt from the current document each
        ' time the step opens.
        RefreshView()
    End Sub
    Private ReadOnly Property Title As String Implements IViewInterface.Title
        Get
            Return "Radiant Model Diagnostics"
        End Get
    End Property
    Private ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            ' Each call returns a new, empty palette collection, so the step adds no tool
            ' palettes.
            Return New ToolPaletteCollection
        End Get
    End Property
    ''' <summary>
    ''' The step always reports itself as not valid.
    ''' </summary>
    Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
        Return False
    End Function

    Private ReadOnly Property IViewInterface_Control As Control Implements IViewInterface.Control
        Get
            ' The step's own control is the view that gets hosted.
            Return Me
        End Get
    End Property
End Class
