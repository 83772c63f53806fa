<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MLRadiantCoolingSummaryReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MLRadiantCoolingSummaryReport))
        Me.CoolingSystemSummaryReportRoomCoolingDetails = New DataDynamics.ActiveReports.Detail()
        Me.FloorplanCoolingSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.FloorplanLabel = New DataDynamics.ActiveReports.Label()
        Me.CoolingSystemSummaryReportHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.ProjectSummaryReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        Me.CoolingSystemSummaryReportFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.Label3 = New DataDynamics.ActiveReports.Label()
        Me.ManifoldSummarySubReport = New DataDynamics.ActiveReports.SubReport()
        Me.TubingCircuitDetailsReport = New DataDynamics.ActiveReports.SubReport()
        Me.CoolingSystemSummartReportRoomCoolingDetailsHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.Label4 = New DataDynamics.ActiveReports.Label()
        Me.CoolingSystemSummartReportRoomCoolingDetailsFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.ZoneCoolingSummaryHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.ZoneSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.ZoneCoolingSummaryFooter = New DataDynamics.ActiveReports.GroupFooter()
        CType(Me.FloorplanLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'CoolingSystemSummaryReportRoomCoolingDetails
        '
        Me.CoolingSystemSummaryReportRoomCoolingDetails.ColumnSpacing = 0.0!
        Me.CoolingSystemSummaryReportRoomCoolingDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.FloorplanCoolingSubReport, Me.FloorplanLabel})
        Me.CoolingSystemSummaryReportRoomCoolingDetails.Height = 0.6770833!
        Me.CoolingSystemSummaryReportRoomCoolingDetails.KeepTogether = True
        Me.CoolingSystemSummaryReportRoomCoolingDetails.Name = "CoolingSystemSummaryReportRoomCoolingDetails"
        '
        'FloorplanCoolingSubReport
        '
        Me.FloorplanCoolingSubReport.CloseBorder = False
        Me.FloorplanCoolingSubReport.Height = 0.25!
        Me.FloorplanCoolingSubReport.Left = 0.0!
        Me.FloorplanCoolingSubReport.Name = "FloorplanCoolingSubReport"
        Me.FloorplanCoolingSubReport.Report = Nothing
        Me.FloorplanCoolingSubReport.ReportName = "FloorplanCoolingSubReport"
        Me.FloorplanCoolingSubReport.Top = 0.3225!
        Me.FloorplanCoolingSubReport.Width = 9.938!
        '
        'FloorplanLabel
        '
        Me.FloorplanLabel.Height = 0.1875!
        Me.FloorplanLabel.HyperLink = Nothing
        Me.FloorplanLabel.Left = 0.0!
        Me.FloorplanLabel.Name = "FloorplanLabel"
        Me.FloorplanLabel.Style = ""
        Me.FloorplanLabel.Text = "FloorplanLabel"
        Me.FloorplanLabel.Top = 0.093!
        Me.FloorplanLabel.Width = 4.9375!
        '
        'CoolingSystemSummaryReportHeader
        '
        Me.CoolingSystemSummaryReportHeader.CanShrink = True
        Me.CoolingSystemSummaryReportHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ProjectSummaryReport, Me.Label2, Me.Line1})
        Me.CoolingSystemSummaryReportHeader.Height = 1.197917!
        Me.CoolingSystemSummaryReportHeader.Name = "CoolingSystemSummaryReportHeader"
        '
        'ProjectSummaryReport
        '
        Me.ProjectSummaryReport.CloseBorder = False
        Me.ProjectSummaryReport.Height = 0.7085!
        Me.ProjectSummaryReport.Left = 0.0!
        Me.ProjectSummaryReport.Name = "ProjectSummaryReport"
        Me.ProjectSummaryReport.Report = Nothing
        Me.ProjectSummaryReport.ReportName = "ProjectSummaryReport"
        Me.ProjectSummaryReport.Top = 0.3125!
        Me.ProjectSummaryReport.Width = 9.9375!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.0!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Project Summary"
        Me.Label2.Top = 0.083!
        Me.Label2.Width = 2.75!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.125!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 10.0!
        Me.Line1.X2 = 0.0!
        Me.Line1.Y1 = 1.125!
        Me.Line1.Y2 = 1.125!
        '
        'CoolingSystemSummaryReportFooter
        '
        Me.CoolingSystemSummaryReportFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label3, Me.ManifoldSummarySubReport, Me.TubingCircuitDetailsReport})
        Me.CoolingSystemSummaryReportFooter.Height = 1.083333!
        Me.CoolingSystemSummaryReportFooter.Name = "CoolingSystemSummaryReportFooter"
        '
        'Label3
        '
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0.0!
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label3.Text = "Manifold Summary"
        Me.Label3.Top = 0.103!
        Me.Label3.Width = 2.75!
        '
        'ManifoldSummarySubReport
        '
        Me.ManifoldSummarySubReport.CloseBorder = False
        Me.ManifoldSummarySubReport.Height = 0.25!
        Me.ManifoldSummarySubReport.Left = 0.0!
        Me.ManifoldSummarySubReport.Name = "ManifoldSummarySubReport"
        Me.ManifoldSummarySubReport.Report = Nothing
        Me.ManifoldSummarySubReport.ReportName = "ManifoldSummarySubReport"
        Me.ManifoldSummarySubReport.Top = 0.3225!
        Me.ManifoldSummarySubReport.Width = 9.938!
        '
        'TubingCircuitDetailsReport
        '
        Me.TubingCircuitDetailsReport.CloseBorder = False
        Me.TubingCircuitDetailsReport.Height = 0.25!
        Me.TubingCircuitDetailsReport.Left = 0.0!
        Me.TubingCircuitDetailsReport.Name = "TubingCircuitDetailsReport"
        Me.TubingCircuitDetailsReport.Report = Nothing
        Me.TubingCircuitDetailsReport.ReportName = "TubingCircuitDetailsReport"
        Me.TubingCircuitDetailsReport.Top = 0.6915001!
        Me.TubingCircuitDetailsReport.Width = 9.9375!
        '
        'CoolingSystemSummartReportRoomCoolingDetailsHeader
        '
        Me.CoolingSystemSummartReportRoomCoolingDetailsHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label4})
        Me.CoolingSystemSummartReportRoomCoolingDetailsHeader.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.FirstDetail
        Me.CoolingSystemSummartReportRoomCoolingDetailsHeader.Height = 0.2916667!
        Me.CoolingSystemSummartReportRoomCoolingDetailsHeader.KeepTogether = True
        Me.CoolingSystemSummartReportRoomCoolingDetailsHeader.Name = "CoolingSystemSummartReportRoomCoolingDetailsHeader"
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 0.0!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label4.Text = "Room Cooling Summary (By Floorplan)"
        Me.Label4.Top = 0.1!
        Me.Label4.Width = 3.25!
        '
        'CoolingSystemSummartReportRoomCoolingDetailsFooter
        '
        Me.CoolingSystemSummartReportRoomCoolingDetailsFooter.Height = 0.0!
        Me.CoolingSystemSummartReportRoomCoolingDetailsFooter.Name = "CoolingSystemSummartReportRoomCoolingDetailsFooter"
        '
        'ZoneCoolingSummaryHeader
        '
        Me.ZoneCoolingSummaryHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ZoneSubReport, Me.Label1})
        Me.ZoneCoolingSummaryHeader.Height = 0.6660832!
        Me.ZoneCoolingSummaryHeader.Name = "ZoneCoolingSummaryHeader"
        '
        'ZoneSubReport
        '
        Me.ZoneSubReport.CloseBorder = False
        Me.ZoneSubReport.Height = 0.25!
        Me.ZoneSubReport.Left = 0.0!
        Me.ZoneSubReport.Name = "ZoneSubReport"
        Me.ZoneSubReport.Report = Nothing
        Me.ZoneSubReport.ReportName = "ZoneSubReport"
        Me.ZoneSubReport.Top = 0.314!
        Me.ZoneSubReport.Width = 9.9375!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Zone Cooling Summary"
        Me.Label1.Top = 0.08400013!
        Me.Label1.Width = 2.75!
        '
        'ZoneCoolingSummaryFooter
        '
        Me.ZoneCoolingSummaryFooter.Height = 0.0!
        Me.ZoneCoolingSummaryFooter.Name = "ZoneCoolingSummaryFooter"
        '
        'MLRadiantCoolingSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.CoolingSystemSummaryReportHeader)
        Me.Sections.Add(Me.ZoneCoolingSummaryHeader)
        Me.Sections.Add(Me.CoolingSystemSummartReportRoomCoolingDetailsHeader)
        Me.Sections.Add(Me.CoolingSystemSummaryReportRoomCoolingDetails)
        Me.Sections.Add(Me.CoolingSystemSummartReportRoomCoolingDetailsFooter)
        Me.Sections.Add(Me.ZoneCoolingSummaryFooter)
        Me.Sections.Add(Me.CoolingSystemSummaryReportFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal" &
            "; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.FloorplanLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents CoolingSystemSummaryReportHeader As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents CoolingSystemSummaryReportFooter As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents CoolingSystemSummaryReportRoomCoolingDetails As DataDynamics.ActiveReports.Detail
    Friend WithEvents ProjectSummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents FloorplanCoolingSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents FloorplanLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    Private WithEvents CoolingSystemSummartReportRoomCoolingDetailsHeader As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Label4 As DataDynamics.ActiveReports.Label
    Private WithEvents ZoneCoolingSummaryHeader As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents ZoneSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents ZoneCoolingSummaryFooter As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents CoolingSystemSummartReportRoomCoolingDetailsFooter As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents Label3 As DataDynamics.ActiveReports.Label
    Friend WithEvents ManifoldSummarySubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents TubingCircuitDetailsReport As DataDynamics.ActiveReports.SubReport
End Class
