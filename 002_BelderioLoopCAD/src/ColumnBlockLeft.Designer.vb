Imports DataDynamics.ActiveReports

Partial Public Class ColumnBlockLeft
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ColumnBlockLeft))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblInfiltrationTitle = New DataDynamics.ActiveReports.Label()
        Me.lblOutdoorTitle = New DataDynamics.ActiveReports.Label()
        Me.InfiltrationSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.OutdoorConSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.LocationSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblInfiltrationTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblInfiltrationTitle, Me.lblOutdoorTitle, Me.InfiltrationSubReport, Me.OutdoorConSubReport, Me.LocationSubReport})
        Me.Detail1.Height = 0.894!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'lblInfiltrationTitle
        '
        Me.lblInfiltrationTitle.Height = 0.165!
        Me.lblInfiltrationTitle.HyperLink = Nothing
        Me.lblInfiltrationTitle.Left = 0!
        Me.lblInfiltrationTitle.Name = "lblInfiltrationTitle"
        Me.lblInfiltrationTitle.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lblInfiltrationTitle.Text = "Infiltration"
        Me.lblInfiltrationTitle.Top = 0.487!
        Me.lblInfiltrationTitle.Width = 2.5!
        '
        'lblOutdoorTitle
        '
        Me.lblOutdoorTitle.Height = 0.165!
        Me.lblOutdoorTitle.HyperLink = Nothing
        Me.lblOutdoorTitle.Left = 0!
        Me.lblOutdoorTitle.Name = "lblOutdoorTitle"
        Me.lblOutdoorTitle.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lblOutdoorTitle.Text = "Outdoor Conditions"
        Me.lblOutdoorTitle.Top = 0.0!
        Me.lblOutdoorTitle.Width = 2.5!
        '
        'InfiltrationSubReport
        '
        Me.InfiltrationSubReport.CloseBorder = False
        Me.InfiltrationSubReport.Height = 0.134!
        Me.InfiltrationSubReport.Left = 0!
        Me.InfiltrationSubReport.Name = "InfiltrationSubReport"
        Me.InfiltrationSubReport.Report = Nothing
        Me.InfiltrationSubReport.ReportName = "Infiltration"
        Me.InfiltrationSubReport.Top = 0.662!
        Me.InfiltrationSubReport.Width = 2.5!
        '
        'OutdoorConSubReport
        '
        Me.OutdoorConSubReport.CloseBorder = False
        Me.OutdoorConSubReport.Height = 0.134!
        Me.OutdoorConSubReport.Left = 0!
        Me.OutdoorConSubReport.Name = "OutdoorConSubReport"
        Me.OutdoorConSubReport.Report = Nothing
        Me.OutdoorConSubReport.ReportName = "Outdoor Conditions"
        Me.OutdoorConSubReport.Top = 0.299!
        Me.OutdoorConSubReport.Width = 2.5!
        '
        'LocationSubReport
        '
        Me.LocationSubReport.CloseBorder = False
        Me.LocationSubReport.Height = 0.134!
        Me.LocationSubReport.Left = 0!
        Me.LocationSubReport.Name = "LocationSubReport"
        Me.LocationSubReport.Report = Nothing
        Me.LocationSubReport.ReportName = "Outdoor Conditions Location"
        Me.LocationSubReport.Top = 0.165!
        Me.LocationSubReport.Width = 2.5!
        '
        'ColumnBlockLeft
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0!
        Me.PageSettings.Margins.Left = 0!
        Me.PageSettings.Margins.Right = 0!
        Me.PageSettings.Margins.Top = 0!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 2.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: no" &
                        "rmal; font-size: 10pt; color: Black; ddo-char-set: 186", "Normal"))
        CType(Me.lblInfiltrationTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents lblInfiltrationTitle As DataDynamics.ActiveReports.Label
    Private WithEvents lblOutdoorTitle As DataDynamics.ActiveReports.Label
    Private WithEvents InfiltrationSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents OutdoorConSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents LocationSubReport As DataDynamics.ActiveReports.SubReport
End Class
