<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormJ1RoomsReport
    Inherits Belderio.CAD.Application.MasterReportPortrait

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeReport()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormJ1RoomsReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.FormJ1SubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        Me.WarningsSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.FormJ1SubReport})
        Me.Detail1.Height = 0.5!
        Me.Detail1.Name = "Detail1"
        '
        'FormJ1SubReport
        '
        Me.FormJ1SubReport.CloseBorder = False
        Me.FormJ1SubReport.Height = 0.5!
        Me.FormJ1SubReport.Left = 0!
        Me.FormJ1SubReport.Name = "FormJ1SubReport"
        Me.FormJ1SubReport.Report = Nothing
        Me.FormJ1SubReport.ReportName = "FormJ1SubReport"
        Me.FormJ1SubReport.Top = 0!
        Me.FormJ1SubReport.Width = 7.45!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Height = 0.0!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WarningsSubReport})
        Me.GroupFooter1.Height = 0.27075!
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
        'FormJ1RoomsReport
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
    Private WithEvents FormJ1SubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents WarningsSubReport As DataDynamics.ActiveReports.SubReport

 End Class
