Imports Belderio.CAD.Application

Partial Class MJComparativeAnalysisReport
    Inherits MasterReportPortrait

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    Private WithEvents MJ8ComparativeAnalysisSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents MJ8EquipmentSelectionDataSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents WarningsSubReport As DataDynamics.ActiveReports.SubReport

    'NOTE: The following procedure is required by the report designer
    '

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJComparativeAnalysisReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.MJ8ComparativeAnalysisSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.MJ8EquipmentSelectionDataSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        Me.WarningsSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.MJ8ComparativeAnalysisSubReport, Me.MJ8EquipmentSelectionDataSubReport})
        Me.Detail1.Height = 0.510417!
        Me.Detail1.Name = "Detail1"
        '
        'MJ8ComparativeAnalysisSubReport
        '
        Me.MJ8ComparativeAnalysisSubReport.CloseBorder = False
        Me.MJ8ComparativeAnalysisSubReport.Height = 0.187!
        Me.MJ8ComparativeAnalysisSubReport.Left = 0!
        Me.MJ8ComparativeAnalysisSubReport.Name = "MJ8ComparativeAnalysisSubReport"
        Me.MJ8ComparativeAnalysisSubReport.Report = Nothing
        Me.MJ8ComparativeAnalysisSubReport.ReportName = "MJ8ComparativeAnalysis"
        Me.MJ8ComparativeAnalysisSubReport.Top = 0!
        Me.MJ8ComparativeAnalysisSubReport.Width = 7.45!
        '
        'MJ8EquipmentSelectionDataSubReport
        '
        Me.MJ8EquipmentSelectionDataSubReport.CloseBorder = False
        Me.MJ8EquipmentSelectionDataSubReport.Height = 0.2294999!
        Me.MJ8EquipmentSelectionDataSubReport.Left = 0!
        Me.MJ8EquipmentSelectionDataSubReport.Name = "MJ8EquipmentSelectionDataSubReport"
        Me.MJ8EquipmentSelectionDataSubReport.Report = Nothing
        Me.MJ8EquipmentSelectionDataSubReport.ReportName = "MJ8EquipmentSelectionData"
        Me.MJ8EquipmentSelectionDataSubReport.Top = 0.233!
        Me.MJ8EquipmentSelectionDataSubReport.Width = 7.45!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Height = 0!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WarningsSubReport})
        Me.GroupFooter1.Height = 0.1979167!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'WarningsSubReport
        '
        Me.WarningsSubReport.CloseBorder = False
        Me.WarningsSubReport.Height = 0.1149999!
        Me.WarningsSubReport.Left = 0!
        Me.WarningsSubReport.Name = "WarningsSubReport"
        Me.WarningsSubReport.Report = Nothing
        Me.WarningsSubReport.ReportName = "WarningsSubReport"
        Me.WarningsSubReport.Top = 0!
        Me.WarningsSubReport.Width = 7.437!
        '
        'MJComparativeAnalysisReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
