<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SnowmeltDesignReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents SnowmeltDetails As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            ' Add managed cleanup code here.
        End If

        MyBase.Dispose(disposing)

    End Sub


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SnowmeltDesignReport))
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
        Me.Line1.LineWeight = 1.0!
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
        'SnowmeltDesignReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.DesignSummaryGroupHeader)
        Me.Sections.Add(Me.SnowmeltDetails)
        Me.Sections.Add(Me.ManifoldAndTubingGroupFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; " &
            "font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.SnowmeltNameLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportHeaderSummaryLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents DesignSummaryGroupHeader As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents ReportHeaderSummaryLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents DesignSummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents ManifoldAndTubingGroupFooter As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents ManifoldSummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents TubingCircuitDetailsReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SnowmeltNameLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
    Friend WithEvents SubReport1 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SubReport2 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SubReport3 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line2 As DataDynamics.ActiveReports.Line
End Class
