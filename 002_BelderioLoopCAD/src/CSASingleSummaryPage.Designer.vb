<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CSASingleSummaryPage
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSASingleSummaryPage))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblOutdoorTitle = New DataDynamics.ActiveReports.Label()
        Me.OutdoorConSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.IndoorConSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblIndoorTitle = New DataDynamics.ActiveReports.Label()
        CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblIndoorTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblOutdoorTitle, Me.OutdoorConSubReport, Me.IndoorConSubReport, Me.lblIndoorTitle})
        Me.Detail1.Height = 0.7187497!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'lblOutdoorTitle
        '
        Me.lblOutdoorTitle.Height = 0.165!
        Me.lblOutdoorTitle.HyperLink = Nothing
        Me.lblOutdoorTitle.Left = 0!
        Me.lblOutdoorTitle.Name = "lblOutdoorTitle"
        Me.lblOutdoorTitle.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lblOutdoorTitle.Text = "Outdoor Conditions"
        Me.lblOutdoorTitle.Top = 0!
        Me.lblOutdoorTitle.Width = 2.45!
        '
        'OutdoorConSubReport
        '
        Me.OutdoorConSubReport.CloseBorder = False
        Me.OutdoorConSubReport.Height = 0.134!
        Me.OutdoorConSubReport.Left = 0!
        Me.OutdoorConSubReport.Name = "OutdoorConSubReport"
        Me.OutdoorConSubReport.Report = Nothing
        Me.OutdoorConSubReport.ReportName = "Outdoor Conditions"
        Me.OutdoorConSubReport.Top = 0.165!
        Me.OutdoorConSubReport.Width = 2.45!
        '
        'IndoorConSubReport
        '
        Me.IndoorConSubReport.CloseBorder = False
        Me.IndoorConSubReport.Height = 0.134!
        Me.IndoorConSubReport.Left = 0!
        Me.IndoorConSubReport.Name = "IndoorConSubReport"
        Me.IndoorConSubReport.Report = Nothing
        Me.IndoorConSubReport.ReportName = "Indoor Conditions"
        Me.IndoorConSubReport.Top = 0.518!
        Me.IndoorConSubReport.Width = 2.45!
        '
        'lblIndoorTitle
        '
        Me.lblIndoorTitle.Height = 0.165!
        Me.lblIndoorTitle.HyperLink = Nothing
        Me.lblIndoorTitle.Left = 0!
        Me.lblIndoorTitle.Name = "lblIndoorTitle"
        Me.lblIndoorTitle.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lblIndoorTitle.Text = "Indoor Conditions"
        Me.lblIndoorTitle.Top = 0.353!
        Me.lblIndoorTitle.Width = 2.45!
        '
        'CSASingleSummaryPage
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0!
        Me.PageSettings.Margins.Left = 0!
        Me.PageSettings.Margins.Right = 0!
        Me.PageSettings.Margins.Top = 0!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 2.45!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black; ddo-char-set: 186", "Normal"))
        CType(Me.lblOutdoorTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblIndoorTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblOutdoorTitle As DataDynamics.ActiveReports.Label
    Private WithEvents OutdoorConSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents IndoorConSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblIndoorTitle As DataDynamics.ActiveReports.Label

End Class
