<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HeatlossDetailedReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Friend WithEvents HeatlossDetailedGroupFooter As DataDynamics.ActiveReports.GroupFooter

    Friend WithEvents ConstructionLegendLabel As DataDynamics.ActiveReports.Label

    Friend WithEvents ConstructionLegendSubreport As DataDynamics.ActiveReports.SubReport

    Friend WithEvents ReportHeaderSummaryLabel As DataDynamics.ActiveReports.Label

    Friend WithEvents LoadCalculationSummaryReport As DataDynamics.ActiveReports.SubReport

    Friend WithEvents Line4 As DataDynamics.ActiveReports.Line

    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label

    Friend WithEvents ProjectSummarySubReport As DataDynamics.ActiveReports.SubReport

    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label

    Friend WithEvents LevelLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents HeatLossDetailRoomSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    Friend WithEvents CSAConstructionLegendSubreport As DataDynamics.ActiveReports.SubReport
    Private WithEvents DesignLocationSubReport As DataDynamics.ActiveReports.SubReport

    Protected Overrides Sub Dispose(disposing As Boolean)
        If Not disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents HeatLossDetails As DataDynamics.ActiveReports.Detail

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(HeatlossDetailedReport))
        Me.HeatLossDetails = New DataDynamics.ActiveReports.Detail()
        Me.LevelLabel = New DataDynamics.ActiveReports.Label()
        Me.HeatLossDetailRoomSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        Me.HeatlossDetailedGroupHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.ReportHeaderSummaryLabel = New DataDynamics.ActiveReports.Label()
        Me.LoadCalculationSummaryReport = New DataDynamics.ActiveReports.SubReport()
        Me.Line4 = New DataDynamics.ActiveReports.Line()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.ProjectSummarySubReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        Me.HeatlossDetailedGroupFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.ConstructionLegendLabel = New DataDynamics.ActiveReports.Label()
        Me.ConstructionLegendSubreport = New DataDynamics.ActiveReports.SubReport()
        Me.CSAConstructionLegendSubreport = New DataDynamics.ActiveReports.SubReport()
        Me.DesignLocationSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.LevelLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportHeaderSummaryLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConstructionLegendLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'HeatLossDetails
        '
        Me.HeatLossDetails.ColumnSpacing = 0.0!
        Me.HeatLossDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.LevelLabel, Me.HeatLossDetailRoomSubReport, Me.Line1})
        Me.HeatLossDetails.Height = 0.625!
        Me.HeatLossDetails.KeepTogether = True
        Me.HeatLossDetails.Name = "HeatLossDetails"
        '
        'LevelLabel
        '
        Me.LevelLabel.DataField = "Name"
        Me.LevelLabel.Height = 0.15!
        Me.LevelLabel.HyperLink = Nothing
        Me.LevelLabel.Left = 0.0!
        Me.LevelLabel.Name = "LevelLabel"
        Me.LevelLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.LevelLabel.Text = "LevelLabel"
        Me.LevelLabel.Top = 0.0625!
        Me.LevelLabel.Width = 4.625!
        '
        'HeatLossDetailRoomSubReport
        '
        Me.HeatLossDetailRoomSubReport.CloseBorder = False
        Me.HeatLossDetailRoomSubReport.Height = 0.25!
        Me.HeatLossDetailRoomSubReport.Left = 0.5625!
        Me.HeatLossDetailRoomSubReport.Name = "HeatLossDetailRoomSubReport"
        Me.HeatLossDetailRoomSubReport.Report = Nothing
        Me.HeatLossDetailRoomSubReport.ReportName = "HeatLossDetailRoomSubReport"
        Me.HeatLossDetailRoomSubReport.Top = 0.3125!
        Me.HeatLossDetailRoomSubReport.Width = 9.375!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.25!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 10.0!
        Me.Line1.X2 = 0.0!
        Me.Line1.Y1 = 0.25!
        Me.Line1.Y2 = 0.25!
        '
        'HeatlossDetailedGroupHeader
        '
        Me.HeatlossDetailedGroupHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ReportHeaderSummaryLabel, Me.LoadCalculationSummaryReport, Me.Line4, Me.Label1, Me.ProjectSummarySubReport, Me.Label2})
        Me.HeatlossDetailedGroupHeader.Height = 1.552083!
        Me.HeatlossDetailedGroupHeader.Name = "HeatlossDetailedGroupHeader"
        '
        'ReportHeaderSummaryLabel
        '
        Me.ReportHeaderSummaryLabel.Height = 0.25!
        Me.ReportHeaderSummaryLabel.HyperLink = Nothing
        Me.ReportHeaderSummaryLabel.Left = 0.0!
        Me.ReportHeaderSummaryLabel.Name = "ReportHeaderSummaryLabel"
        Me.ReportHeaderSummaryLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.ReportHeaderSummaryLabel.Text = "Load Calculation Summary"
        Me.ReportHeaderSummaryLabel.Top = 0.07300001!
        Me.ReportHeaderSummaryLabel.Width = 4.625!
        '
        'LoadCalculationSummaryReport
        '
        Me.LoadCalculationSummaryReport.CloseBorder = False
        Me.LoadCalculationSummaryReport.Height = 0.25!
        Me.LoadCalculationSummaryReport.Left = 0.0!
        Me.LoadCalculationSummaryReport.Name = "LoadCalculationSummaryReport"
        Me.LoadCalculationSummaryReport.Report = Nothing
        Me.LoadCalculationSummaryReport.ReportName = "LoadCalculationSummaryReport"
        Me.LoadCalculationSummaryReport.Top = 0.323!
        Me.LoadCalculationSummaryReport.Width = 9.95!
        '
        'Line4
        '
        Me.Line4.Height = 0.0!
        Me.Line4.Left = 0.0!
        Me.Line4.LineWeight = 1.0!
        Me.Line4.Name = "Line4"
        Me.Line4.Top = 0.698!
        Me.Line4.Width = 10.0!
        Me.Line4.X1 = 10.0!
        Me.Line4.X2 = 0.0!
        Me.Line4.Y1 = 0.698!
        Me.Line4.Y2 = 0.698!
        '
        'Label1
        '
        Me.Label1.Height = 0.25!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Load Calculation Data"
        Me.Label1.Top = 0.7820001!
        Me.Label1.Width = 4.625!
        '
        'ProjectSummarySubReport
        '
        Me.ProjectSummarySubReport.CloseBorder = False
        Me.ProjectSummarySubReport.Height = 0.25!
        Me.ProjectSummarySubReport.Left = 0.0!
        Me.ProjectSummarySubReport.Name = "ProjectSummarySubReport"
        Me.ProjectSummarySubReport.Report = Nothing
        Me.ProjectSummarySubReport.ReportName = "ProjectSummarySubReport"
        Me.ProjectSummarySubReport.Top = 1.2195!
        Me.ProjectSummarySubReport.Width = 9.95!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.0!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Project Summary"
        Me.Label2.Top = 1.032!
        Me.Label2.Width = 4.625!
        '
        'HeatlossDetailedGroupFooter
        '
        Me.HeatlossDetailedGroupFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ConstructionLegendLabel, Me.ConstructionLegendSubreport, Me.CSAConstructionLegendSubreport, Me.DesignLocationSubReport})
        Me.HeatlossDetailedGroupFooter.Height = 1.270833!
        Me.HeatlossDetailedGroupFooter.KeepTogether = True
        Me.HeatlossDetailedGroupFooter.Name = "HeatlossDetailedGroupFooter"
        '
        'ConstructionLegendLabel
        '
        Me.ConstructionLegendLabel.Height = 0.25!
        Me.ConstructionLegendLabel.HyperLink = Nothing
        Me.ConstructionLegendLabel.Left = 0.0!
        Me.ConstructionLegendLabel.Name = "ConstructionLegendLabel"
        Me.ConstructionLegendLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.ConstructionLegendLabel.Text = "Construction Legend"
        Me.ConstructionLegendLabel.Top = 0.15!
        Me.ConstructionLegendLabel.Width = 4.625!
        '
        'ConstructionLegendSubreport
        '
        Me.ConstructionLegendSubreport.CloseBorder = False
        Me.ConstructionLegendSubreport.Height = 0.1665002!
        Me.ConstructionLegendSubreport.Left = 0.0!
        Me.ConstructionLegendSubreport.Name = "ConstructionLegendSubreport"
        Me.ConstructionLegendSubreport.Report = Nothing
        Me.ConstructionLegendSubreport.ReportName = "ConstructionLegendSubreport"
        Me.ConstructionLegendSubreport.Top = 0.3999999!
        Me.ConstructionLegendSubreport.Width = 9.95!
        '
        'CSAConstructionLegendSubreport
        '
        Me.CSAConstructionLegendSubreport.CloseBorder = False
        Me.CSAConstructionLegendSubreport.Height = 0.1665002!
        Me.CSAConstructionLegendSubreport.Left = 0.0!
        Me.CSAConstructionLegendSubreport.Name = "CSAConstructionLegendSubreport"
        Me.CSAConstructionLegendSubreport.Report = Nothing
        Me.CSAConstructionLegendSubreport.ReportName = "CSAConstructionLegendSubreport"
        Me.CSAConstructionLegendSubreport.Top = 0.6839374!
        Me.CSAConstructionLegendSubreport.Width = 9.95!
        '
        'DesignLocationSubReport
        '
        Me.DesignLocationSubReport.CloseBorder = False
        Me.DesignLocationSubReport.Height = 0.1665002!
        Me.DesignLocationSubReport.Left = 0.0!
        Me.DesignLocationSubReport.Name = "DesignLocationSubReport"
        Me.DesignLocationSubReport.Report = Nothing
        Me.DesignLocationSubReport.ReportName = "FloorplanLevels"
        Me.DesignLocationSubReport.Top = 0.9678748!
        Me.DesignLocationSubReport.Width = 9.95!
        '
        'HeatlossDetailedReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.HeatlossDetailedGroupHeader)
        Me.Sections.Add(Me.HeatLossDetails)
        Me.Sections.Add(Me.HeatlossDetailedGroupFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight" & _
            ": normal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.LevelLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportHeaderSummaryLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConstructionLegendLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents HeatlossDetailedGroupHeader As DataDynamics.ActiveReports.GroupHeader
End Class
