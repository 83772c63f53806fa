<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MJAEDReport
  Inherits Belderio.CAD.Application.MasterReportPortrait

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

  Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
  Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
  Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJAEDReport))
    Me.Detail1 = New DataDynamics.ActiveReports.Detail
    Me.AEDChartSubReport = New DataDynamics.ActiveReports.SubReport
    Me.OutdoorConSubReport = New DataDynamics.ActiveReports.SubReport
    Me.IndoorConSubReport = New DataDynamics.ActiveReports.SubReport
    Me.lblOutdoorTitle = New DataDynamics.ActiveReports.Label
    Me.lblIndoorTitle = New DataDynamics.ActiveReports.Label
    Me.lblFloorplanTitle = New DataDynamics.ActiveReports.Label
    Me.Floorplan1SubReport = New DataDynamics.ActiveReports.SubReport
    Me.AEDZonesSubReport = New DataDynamics.ActiveReports.SubReport
    Me.AEDRoomsSubReport = New DataDynamics.ActiveReports.SubReport
    Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader
    Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter
    Me.WarningsSubReport = New DataDynamics.ActiveReports.SubReport
    CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lblIndoorTitle, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lblFloorplanTitle, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    '
    'Detail1
    '
    Me.Detail1.ColumnSpacing = 0.0!
    Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.AEDChartSubReport, Me.OutdoorConSubReport, Me.IndoorConSubReport, Me.lblOutdoorTitle, Me.lblIndoorTitle, Me.lblFloorplanTitle, Me.Floorplan1SubReport, Me.AEDZonesSubReport, Me.AEDRoomsSubReport})
    Me.Detail1.Height = 1.328918!
    Me.Detail1.Name = "Detail1"
    '
    'AEDChartSubReport
    '
    Me.AEDChartSubReport.CloseBorder = False
    Me.AEDChartSubReport.Height = 0.1455001!
    Me.AEDChartSubReport.Left = 0.0!
    Me.AEDChartSubReport.Name = "AEDChartSubReport"
    Me.AEDChartSubReport.Report = Nothing
    Me.AEDChartSubReport.ReportName = "AEDChart"
    Me.AEDChartSubReport.Top = 0.7!
    Me.AEDChartSubReport.Width = 7.4!
    '
    'OutdoorConSubReport
    '
    Me.OutdoorConSubReport.CloseBorder = False
    Me.OutdoorConSubReport.Height = 0.07200001!
    Me.OutdoorConSubReport.Left = 0.0!
    Me.OutdoorConSubReport.Name = "OutdoorConSubReport"
    Me.OutdoorConSubReport.Report = Nothing
    Me.OutdoorConSubReport.ReportName = "Outdoor Conditions"
    Me.OutdoorConSubReport.Top = 0.305!
    Me.OutdoorConSubReport.Width = 2.373!
    '
    'IndoorConSubReport
    '
    Me.IndoorConSubReport.CloseBorder = False
    Me.IndoorConSubReport.Height = 0.07200001!
    Me.IndoorConSubReport.Left = 2.514!
    Me.IndoorConSubReport.Name = "IndoorConSubReport"
    Me.IndoorConSubReport.Report = Nothing
    Me.IndoorConSubReport.ReportName = "Indoor Conditions"
    Me.IndoorConSubReport.Top = 0.305!
    Me.IndoorConSubReport.Width = 2.373!
    '
    'lblOutdoorTitle
    '
    Me.lblOutdoorTitle.Height = 0.165!
    Me.lblOutdoorTitle.HyperLink = Nothing
    Me.lblOutdoorTitle.Left = 0.0!
    Me.lblOutdoorTitle.Name = "lblOutdoorTitle"
    Me.lblOutdoorTitle.Style = "font-family: Arial; font-size: 10pt; font-weight: bold; ddo-char-set: 1"
    Me.lblOutdoorTitle.Text = "Outdoor Conditions"
    Me.lblOutdoorTitle.Top = 0.1400001!
    Me.lblOutdoorTitle.Width = 2.373!
    '
    'lblIndoorTitle
    '
    Me.lblIndoorTitle.Height = 0.165!
    Me.lblIndoorTitle.HyperLink = Nothing
    Me.lblIndoorTitle.Left = 2.5135!
    Me.lblIndoorTitle.Name = "lblIndoorTitle"
    Me.lblIndoorTitle.Style = "font-family: Arial; font-size: 10pt; font-weight: bold; ddo-char-set: 1"
    Me.lblIndoorTitle.Text = "Indoor Conditions"
    Me.lblIndoorTitle.Top = 0.1400001!
    Me.lblIndoorTitle.Width = 2.373!
    '
    'lblFloorplanTitle
    '
    Me.lblFloorplanTitle.Height = 0.165!
    Me.lblFloorplanTitle.HyperLink = Nothing
    Me.lblFloorplanTitle.Left = 5.027!
    Me.lblFloorplanTitle.Name = "lblFloorplanTitle"
    Me.lblFloorplanTitle.Style = "font-family: Arial; font-size: 10pt; font-weight: bold; ddo-char-set: 1"
    Me.lblFloorplanTitle.Text = "Floorplan/Levels"
    Me.lblFloorplanTitle.Top = 0.14!
    Me.lblFloorplanTitle.Width = 2.373!
    '
    'Floorplan1SubReport
    '
    Me.Floorplan1SubReport.CloseBorder = False
    Me.Floorplan1SubReport.Height = 0.07200001!
    Me.Floorplan1SubReport.Left = 5.027!
    Me.Floorplan1SubReport.Name = "Floorplan1SubReport"
    Me.Floorplan1SubReport.Report = Nothing
    Me.Floorplan1SubReport.ReportName = "Floorplan1"
    Me.Floorplan1SubReport.Top = 0.305!
    Me.Floorplan1SubReport.Width = 2.373!
    '
    'AEDZonesSubReport
    '
    Me.AEDZonesSubReport.CloseBorder = False
    Me.AEDZonesSubReport.Height = 0.1455001!
    Me.AEDZonesSubReport.Left = 0.0!
    Me.AEDZonesSubReport.Name = "AEDZonesSubReport"
    Me.AEDZonesSubReport.Report = Nothing
    Me.AEDZonesSubReport.ReportName = "AEDChart"
    Me.AEDZonesSubReport.Top = 0.8925!
    Me.AEDZonesSubReport.Width = 7.4!
    '
    'AEDRoomsSubReport
    '
    Me.AEDRoomsSubReport.CloseBorder = False
    Me.AEDRoomsSubReport.Height = 0.1455001!
    Me.AEDRoomsSubReport.Left = 0.0!
    Me.AEDRoomsSubReport.Name = "AEDRoomsSubReport"
    Me.AEDRoomsSubReport.Report = Nothing
    Me.AEDRoomsSubReport.ReportName = "AEDChart"
    Me.AEDRoomsSubReport.Top = 1.085!
    Me.AEDRoomsSubReport.Width = 7.4!
    '
    'GroupHeader1
    '
    Me.GroupHeader1.Height = 0.0!
    Me.GroupHeader1.Name = "GroupHeader1"
    '
    'GroupFooter1
    '
    Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WarningsSubReport})
    Me.GroupFooter1.Height = 0.1770833!
    Me.GroupFooter1.Name = "GroupFooter1"
    '
    'WarningsSubReport
    '
    Me.WarningsSubReport.CloseBorder = False
    Me.WarningsSubReport.Height = 0.1149999!
    Me.WarningsSubReport.Left = 0.0!
    Me.WarningsSubReport.Name = "WarningsSubReport"
    Me.WarningsSubReport.Report = Nothing
    Me.WarningsSubReport.ReportName = "WarningsSubReport"
    Me.WarningsSubReport.Top = 0.0!
    Me.WarningsSubReport.Width = 7.437!
    '
    'MJAEDReport
    '
    Me.MasterReport = False
    Me.PageSettings.Margins.Bottom = 0.5!
    Me.PageSettings.Margins.Left = 0.5!
    Me.PageSettings.Margins.Right = 0.5!
    Me.PageSettings.Margins.Top = 0.5!
    Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
    Me.PageSettings.PaperHeight = 11.0!
    Me.PageSettings.PaperWidth = 8.5!
    Me.Sections.Add(Me.GroupHeader1)
    Me.Sections.Add(Me.Detail1)
    Me.Sections.Add(Me.GroupFooter1)
    CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lblIndoorTitle, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lblFloorplanTitle, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
  Private WithEvents AEDChartSubReport As DataDynamics.ActiveReports.SubReport
  Private WithEvents OutdoorConSubReport As DataDynamics.ActiveReports.SubReport
  Private WithEvents IndoorConSubReport As DataDynamics.ActiveReports.SubReport
  Private WithEvents lblOutdoorTitle As DataDynamics.ActiveReports.Label
  Private WithEvents lblIndoorTitle As DataDynamics.ActiveReports.Label
  Private WithEvents lblFloorplanTitle As DataDynamics.ActiveReports.Label
  Private WithEvents Floorplan1SubReport As DataDynamics.ActiveReports.SubReport
  Private WithEvents AEDZonesSubReport As DataDynamics.ActiveReports.SubReport
  Private WithEvents AEDRoomsSubReport As DataDynamics.ActiveReports.SubReport
  Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
  Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
  Private WithEvents WarningsSubReport As DataDynamics.ActiveReports.SubReport
End Class
