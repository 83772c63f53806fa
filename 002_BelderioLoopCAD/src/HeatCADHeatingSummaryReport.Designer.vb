<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class HeatCADHeatingSummaryReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    'Required by the Active Reports Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Active Reports Designer
    'It can be modified using the Active Reports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(HeatCADHeatingSummaryReport))
        Me.HeatingSystemSummaryReportRoomHeatingDetails = New DataDynamics.ActiveReports.Detail()
        Me.ConstructionSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.floorplanLabel = New DataDynamics.ActiveReports.Label()
        Me.HeatingSystemSummaryReportHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.ProjectSummaryReport = New DataDynamics.ActiveReports.SubReport()
        Me.ZoneSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        Me.RoomHeatingSummaryTitleLabel = New DataDynamics.ActiveReports.Label()
        Me.HeatingSystemSummaryReportFooter = New DataDynamics.ActiveReports.GroupFooter()
        CType(Me.floorplanLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RoomHeatingSummaryTitleLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'HeatingSystemSummaryReportRoomHeatingDetails
        '
        Me.HeatingSystemSummaryReportRoomHeatingDetails.ColumnSpacing = 0.0!
        Me.HeatingSystemSummaryReportRoomHeatingDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ConstructionSubReport, Me.floorplanLabel})
        Me.HeatingSystemSummaryReportRoomHeatingDetails.Height = 0.8541667!
        Me.HeatingSystemSummaryReportRoomHeatingDetails.Name = "HeatingSystemSummaryReportRoomHeatingDetails"
        '
        'ConstructionSubReport
        '
        Me.ConstructionSubReport.CloseBorder = False
        Me.ConstructionSubReport.Height = 0.375!
        Me.ConstructionSubReport.Left = 0.0!
        Me.ConstructionSubReport.Name = "ConstructionSubReport"
        Me.ConstructionSubReport.Report = Nothing
        Me.ConstructionSubReport.ReportName = "SubReport1"
        Me.ConstructionSubReport.Top = 0.3125!
        Me.ConstructionSubReport.Width = 9.938!
        '
        'floorplanLabel
        '
        Me.floorplanLabel.Height = 0.1875!
        Me.floorplanLabel.HyperLink = Nothing
        Me.floorplanLabel.Left = 0.0!
        Me.floorplanLabel.Name = "floorplanLabel"
        Me.floorplanLabel.Style = ""
        Me.floorplanLabel.Text = "floorplanLabel"
        Me.floorplanLabel.Top = 0.0625!
        Me.floorplanLabel.Width = 4.9375!
        '
        'HeatingSystemSummaryReportHeader
        '
        Me.HeatingSystemSummaryReportHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ProjectSummaryReport, Me.ZoneSubReport, Me.Label1, Me.Label2, Me.Line1, Me.RoomHeatingSummaryTitleLabel})
        Me.HeatingSystemSummaryReportHeader.Height = 2.020833!
        Me.HeatingSystemSummaryReportHeader.Name = "HeatingSystemSummaryReportHeader"
        '
        'ProjectSummaryReport
        '
        Me.ProjectSummaryReport.CloseBorder = False
        Me.ProjectSummaryReport.Height = 0.75!
        Me.ProjectSummaryReport.Left = 0.0!
        Me.ProjectSummaryReport.Name = "ProjectSummaryReport"
        Me.ProjectSummaryReport.Report = Nothing
        Me.ProjectSummaryReport.ReportName = "SubReport1"
        Me.ProjectSummaryReport.Top = 0.3125!
        Me.ProjectSummaryReport.Width = 9.9375!
        '
        'ZoneSubReport
        '
        Me.ZoneSubReport.CloseBorder = False
        Me.ZoneSubReport.Height = 0.25!
        Me.ZoneSubReport.Left = 0.0!
        Me.ZoneSubReport.Name = "ZoneSubReport"
        Me.ZoneSubReport.Report = Nothing
        Me.ZoneSubReport.ReportName = "SubReport1"
        Me.ZoneSubReport.Top = 1.4375!
        Me.ZoneSubReport.Width = 9.9375!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Zone Heating Summary"
        Me.Label1.Top = 1.1875!
        Me.Label1.Width = 2.75!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.0!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Project Summary"
        Me.Label2.Top = 0.0625!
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
        'RoomHeatingSummaryTitleLabel
        '
        Me.RoomHeatingSummaryTitleLabel.Height = 0.1875!
        Me.RoomHeatingSummaryTitleLabel.HyperLink = Nothing
        Me.RoomHeatingSummaryTitleLabel.Left = 0.0!
        Me.RoomHeatingSummaryTitleLabel.Name = "RoomHeatingSummaryTitleLabel"
        Me.RoomHeatingSummaryTitleLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.RoomHeatingSummaryTitleLabel.Text = "Room Heating Summary (By Floorplan)"
        Me.RoomHeatingSummaryTitleLabel.Top = 1.8125!
        Me.RoomHeatingSummaryTitleLabel.Width = 3.25!
        '
        'HeatingSystemSummaryReportFooter
        '
        Me.HeatingSystemSummaryReportFooter.Height = 0.04166667!
        Me.HeatingSystemSummaryReportFooter.Name = "HeatingSystemSummaryReportFooter"
        '
        'HeatCADHeatingSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.HeatingSystemSummaryReportHeader)
        Me.Sections.Add(Me.HeatingSystemSummaryReportRoomHeatingDetails)
        Me.Sections.Add(Me.HeatingSystemSummaryReportFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weigh" &
            "t: normal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style:" &
            " italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.floorplanLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RoomHeatingSummaryTitleLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
#Region "ActiveReports Designer generated code"
    Private WithEvents HeatingSystemSummaryReportRoomHeatingDetails As DataDynamics.ActiveReports.Detail
    Friend WithEvents HeatingSystemSummaryReportHeader As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents HeatingSystemSummaryReportFooter As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents ProjectSummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents ConstructionSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents floorplanLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents ZoneSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    Friend WithEvents RoomHeatingSummaryTitleLabel As DataDynamics.ActiveReports.Label
#End Region

End Class
