<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSAInfiltrationVentilationReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAInfiltrationVentilationReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.InfiltrationSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblInfiltrationTitle = New DataDynamics.ActiveReports.Label()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        Me.VentFocedAirSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblInfiltrationTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.InfiltrationSubReport, Me.lblInfiltrationTitle, Me.Line1, Me.VentFocedAirSubReport})
        Me.Detail1.Height = 0.618917!
        Me.Detail1.Name = "Detail1"
        '
        'InfiltrationSubReport
        '
        Me.InfiltrationSubReport.CloseBorder = False
        Me.InfiltrationSubReport.Height = 0.243!
        Me.InfiltrationSubReport.Left = 0!
        Me.InfiltrationSubReport.Name = "InfiltrationSubReport"
        Me.InfiltrationSubReport.Report = Nothing
        Me.InfiltrationSubReport.ReportName = "Infiltration"
        Me.InfiltrationSubReport.Top = 0.269!
        Me.InfiltrationSubReport.Width = 4.375!
        '
        'lblInfiltrationTitle
        '
        Me.lblInfiltrationTitle.Height = 0.199!
        Me.lblInfiltrationTitle.HyperLink = Nothing
        Me.lblInfiltrationTitle.Left = 0!
        Me.lblInfiltrationTitle.Name = "lblInfiltrationTitle"
        Me.lblInfiltrationTitle.Style = "font-family: Arial; font-weight: bold"
        Me.lblInfiltrationTitle.Text = "Infiltration"
        Me.lblInfiltrationTitle.Top = 0.07!
        Me.lblInfiltrationTitle.Width = 4.375!
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 10.0!
        Me.Line1.X2 = 0!
        Me.Line1.Y1 = 0!
        Me.Line1.Y2 = 0!
        '
        'VentFocedAirSubReport
        '
        Me.VentFocedAirSubReport.CloseBorder = False
        Me.VentFocedAirSubReport.Height = 0.442!
        Me.VentFocedAirSubReport.Left = 4.483!
        Me.VentFocedAirSubReport.Name = "VentFocedAirSubReport"
        Me.VentFocedAirSubReport.Report = Nothing
        Me.VentFocedAirSubReport.ReportName = "Ventilation & Forced Air"
        Me.VentFocedAirSubReport.Top = 0.07!
        Me.VentFocedAirSubReport.Width = 4.375!
        '
        'CSAInfiltrationVentilationReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        CType(Me.lblInfiltrationTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents InfiltrationSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblInfiltrationTitle As DataDynamics.ActiveReports.Label
    Private WithEvents Line1 As DataDynamics.ActiveReports.Line
    Private WithEvents VentFocedAirSubReport As DataDynamics.ActiveReports.SubReport
End Class
