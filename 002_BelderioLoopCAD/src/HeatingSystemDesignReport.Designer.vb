Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Toc
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class HeatingSystemDesignReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents Detail1 As Detail

    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(HeatingSystemDesignReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.ManifoldSummaryReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        Me.TubingCircuitDetailsReport = New DataDynamics.ActiveReports.SubReport()
        Me.HeatingSystemDesignReportHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.DesignConditionsAndSummaryReport = New DataDynamics.ActiveReports.SubReport()
        Me.ReportHeaderSummaryLabel = New DataDynamics.ActiveReports.Label()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        Me.HeatingSystemDesignReportFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.ZoneHeatingSummaryHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.ZoneHeatingSummaryLabel = New DataDynamics.ActiveReports.Label()
        Me.ZoneSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.SupplySubReport = New DataDynamics.ActiveReports.SubReport()
        Me.SupplyLabel = New DataDynamics.ActiveReports.Label()
        Me.ZoneHeatingSummaryFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.RoomHeatingDesignSummaryHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.RoomHeatingDesignSummary = New DataDynamics.ActiveReports.SubReport()
        Me.RoomHeatingDesignSummaryFooter = New DataDynamics.ActiveReports.GroupFooter()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportHeaderSummaryLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoneHeatingSummaryLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplyLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0R
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label1, Me.ManifoldSummaryReport, Me.Label2, Me.TubingCircuitDetailsReport})
        Me.Detail1.Height = 1.354167!
        Me.Detail1.Name = "Detail1"
        '
        'Label1
        '
        Me.Label1.Height = 0.25!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0R
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Radiant Heating Details"
        Me.Label1.Top = 0.05!
        Me.Label1.Width = 4.625!
        '
        'ManifoldSummaryReport
        '
        Me.ManifoldSummaryReport.CloseBorder = False
        Me.ManifoldSummaryReport.Height = 0.25!
        Me.ManifoldSummaryReport.Left = 0R
        Me.ManifoldSummaryReport.Name = "ManifoldSummaryReport"
        Me.ManifoldSummaryReport.Report = Nothing
        Me.ManifoldSummaryReport.ReportName = "ManifoldSummaryReport"
        Me.ManifoldSummaryReport.Top = 0.55!
        Me.ManifoldSummaryReport.Width = 9.9375!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0R
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 11.25pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Manifold Summary"
        Me.Label2.Top = 0.2999999!
        Me.Label2.Width = 4.625!
        '
        'TubingCircuitDetailsReport
        '
        Me.TubingCircuitDetailsReport.CloseBorder = False
        Me.TubingCircuitDetailsReport.Height = 0.25!
        Me.TubingCircuitDetailsReport.Left = 0R
        Me.TubingCircuitDetailsReport.Name = "TubingCircuitDetailsReport"
        Me.TubingCircuitDetailsReport.Report = Nothing
        Me.TubingCircuitDetailsReport.ReportName = "TubingCircuitDetailsReport"
        Me.TubingCircuitDetailsReport.Top = 1.05!
        Me.TubingCircuitDetailsReport.Width = 9.9375!
        '
        'HeatingSystemDesignReportHeader
        '
        Me.HeatingSystemDesignReportHeader.CanShrink = True
        Me.HeatingSystemDesignReportHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.DesignConditionsAndSummaryReport, Me.ReportHeaderSummaryLabel, Me.Line1})
        Me.HeatingSystemDesignReportHeader.Height = 0.7536111!
        Me.HeatingSystemDesignReportHeader.Name = "HeatingSystemDesignReportHeader"
        '
        'DesignConditionsAndSummaryReport
        '
        Me.DesignConditionsAndSummaryReport.CloseBorder = False
        Me.DesignConditionsAndSummaryReport.Height = 0.25!
        Me.DesignConditionsAndSummaryReport.Left = 0R
        Me.DesignConditionsAndSummaryReport.Name = "DesignConditionsAndSummaryReport"
        Me.DesignConditionsAndSummaryReport.Report = Nothing
        Me.DesignConditionsAndSummaryReport.ReportName = "SubReport1"
        Me.DesignConditionsAndSummaryReport.Top = 0.33!
        Me.DesignConditionsAndSummaryReport.Width = 9.9375!
        '
        'ReportHeaderSummaryLabel
        '
        Me.ReportHeaderSummaryLabel.Height = 0.25!
        Me.ReportHeaderSummaryLabel.HyperLink = Nothing
        Me.ReportHeaderSummaryLabel.Left = 0R
        Me.ReportHeaderSummaryLabel.Name = "ReportHeaderSummaryLabel"
        Me.ReportHeaderSummaryLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.ReportHeaderSummaryLabel.Text = "Design Conditions and Summary"
        Me.ReportHeaderSummaryLabel.Top = 0.08000003!
        Me.ReportHeaderSummaryLabel.Width = 4.625!
        '
        'Line1
        '
        Me.Line1.Height = 0R
        Me.Line1.Left = 0R
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.673!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 10.0!
        Me.Line1.X2 = 0R
        Me.Line1.Y1 = 0.673!
        Me.Line1.Y2 = 0.673!
        '
        'HeatingSystemDesignReportFooter
        '
        Me.HeatingSystemDesignReportFooter.Height = 0R
        Me.HeatingSystemDesignReportFooter.Name = "HeatingSystemDesignReportFooter"
        '
        'ZoneHeatingSummaryHeader
        '
        Me.ZoneHeatingSummaryHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ZoneHeatingSummaryLabel, Me.ZoneSubReport, Me.SupplySubReport, Me.SupplyLabel})
        Me.ZoneHeatingSummaryHeader.Height = 0.4791663!
        Me.ZoneHeatingSummaryHeader.Name = "ZoneHeatingSummaryHeader"
        '
        'ZoneHeatingSummaryLabel
        '
        Me.ZoneHeatingSummaryLabel.Height = 0.25!
        Me.ZoneHeatingSummaryLabel.HyperLink = Nothing
        Me.ZoneHeatingSummaryLabel.Left = 0R
        Me.ZoneHeatingSummaryLabel.Name = "ZoneHeatingSummaryLabel"
        Me.ZoneHeatingSummaryLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.ZoneHeatingSummaryLabel.Text = "Zone Heating Summary"
        Me.ZoneHeatingSummaryLabel.Top = 0.162!
        Me.ZoneHeatingSummaryLabel.Width = 4.625!
        '
        'ZoneSubReport
        '
        Me.ZoneSubReport.CloseBorder = False
        Me.ZoneSubReport.Height = 0.01!
        Me.ZoneSubReport.Left = 0R
        Me.ZoneSubReport.Name = "ZoneSubReport"
        Me.ZoneSubReport.Report = Nothing
        Me.ZoneSubReport.ReportName = "ZoneSubReport"
        Me.ZoneSubReport.Top = 0.4120001!
        Me.ZoneSubReport.Width = 9.938!
        '
        'SupplySubReport
        '
        Me.SupplySubReport.CloseBorder = False
        Me.SupplySubReport.Height = 0.025!
        Me.SupplySubReport.Left = 0R
        Me.SupplySubReport.Name = "SupplySubReport"
        Me.SupplySubReport.Report = Nothing
        Me.SupplySubReport.ReportName = "SupplySubReport"
        Me.SupplySubReport.Top = 0.085!
        Me.SupplySubReport.Width = 9.938!
        '
        'SupplyLabel
        '
        Me.SupplyLabel.Height = 0.025!
        Me.SupplyLabel.HyperLink = Nothing
        Me.SupplyLabel.Left = 0R
        Me.SupplyLabel.Name = "SupplyLabel"
        Me.SupplyLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.SupplyLabel.Text = "Supply Summary"
        Me.SupplyLabel.Top = 0.03000004!
        Me.SupplyLabel.Width = 4.625!
        '
        'ZoneHeatingSummaryFooter
        '
        Me.ZoneHeatingSummaryFooter.Height = 0R
        Me.ZoneHeatingSummaryFooter.Name = "ZoneHeatingSummaryFooter"
        '
        'RoomHeatingDesignSummaryHeader
        '
        Me.RoomHeatingDesignSummaryHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.RoomHeatingDesignSummary})
        Me.RoomHeatingDesignSummaryHeader.Height = 0.09374997!
        Me.RoomHeatingDesignSummaryHeader.Name = "RoomHeatingDesignSummaryHeader"
        '
        'RoomHeatingDesignSummary
        '
        Me.RoomHeatingDesignSummary.CloseBorder = False
        Me.RoomHeatingDesignSummary.Height = 0.01!
        Me.RoomHeatingDesignSummary.Left = 0R
        Me.RoomHeatingDesignSummary.Name = "RoomHeatingDesignSummary"
        Me.RoomHeatingDesignSummary.Report = Nothing
        Me.RoomHeatingDesignSummary.ReportName = "RoomHeatingDesignSummary"
        Me.RoomHeatingDesignSummary.Top = 0.02!
        Me.RoomHeatingDesignSummary.Width = 9.938!
        '
        'RoomHeatingDesignSummaryFooter
        '
        Me.RoomHeatingDesignSummaryFooter.Height = 0R
        Me.RoomHeatingDesignSummaryFooter.Name = "RoomHeatingDesignSummaryFooter"
        '
        'HeatingSystemDesignReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.HeatingSystemDesignReportHeader)
        Me.Sections.Add(Me.ZoneHeatingSummaryHeader)
        Me.Sections.Add(Me.RoomHeatingDesignSummaryHeader)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.RoomHeatingDesignSummaryFooter)
        Me.Sections.Add(Me.ZoneHeatingSummaryFooter)
        Me.Sections.Add(Me.HeatingSystemDesignReportFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
            "ont-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportHeaderSummaryLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoneHeatingSummaryLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplyLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents HeatingSystemDesignReportHeader As GroupHeader
    Friend WithEvents HeatingSystemDesignReportFooter As GroupFooter
    Friend WithEvents DesignConditionsAndSummaryReport As SubReport
    Friend WithEvents ReportHeaderSummaryLabel As Label
    Friend WithEvents ZoneHeatingSummaryHeader As GroupHeader
    Friend WithEvents ZoneHeatingSummaryFooter As GroupFooter
    Private WithEvents Label1 As Label
    Private WithEvents ManifoldSummaryReport As SubReport
    Private WithEvents Label2 As Label
    Private WithEvents TubingCircuitDetailsReport As SubReport
    Private WithEvents ZoneHeatingSummaryLabel As Label
    Private WithEvents ZoneSubReport As SubReport
    Private WithEvents SupplySubReport As SubReport
    Private WithEvents SupplyLabel As Label
    Private WithEvents Line1 As Line
    Private WithEvents RoomHeatingDesignSummaryHeader As GroupHeader
    Private WithEvents RoomHeatingDesignSummaryFooter As GroupFooter
    Private WithEvents RoomHeatingDesignSummary As SubReport
End Class
