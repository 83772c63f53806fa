' Builds a landscape snow-melt design report from a materials list project and its CAD document.
' The constructor copies the project's snow-melt areas into a name-sorted collection and binds
' that collection as the data source. The group header then fills a design summary subreport. Each
' detail band lays out three side-by-side item tables for the area picked by a running index. The
' footer adds a manifold summary and, for full designs, tubing circuit details. The index, the
' sorted collection and the project fields are shared by the Format handlers, which must run after
' construction and in row order.
Imports Belderio.HeatLoss
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD
Imports Belderio.Reports
Imports Belderio.Units
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Duct.Extensions
Imports Belderio.HeatLoss.Extensions
Imports Belderio.Quotation.Extensions
Imports Belderio.Library
Imports DataDynamics.ActiveReports

''' <summary>
''' Landscape report with one detail band per snow-melt area, between a design summary header and a
''' manifold and tubing footer.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class MLSnowmeltDesignReport

    Inherits MasterReportLandscape

    ''' <summary>
    ''' Only the base class releases anything here; the disposing branch adds no cleanup of its own.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then

        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MLSnowmeltDesignReport))
        Me.SnowmeltDetails = New DataDynamics.ActiveReports.Detail()
        Me.SnowmeltNameLabel = New DataDynamics.ActiveReports.Label()
        Me.SubReport1 = New DataDynamics.ActiveReports.SubReport()
        Me.SubReport2 = New DataDynamics.ActiveReports.SubReport()
        Me.SubReport3 = New DataDynamics.ActiveReports.SubReport()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        Me.DesignSummaryGroupHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.ReportHeaderSummaryLabel = New DataDynamics.ActiveReports.Label()
        Me.DesignSummaryReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.Line2 = New DataDynamics.ActiveReports.Line()
        Me.ManifoldAndTubingGroupFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.ManifoldSummaryReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        Me.TubingCircuitDetailsReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.SnowmeltNameLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportHeaderSummaryLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'SnowmeltDetails
        '
        Me.SnowmeltDetails.ColumnSpacing = 0!
        Me.SnowmeltDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.SnowmeltNameLabel, Me.SubReport1, Me.SubReport2, Me.SubReport3, Me.Line1})
        Me.SnowmeltDetails.Height = 0.875!
        Me.SnowmeltDetails.KeepTogether = True
        Me.SnowmeltDetails.Name = "SnowmeltDetails"
        '
        'SnowmeltNameLabel
        '
        Me.SnowmeltNameLabel.Height = 0.1875!
        Me.SnowmeltNameLabel.HyperLink = Nothing
        Me.SnowmeltNameLabel.Left = 0!
        Me.SnowmeltNameLabel.Name = "SnowmeltNameLabel"
        Me.SnowmeltNameLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.SnowmeltNameLabel.Text = "SnowmeltNameLabel"
        Me.SnowmeltNameLabel.Top = 0.0625!
        Me.SnowmeltNameLabel.Width = 4.625!
        '
        'SubReport1
        '
        Me.SubReport1.CloseBorder = False
        Me.SubReport1.Height = 0.25!
        Me.SubReport1.Left = 0.375!
        Me.SubReport1.Name = "SubReport1"
        Me.SubReport1.Report = Nothing
        Me.SubReport1.ReportName = "DesignSummaryReport"
        Me.SubReport1.Top = 0.375!
        Me.SubReport1.Width = 3.125!
        '
        'SubReport2
        '
        Me.SubReport2.CloseBorder = False
        Me.SubReport2.Height = 0.25!
        Me.SubReport2.Left = 3.59375!
        Me.SubReport2.Name = "SubReport2"
        Me.SubReport2.Report = Nothing
        Me.SubReport2.ReportName = "DesignSummaryReport"
        Me.SubReport2.Top = 0.375!
        Me.SubReport2.Width = 3.125!
        '
        'SubReport3
        '
        Me.SubReport3.CloseBorder = False
        Me.SubReport3.Height = 0.25!
        Me.SubReport3.Left = 6.8125!
        Me.SubReport3.Name = "SubReport3"
        Me.SubReport3.Report = Nothing
        Me.SubReport3.ReportName = "DesignSummaryReport"
        Me.SubReport3.Top = 0.375!
        Me.SubReport3.Width = 3.125!
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0.375!
        Me.Line1.LineWeight = 1!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.3125!
        Me.Line1.Width = 9.625!
        Me.Line1.X1 = 10.0!
        Me.Line1.X2 = 0.375!
        Me.Line1.Y1 = 0.3125!
        Me.Line1.Y2 = 0.3125!
        '
        'DesignSummaryGroupHeader
        '
        Me.DesignSummaryGroupHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ReportHeaderSummaryLabel, Me.DesignSummaryReport, Me.Label1, Me.Line2})
        Me.DesignSummaryGroupHeader.Height = 1.020833!
        Me.DesignSummaryGroupHeader.Name = "DesignSummaryGroupHeader"
        '
        'ReportHeaderSummaryLabel
        '
        Me.ReportHeaderSummaryLabel.Height = 0.25!
        Me.ReportHeaderSummaryLabel.HyperLink = Nothing
        Me.ReportHeaderSummaryLabel.Left = 0!
        Me.ReportHeaderSummaryLabel.Name = "ReportHeaderSummaryLabel"
        Me.ReportHeaderSummaryLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.ReportHeaderSummaryLabel.Text = "Design Conditions and Summary"
        Me.ReportHeaderSummaryLabel.Top = 0.03!
        Me.ReportHeaderSummaryLabel.Width = 4.625!
        '
        'DesignSummaryReport
        '
        Me.DesignSummaryReport.CloseBorder = False
        Me.DesignSummaryReport.Height = 0.25!
        Me.DesignSummaryReport.Left = 0!
        Me.DesignSummaryReport.Name = "DesignSummaryReport"
        Me.DesignSummaryReport.Report = Nothing
        Me.DesignSummaryReport.ReportName = "DesignSummaryReport"
        Me.DesignSummaryReport.Top = 0.28!
        Me.DesignSummaryReport.Width = 9.9375!
        '
        'Label1
        '
        Me.Label1.Height = 0.25!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Snow Melt System Design"
        Me.Label1.Top = 0.78!
        Me.Label1.Width = 4.625!
        '
        'Line2
        '
        Me.Line2.Height = 0!
        Me.Line2.Left = 0!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.5925!
        Me.Line2.Width = 10.0!
        Me.Line2.X1 = 10.0!
        Me.Line2.X2 = 0!
        Me.Line2.Y1 = 0.5925!
        Me.Line2.Y2 = 0.5925!
        '
        'ManifoldAndTubingGroupFooter
        '
        Me.ManifoldAndTubingGroupFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ManifoldSummaryReport, Me.Label2, Me.TubingCircuitDetailsReport})
        Me.ManifoldAndTubingGroupFooter.Height = 1.125!
        Me.ManifoldAndTubingGroupFooter.KeepTogether = True
        Me.ManifoldAndTubingGroupFooter.Name = "ManifoldAndTubingGroupFooter"
        '
        'ManifoldSummaryReport
        '
        Me.ManifoldSummaryReport.CloseBorder = False
        Me.ManifoldSummaryReport.Height = 0.25!
        Me.ManifoldSummaryReport.Left = 0!
        Me.ManifoldSummaryReport.Name = "ManifoldSummaryReport"
        Me.ManifoldSummaryReport.Report = Nothing
        Me.ManifoldSummaryReport.ReportName = "ManifoldSummaryReport"
        Me.ManifoldSummaryReport.Top = 0.375!
        Me.ManifoldSummaryReport.Width = 9.9375!
        '
        'Label2
        '
        Me.Label2.Height = 0.25!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Manifold Summary"
        Me.Label2.Top = 0.125!
        Me.Label2.Width = 4.625!
        '
        'TubingCircuitDetailsReport
        '
        Me.TubingCircuitDetailsReport.CloseBorder = False
        Me.TubingCircuitDetailsReport.Height = 0.25!
        Me.TubingCircuitDetailsReport.Left = 0!
        Me.TubingCircuitDetailsReport.Name = "TubingCircuitDetailsReport"
        Me.TubingCircuitDetailsReport.Report = Nothing
        Me.TubingCircuitDetailsReport.ReportName = "TubingCircuitDetailsReport"
        Me.TubingCircuitDetailsReport.Top = 0.75!
        Me.TubingCircuitDetailsReport.Width = 9.9375!
        '
        'MLSnowmeltDesignReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.DesignSummaryGroupHeader)
        Me.Sections.Add(Me.SnowmeltDetails)
        Me.Sections.Add(Me.ManifoldAndTubingGroupFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal" & _
                    "; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.SnowmeltNameLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportHeaderSummaryLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    ''' <summary>
    ''' The detail band repeats once for each row of the bound collection, and KeepTogether keeps
    ''' one area's name and tables on the same page.
    ''' </summary>
    Private WithEvents SnowmeltDetails As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    ''' <summary>
    ''' The group header's title, rule and heading are fixed in the designer; only
    ''' DesignSummaryReport gets its report at format time.
    ''' </summary>
    Friend WithEvents DesignSummaryGroupHeader As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents ReportHeaderSummaryLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents DesignSummaryReport As DataDynamics.ActiveReports.SubReport
    ''' <summary>
    ''' The footer keeps the manifold heading, manifold summary and circuit details together on one
    ''' page.
    ''' </summary>
    Friend WithEvents ManifoldAndTubingGroupFooter As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents ManifoldSummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents TubingCircuitDetailsReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SnowmeltNameLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The three detail subreports sit at left 0.375, 3.59375 and 6.8125, each 3.125 wide, so the
    ''' last one ends at 9.9375 with a 0.09375 gap between neighbours. Their designer ReportName is
    ''' replaced on every detail format.
    ''' </summary>
    Friend WithEvents SubReport1 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SubReport2 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SubReport3 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line2 As DataDynamics.ActiveReports.Line


    ''' <summary>
    ''' This is the position in the sorted collection of the row being formatted; it starts at 0 and
    ''' grows by one per detail Format call.
    ''' </summary>
    Dim _currentSnowMeltAreaIndex As Integer
    ''' <summary>
    ''' This sorted copy is both the data source and the list that CurrentSnowMelt indexes.
    ''' </summary>
    Dim _mlradiantAreaCollection As MLRadiantAreaCollection
    ''' <summary>
    ''' This project supplies the snow-melt areas, the DrawingOnly setting, and the input for the
    ''' header, manifold and circuit subreports.
    ''' </summary>
    Dim _materialsListProject As MaterialsListProject

    ''' <summary>
    ''' The project's snow-melt areas are copied into a separate collection, which is then sorted by
    ''' name and bound as the data source.
    ''' </summary>
    Public Sub New(mlp As MaterialsListProject, proj As CADDocument)
        ' The CAD document goes to the base report; later code reads RadiantQuickDesign and passes
        ' the header report the document through Project.
        MyBase.New(proj)
        _materialsListProject = mlp
        _mlradiantAreaCollection = New MLRadiantAreaCollection()
        ' Because the areas are added to a new collection, the sort below leaves the order of the
        ' project's own SnowMeltAreas untouched.
        For Each mlZoneArea As MLRadiantArea In _materialsListProject.SnowMeltAreas
            _mlradiantAreaCollection.Add(mlZoneArea)
        Next
        ' Sorting happens before the collection is bound as DataSource, so the row order and the
        ' index used by CurrentSnowMelt see the same name-sorted sequence.
        Belderio.Library.SortAlphaNum.SortByAlphaNum(_mlradiantAreaCollection, "Name")
        InitializeComponent()
        ' The subtitle is set to an empty string, so only the title names the report.
        ReportTitle = "Snow Melt System Design Report"
        ReportSubTitle = ""
        ' The index starts at the first sorted area before the report is bound.
        _currentSnowMeltAreaIndex = 0
        ' The data source and CurrentSnowMelt share this one collection; replacing either one
        ' alone would misalign the rows and the areas shown.
        Me.DataSource = _mlradiantAreaCollection
    End Sub


    ''' <summary>
    ''' Three table builders consult this flag: the area settings rows, the supply temperature row
    ''' and the whole design summary table.
    ''' </summary>
    Private ReadOnly Property ShowCalculations As Boolean
        Get
            ' Drawing-only projects suppress every calculated row in this report.
            Return Not _materialsListProject.Settings.DrawingOnly
        End Get
    End Property

    ''' <summary>
    ''' A new header report is built each time the group header formats, so it reflects the project
    ''' as it stands at that moment.
    ''' </summary>
    Private Sub DesignSummaryGroupHeader_Format(sender As Object, e As EventArgs) Handles DesignSummaryGroupHeader.Format
        DesignSummaryReport.Report = CreateDesignSummaryReport(_materialsListProject)
    End Sub

    Private ReadOnly Property CurrentSnowMelt As MLRadiantArea
        Get
            ' With no snow-melt areas this returns Nothing, so the detail band leaves its label
            ' and subreports unfilled.
            If _mlradiantAreaCollection.Count > 0 Then Return _mlradiantAreaCollection(_currentSnowMeltAreaIndex) Else Return Nothing
        End Get
    End Property

    Private Sub SnowmeltDetails_Format(sender As Object, e As EventArgs) Handles SnowmeltDetails.Format
        If CurrentSnowMelt IsNot Nothing Then
            ' Holding the area in a local makes the name and all three tables use the same area,
            ' before the index moves on.
            Dim m As MLRadiantArea = CurrentSnowMelt

            SnowmeltNameLabel.Text = m.Name
            SubReport1.Report = CreateAreaTable(m)
            SubReport2.Report = CreateHeatLossTable(m)
            SubReport3.Report = CreateSnowMeltDesignSummary(m)
        End If
        ' The index advances once per detail Format call, even when no area is returned.
        ' CurrentSnowMelt reads by this index, so it stays in step with the data source only while
        ' each area's detail band is formatted exactly once and in order.
        _currentSnowMeltAreaIndex += 1
    End Sub


    ''' <summary>
    ''' A new manifold summary is built on every footer format, while the circuit details report is
    ''' only assigned when the project is not a quick design.
    ''' </summary>
    Private Sub ManifoldAndTubingGroupFooter_Format(sender As Object, e As EventArgs) Handles ManifoldAndTubingGroupFooter.Format
        ManifoldSummaryReport.Report = CreateManifoldSummaryReport(_materialsListProject)
        ' Circuit details appear only for full designs; in a quick design this subreport stays
        ' without a report.
        If Not Project.RadiantQuickDesign Then
            TubingCircuitDetailsReport.Report = CreateTubingCircuitDetailsReport()
        End If
    End Sub


    ''' <summary>
    ''' The header report is built from the materials list field and the CAD document, with its
    ''' tubing section switched on.
    ''' </summary>
    Private Function CreateDesignSummaryReport(mlProject As MaterialsListProject) As MLHeatingSystemHeaderReport
        Dim r As New MLHeatingSystemHeaderReport(_materialsListProject, Project)
        ' The header includes tubing information in this report.
        r.ShowTubingInformation = True
        Return r

    End Function

    ''' <summary>
    ''' The column widths 1.3 + 1.1 + 0.5 total 2.9 inches, which fits inside the 3.125-inch
    ''' SubReport1. This is the only table passed through FormatTableReport before its rows are
    ''' added.
    ''' </summary>
    Private Function CreateAreaTable(area As MLRadiantArea) As ActiveReport
        Dim report As ItemTableReport =
            New ItemTableReport(c1Width:=1.3F, c2Width:=1.1F, c3Width:=0.5F)
        report = ReportFunctions.FormatTableReport(report)

        ' Each table builder creates its own summary for the area and reads its display values
        ' from it.
        Dim x As MLSnowmeltAreaSummary = New MLSnowmeltAreaSummary(area)

        With report
            .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
            ' Each row takes a label, a value and a display template; an empty string means the
            ' value is shown without a template.
            .ReportItems.AddNew("Total Area:", x.TotalArea,
                                LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            .ReportItems.AddNew("Heated Area:", x.HeatedArea,
                                LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            .ReportItems.AddNew("Construction:", x.Construction, "")
            .ReportItems.AddNew("Slab Thickness:", x.SlabDepth,
                                LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate)

            Dim insulationLayer As BuildingLayer = Nothing


            ' The insulation layer is matched by its name; an area without one shows "n/a" instead
            ' of an R-value.
            insulationLayer = area.PanelStructure.PanelAssembly.Layers.FindLayerByName("Insulation")

            If insulationLayer IsNot Nothing Then
                .ReportItems.AddNew("Insulation Rv:",
                               insulationLayer.Rv, Belderio.CAD.Application.App.AW.MeasureDisplayTemplates.RValueTemplate)
            Else
                .ReportItems.AddNew("Insulation Rv:", "n/a", "")
            End If

            ' Every area given here must be an MLSnowMeltArea; the implicit conversion throws if
            ' it is some other MLRadiantArea.
            Dim mllSn As MLSnowMeltArea = area
            ' Calculated settings rows appear only for computed loads; a user-specified load has
            ' no settings to show, and drawing-only projects hide them.
            If Not mllSn.IsManualLoad And ShowCalculations Then
                ' Each setting becomes a row labelled with its name plus a colon, and its Suffix
                ' is passed as the template argument.
                For Each item In x.Settings
                    .ReportItems.AddNew(item.Name & ":", item.Value, item.Suffix)
                Next
            End If

        End With

        ' GenerateReport turns the collected rows into the ActiveReport that the detail band
        ' assigns to its subreport.
        Return report.GenerateReport()
    End Function

    Private Function CreateHeatLossTable(area As MLRadiantArea) As ActiveReport
        ' The column widths 1.1 + 1.3 + 0.3 total 2.7 inches, within the 3.125-inch SubReport2.
        ' The tubing and circuit rows always appear.
        Dim report As ItemTableReport = New ItemTableReport(c1Width:=1.1F, c2Width:=1.3F, c3Width:=0.3F)
        Dim x As MLSnowmeltAreaSummary = New MLSnowmeltAreaSummary(area)

        With report
            .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
            .ReportItems.AddNew("Tubing:", x.Tubing, "")
            .ReportItems.AddNew("Total Circuits:", x.TotalCircuits, "")
            .ReportItems.AddNew("Avg. Circuit Length: ", x.AvgCircuitLength,
                                LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            .ReportItems.AddNew("Total Length in panel:", x.TotalLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            .ReportItems.AddNew("Avg. Tube Spacing:", x.AvgTubeSpacing,
                                LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
            ' The continuation line still belongs to this single-line If, so the template argument
            ' is only used when the row is added.
            If ShowCalculations Then .ReportItems.AddNew("Min Supply Temp:", x.SuppyWaterTemp,
                                LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
        End With

        Return report.GenerateReport()
    End Function

    Private Function CreateSnowMeltDesignSummary(area As MLRadiantArea) As ActiveReport
        ' The column widths 1.2 + 0.8 + 1.0 total 3.0 inches, within the 3.125-inch SubReport3.
        ' The table's font is only set when calculations are shown.
        Dim report As ItemTableReport = New ItemTableReport(c1Width:=1.2F, c2Width:=0.8F, c3Width:=1.0F)
        Dim x As MLSnowmeltAreaSummary = New MLSnowmeltAreaSummary(area)
        ' When calculations are hidden, an empty table is still generated, so the third column
        ' keeps its place.
        If ShowCalculations Then
            With report
                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
                .ReportItems.AddNew("Design Load:", x.DesignLoad,
                                LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Downward Loss:", x.DownwardLoss,
                                LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)

                ' The same MLSnowMeltArea conversion rule applies here.
                Dim mllSn As MLSnowMeltArea = area


                ' A manual load is labelled as user specified so it is not read as a calculated
                ' value.
                If mllSn.IsManualLoad Then
                    .ReportItems.AddNew("Total Heat Load:" & vbNewLine & "(User Specified Load)", x.TotalHeatLoad,
                               LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                Else
                    .ReportItems.AddNew("Total Heat Load:", x.TotalHeatLoad,
                               LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                End If


                ' Actual output is listed only when it is set, above zero, and under 90% of the
                ' design load. For a 10,000 design load, 8,500 is shown and 9,500 is not.
                If (area.Heating_ActualPanelOutput IsNot Nothing AndAlso
                    area.Heating_ActualPanelOutput > UnitPower.Zero) AndAlso
                area.Heating_ActualPanelOutput < x.DesignLoad * 0.9 Then
                    ' A blank row separates the actual output from the load rows above it.
                    .ReportItems.AddBlankRow()
                    .ReportItems.AddNew("Actual Output:", area.Heating_ActualPanelOutput,
                               LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)

                End If
            End With
        End If

        Return report.GenerateReport()
    End Function

    Private Function CreateManifoldSummaryReport(mlProject As MaterialsListProject) As MLSnowmeltManifoldSummaryReport
        ' A new manifold summary report is created on each call from the project passed in.
        Return New MLSnowmeltManifoldSummaryReport(mlProject)
    End Function

    Private Function CreateTubingCircuitDetailsReport() As MLTubingCircuitDetailsReport
        ' The circuit details report reads the same materials list project as the rest of this
        ' report.
        Return New MLTubingCircuitDetailsReport(_materialsListProject)
    End Function

End Class
