Imports Belderio.Reports
Imports Belderio.Units

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SummaryCalculationSettingsReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblInfiltrationTitle As DataDynamics.ActiveReports.Label
    Private WithEvents InfiltrationSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents VentHeatSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblVentTitle As DataDynamics.ActiveReports.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SummaryCalculationSettingsReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblInfiltrationTitle = New DataDynamics.ActiveReports.Label()
        Me.InfiltrationSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.VentHeatSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblVentTitle = New DataDynamics.ActiveReports.Label()
        CType(Me.lblInfiltrationTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVentTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblInfiltrationTitle, Me.InfiltrationSubReport, Me.VentHeatSubReport, Me.lblVentTitle})
        Me.Detail1.Height = 0.7125!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'lblInfiltrationTitle
        '
        Me.lblInfiltrationTitle.Height = 0.165!
        Me.lblInfiltrationTitle.HyperLink = Nothing
        Me.lblInfiltrationTitle.Left = 0.0!
        Me.lblInfiltrationTitle.Name = "lblInfiltrationTitle"
        Me.lblInfiltrationTitle.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lblInfiltrationTitle.Text = "Infiltration"
        Me.lblInfiltrationTitle.Top = 0.0!
        Me.lblInfiltrationTitle.Width = 2.45!
        '
        'InfiltrationSubReport
        '
        Me.InfiltrationSubReport.CloseBorder = False
        Me.InfiltrationSubReport.Height = 0.134!
        Me.InfiltrationSubReport.Left = 0.0!
        Me.InfiltrationSubReport.Name = "InfiltrationSubReport"
        Me.InfiltrationSubReport.Report = Nothing
        Me.InfiltrationSubReport.ReportName = "Infiltration"
        Me.InfiltrationSubReport.Top = 0.165!
        Me.InfiltrationSubReport.Width = 2.45!
        '
        'VentHeatSubReport
        '
        Me.VentHeatSubReport.CloseBorder = False
        Me.VentHeatSubReport.Height = 0.134!
        Me.VentHeatSubReport.Left = 0.0!
        Me.VentHeatSubReport.Name = "VentHeatSubReport"
        Me.VentHeatSubReport.Report = Nothing
        Me.VentHeatSubReport.ReportName = "Ventilation"
        Me.VentHeatSubReport.Top = 0.518!
        Me.VentHeatSubReport.Width = 2.45!
        '
        'lblVentTitle
        '
        Me.lblVentTitle.Height = 0.165!
        Me.lblVentTitle.HyperLink = Nothing
        Me.lblVentTitle.Left = 0.0!
        Me.lblVentTitle.Name = "lblVentTitle"
        Me.lblVentTitle.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lblVentTitle.Text = "Ventilation"
        Me.lblVentTitle.Top = 0.353!
        Me.lblVentTitle.Width = 2.45!
        '
        'SummaryCalculationSettingsReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.0!
        Me.PageSettings.Margins.Left = 0.0!
        Me.PageSettings.Margins.Right = 0.0!
        Me.PageSettings.Margins.Top = 0.0!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 2.45!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black; ddo-char-set: 186", "Normal"))
        CType(Me.lblInfiltrationTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVentTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
End Class
