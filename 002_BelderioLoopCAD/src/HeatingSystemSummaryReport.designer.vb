<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HeatingSystemSummaryReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private WithEvents HeatingSystemSummaryReportRoomHeatingDetails As DataDynamics.ActiveReports.Detail

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(HeatingSystemSummaryReport))
        Me.HeatingSystemSummaryReportRoomHeatingDetails = New DataDynamics.ActiveReports.Detail
        Me.ConstructionSubReport = New DataDynamics.ActiveReports.SubReport
        Me.ConstructionLabel = New DataDynamics.ActiveReports.Label
        Me.HeatingSystemSummaryReportHeader = New DataDynamics.ActiveReports.GroupHeader
        Me.ProjectSummaryReport = New DataDynamics.ActiveReports.SubReport
        Me.Label2 = New DataDynamics.ActiveReports.Label
        Me.Line1 = New DataDynamics.ActiveReports.Line
        Me.HeatingSystemSummaryReportFooter = New DataDynamics.ActiveReports.GroupFooter
        Me.Label3 = New DataDynamics.ActiveReports.Label
        Me.ManifoldSummarySubReport = New DataDynamics.ActiveReports.SubReport
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader = New DataDynamics.ActiveReports.GroupHeader
        Me.Label4 = New DataDynamics.ActiveReports.Label
        Me.HeatingSystemSummartReportRoomHeatingDetailsFooter = New DataDynamics.ActiveReports.GroupFooter
        Me.ZoneHeatingSummaryHeader = New DataDynamics.ActiveReports.GroupHeader
        Me.ZoneSubReport = New DataDynamics.ActiveReports.SubReport
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.SupplyLabel = New DataDynamics.ActiveReports.Label
        Me.SupplySubReport = New DataDynamics.ActiveReports.SubReport
        Me.ZoneHeatingSummaryFooter = New DataDynamics.ActiveReports.GroupFooter
        CType(Me.ConstructionLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplyLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'HeatingSystemSummaryReportRoomHeatingDetails
        '
        Me.HeatingSystemSummaryReportRoomHeatingDetails.ColumnSpacing = 0!
        Me.HeatingSystemSummaryReportRoomHeatingDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ConstructionSubReport, Me.ConstructionLabel})
        Me.HeatingSystemSummaryReportRoomHeatingDetails.Height = 0.8125!
        Me.HeatingSystemSummaryReportRoomHeatingDetails.KeepTogether = True
        Me.HeatingSystemSummaryReportRoomHeatingDetails.Name = "HeatingSystemSummaryReportRoomHeatingDetails"
        '
        'ConstructionSubReport
        '
        Me.ConstructionSubReport.CloseBorder = False
        Me.ConstructionSubReport.Height = 0.375!
        Me.ConstructionSubReport.Left = 0!
        Me.ConstructionSubReport.Name = "ConstructionSubReport"
        Me.ConstructionSubReport.Report = Nothing
        Me.ConstructionSubReport.ReportName = "SubReport1"
        Me.ConstructionSubReport.Top = 0.3225!
        Me.ConstructionSubReport.Width = 9.938!
        '
        'ConstructionLabel
        '
        Me.ConstructionLabel.Height = 0.1875!
        Me.ConstructionLabel.HyperLink = Nothing
        Me.ConstructionLabel.Left = 0!
        Me.ConstructionLabel.Name = "ConstructionLabel"
        Me.ConstructionLabel.Style = ""
        Me.ConstructionLabel.Text = "constructionLabel"
        Me.ConstructionLabel.Top = 0.093!
        Me.ConstructionLabel.Width = 4.9375!
        '
        'HeatingSystemSummaryReportHeader
        '
        Me.HeatingSystemSummaryReportHeader.CanShrink = True
        Me.HeatingSystemSummaryReportHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ProjectSummaryReport, Me.Label2, Me.Line1})
        Me.HeatingSystemSummaryReportHeader.Height = 1.197917!
        Me.HeatingSystemSummaryReportHeader.Name = "HeatingSystemSummaryReportHeader"
        '
        'ProjectSummaryReport
        '
        Me.ProjectSummaryReport.CloseBorder = False
        Me.ProjectSummaryReport.Height = 0.7085!
        Me.ProjectSummaryReport.Left = 0!
        Me.ProjectSummaryReport.Name = "ProjectSummaryReport"
        Me.ProjectSummaryReport.Report = Nothing
        Me.ProjectSummaryReport.ReportName = "SubReport1"
        Me.ProjectSummaryReport.Top = 0.3125!
        Me.ProjectSummaryReport.Width = 9.9375!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Project Summary"
        Me.Label2.Top = 0.083!
        Me.Label2.Width = 2.75!
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.125!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 10.0!
        Me.Line1.X2 = 0!
        Me.Line1.Y1 = 1.125!
        Me.Line1.Y2 = 1.125!
        '
        'HeatingSystemSummaryReportFooter
        '
        Me.HeatingSystemSummaryReportFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label3, Me.ManifoldSummarySubReport})
        Me.HeatingSystemSummaryReportFooter.Height = 0.84375!
        Me.HeatingSystemSummaryReportFooter.Name = "HeatingSystemSummaryReportFooter"
        '
        'Label3
        '
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0!
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label3.Text = "RH Manifold Summary"
        Me.Label3.Top = 0.1335!
        Me.Label3.Width = 2.75!
        '
        'ManifoldSummarySubReport
        '
        Me.ManifoldSummarySubReport.CloseBorder = False
        Me.ManifoldSummarySubReport.Height = 0.375!
        Me.ManifoldSummarySubReport.Left = 0!
        Me.ManifoldSummarySubReport.Name = "ManifoldSummarySubReport"
        Me.ManifoldSummarySubReport.Report = Nothing
        Me.ManifoldSummarySubReport.ReportName = "SubReport2"
        Me.ManifoldSummarySubReport.Top = 0.353!
        Me.ManifoldSummarySubReport.Width = 9.9375!
        '
        'HeatingSystemSummartReportRoomHeatingDetailsHeader
        '
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label4})
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.FirstDetail
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.Height = 0.2916667!
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.KeepTogether = True
        Me.HeatingSystemSummartReportRoomHeatingDetailsHeader.Name = "HeatingSystemSummartReportRoomHeatingDetailsHeader"
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 0!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label4.Text = "Room Heating Summary (By Construction Type)"
        Me.Label4.Top = 0.1!
        Me.Label4.Width = 3.25!
        '
        'HeatingSystemSummartReportRoomHeatingDetailsFooter
        '
        Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.CanShrink = True
        Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.Height = 0!
        Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.Name = "HeatingSystemSummartReportRoomHeatingDetailsFooter"
        Me.HeatingSystemSummartReportRoomHeatingDetailsFooter.Visible = False
        '
        'ZoneHeatingSummaryHeader
        '
        Me.ZoneHeatingSummaryHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ZoneSubReport, Me.Label1, Me.SupplyLabel, Me.SupplySubReport})
        Me.ZoneHeatingSummaryHeader.Height = 0.7598332!
        Me.ZoneHeatingSummaryHeader.Name = "ZoneHeatingSummaryHeader"
        '
        'ZoneSubReport
        '
        Me.ZoneSubReport.CloseBorder = False
        Me.ZoneSubReport.Height = 0.25!
        Me.ZoneSubReport.Left = 0!
        Me.ZoneSubReport.Name = "ZoneSubReport"
        Me.ZoneSubReport.Report = Nothing
        Me.ZoneSubReport.ReportName = "SubReport1"
        Me.ZoneSubReport.Top = 0.434!
        Me.ZoneSubReport.Width = 9.9375!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Zone Heating Summary"
        Me.Label1.Top = 0.2040001!
        Me.Label1.Width = 2.75!
        '
        'SupplyLabel
        '
        Me.SupplyLabel.Height = 0.025!
        Me.SupplyLabel.HyperLink = Nothing
        Me.SupplyLabel.Left = 0!
        Me.SupplyLabel.Name = "SupplyLabel"
        Me.SupplyLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.SupplyLabel.Text = "Supply Summary"
        Me.SupplyLabel.Top = 0.07000017!
        Me.SupplyLabel.Width = 2.75!
        '
        'SupplySubReport
        '
        Me.SupplySubReport.CloseBorder = False
        Me.SupplySubReport.Height = 0.025!
        Me.SupplySubReport.Left = 0!
        Me.SupplySubReport.Name = "SupplySubReport"
        Me.SupplySubReport.Report = Nothing
        Me.SupplySubReport.ReportName = "SupplySubReport"
        Me.SupplySubReport.Top = 0.1220001!
        Me.SupplySubReport.Width = 9.938!
        '
        'ZoneHeatingSummaryFooter
        '
        Me.ZoneHeatingSummaryFooter.Height = 0!
        Me.ZoneHeatingSummaryFooter.Name = "ZoneHeatingSummaryFooter"
        '
        'HeatingSystemSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.HeatingSystemSummaryReportHeader)
        Me.Sections.Add(Me.ZoneHeatingSummaryHeader)
        Me.Sections.Add(Me.HeatingSystemSummartReportRoomHeatingDetailsHeader)
        Me.Sections.Add(Me.HeatingSystemSummaryReportRoomHeatingDetails)
        Me.Sections.Add(Me.HeatingSystemSummartReportRoomHeatingDetailsFooter)
        Me.Sections.Add(Me.ZoneHeatingSummaryFooter)
        Me.Sections.Add(Me.HeatingSystemSummaryReportFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; " & _
                    "font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.ConstructionLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplyLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents HeatingSystemSummaryReportHeader As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents HeatingSystemSummaryReportFooter As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents ProjectSummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents ConstructionSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents ConstructionLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label3 As DataDynamics.ActiveReports.Label
    Friend WithEvents ManifoldSummarySubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    Private WithEvents HeatingSystemSummartReportRoomHeatingDetailsHeader As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Label4 As DataDynamics.ActiveReports.Label
    Private WithEvents HeatingSystemSummartReportRoomHeatingDetailsFooter As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents ZoneHeatingSummaryHeader As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents ZoneSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents SupplyLabel As DataDynamics.ActiveReports.Label
    Private WithEvents SupplySubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents ZoneHeatingSummaryFooter As DataDynamics.ActiveReports.GroupFooter
End Class
