Partial Public Class MJWorksheetReport
    Inherits Belderio.CAD.Application.MasterReportPortrait

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJWorksheetReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.WorksheetSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        Me.WarningsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.AEDChartSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WorksheetSubReport})
        Me.Detail1.Height = 0.4270834!
        Me.Detail1.Name = "Detail1"
        '
        'WorksheetSubReport
        '
        Me.WorksheetSubReport.CloseBorder = False
        Me.WorksheetSubReport.Height = 0.396!
        Me.WorksheetSubReport.Left = 0!
        Me.WorksheetSubReport.Name = "WorksheetSubReport"
        Me.WorksheetSubReport.Report = Nothing
        Me.WorksheetSubReport.ReportName = "WorksheetSubReport"
        Me.WorksheetSubReport.Top = 0!
        Me.WorksheetSubReport.Width = 7.45!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Height = 0.0!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WarningsSubReport, Me.AEDChartSubReport})
        Me.GroupFooter1.Height = 0.3853333!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'WarningsSubReport
        '
        Me.WarningsSubReport.CloseBorder = False
        Me.WarningsSubReport.Height = 0.1149999!
        Me.WarningsSubReport.Left = 0.013!
        Me.WarningsSubReport.Name = "WarningsSubReport"
        Me.WarningsSubReport.Report = Nothing
        Me.WarningsSubReport.ReportName = "WarningsSubReport"
        Me.WarningsSubReport.Top = 0.177!
        Me.WarningsSubReport.Width = 7.437!
        '
        'AEDChartSubReport
        '
        Me.AEDChartSubReport.CloseBorder = False
        Me.AEDChartSubReport.Height = 0.177!
        Me.AEDChartSubReport.Left = 0!
        Me.AEDChartSubReport.Name = "AEDChartSubReport"
        Me.AEDChartSubReport.Report = Nothing
        Me.AEDChartSubReport.ReportName = "AEDChart"
        Me.AEDChartSubReport.Top = 0!
        Me.AEDChartSubReport.Width = 7.45!
        '
        'MJWorksheetReport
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

    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    Private WithEvents WorksheetSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents WarningsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents AEDChartSubReport As DataDynamics.ActiveReports.SubReport
End Class
