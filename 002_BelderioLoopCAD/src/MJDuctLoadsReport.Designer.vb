Imports DataDynamics

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MJDuctLoadsReport
    Inherits ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
            End If
            MyBase.Dispose(disposing)
    End Sub
    Private WithEvents Detail1 As ActiveReports.Detail
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJDuctLoadsReport))
        Me.Detail1 = New ActiveReports.Detail()
        Me.LeftDuctLoadsSubReport = New ActiveReports.SubReport()
        Me.MiddleDuctLoadsSubReport = New ActiveReports.SubReport()
        Me.RightDuctLoadsSubReport = New ActiveReports.SubReport()
        Me.GroupLabel = New ActiveReports.Label()
        Me.ReportHeader1 = New ActiveReports.ReportHeader()
        Me.lblDuctLoadTitle = New ActiveReports.Label()
        Me.ReportFooter1 = New ActiveReports.ReportFooter()
        Me.Label1 = New ActiveReports.Label()
        CType(Me.GroupLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDuctLoadTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New ActiveReports.ARControl() {Me.LeftDuctLoadsSubReport, Me.MiddleDuctLoadsSubReport, Me.RightDuctLoadsSubReport, Me.GroupLabel})
        Me.Detail1.Height = 0.52075!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'LeftDuctLoadsSubReport
        '
        Me.LeftDuctLoadsSubReport.CloseBorder = False
        Me.LeftDuctLoadsSubReport.Height = 0.156!
        Me.LeftDuctLoadsSubReport.Left = 0!
        Me.LeftDuctLoadsSubReport.Name = "LeftDuctLoadsSubReport"
        Me.LeftDuctLoadsSubReport.Report = Nothing
        Me.LeftDuctLoadsSubReport.ReportName = "DuctLoadsSubeport"
        Me.LeftDuctLoadsSubReport.Top = 0.25!
        Me.LeftDuctLoadsSubReport.Width = 3.5635!
        '
        'MiddleDuctLoadsSubReport
        '
        Me.MiddleDuctLoadsSubReport.CloseBorder = False
        Me.MiddleDuctLoadsSubReport.Height = 0.1559999!
        Me.MiddleDuctLoadsSubReport.Left = 3.563!
        Me.MiddleDuctLoadsSubReport.Name = "MiddleDuctLoadsSubReport"
        Me.MiddleDuctLoadsSubReport.Report = Nothing
        Me.MiddleDuctLoadsSubReport.ReportName = "DuctLoadsSubeport"
        Me.MiddleDuctLoadsSubReport.Top = 0.25!
        Me.MiddleDuctLoadsSubReport.Width = 3.5635!
        '
        'RightDuctLoadsSubReport
        '
        Me.RightDuctLoadsSubReport.CloseBorder = False
        Me.RightDuctLoadsSubReport.Height = 0.1559999!
        Me.RightDuctLoadsSubReport.Left = 7.327!
        Me.RightDuctLoadsSubReport.Name = "RightDuctLoadsSubReport"
        Me.RightDuctLoadsSubReport.Report = Nothing
        Me.RightDuctLoadsSubReport.ReportName = "DuctLoadsSubeport"
        Me.RightDuctLoadsSubReport.Top = 0.25!
        Me.RightDuctLoadsSubReport.Width = 2.094!
        '
        'GroupLabel
        '
        Me.GroupLabel.Height = 0.2!
        Me.GroupLabel.HyperLink = Nothing
        Me.GroupLabel.Left = 0!
        Me.GroupLabel.Name = "GroupLabel"
        Me.GroupLabel.Style = "font-size: 8pt; font-weight: bold"
        Me.GroupLabel.Text = "GroupLabel"
        Me.GroupLabel.Top = 0.05F
        Me.GroupLabel.Width = 2.917!
        '
        'ReportHeader1
        '
        Me.ReportHeader1.Controls.AddRange(New ActiveReports.ARControl() {Me.lblDuctLoadTitle})
        Me.ReportHeader1.Height = 0.2!
        Me.ReportHeader1.Name = "ReportHeader1"
        '
        'lblDuctLoadTitle
        '
        Me.lblDuctLoadTitle.Height = 0.199!
        Me.lblDuctLoadTitle.HyperLink = Nothing
        Me.lblDuctLoadTitle.Left = 0!
        Me.lblDuctLoadTitle.Name = "lblDuctLoadTitle"
        Me.lblDuctLoadTitle.Style = "font-weight: bold"
        Me.lblDuctLoadTitle.Text = "Duct Loads"
        Me.lblDuctLoadTitle.Top = 0!
        Me.lblDuctLoadTitle.Width = 2.917!
        '
        'ReportFooter1
        '
        Me.ReportFooter1.Controls.AddRange(New ActiveReports.ARControl() {Me.Label1})
        Me.ReportFooter1.Height = 0.199!
        Me.ReportFooter1.Name = "ReportFooter1"
        '
        'Label1
        '
        Me.Label1.Height = 0.199!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 3.563!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 8pt; font-weight: normal; ddo-char-set: 1"
        Me.Label1.Text = "*The number of unconditioned one story risers/drops"
        Me.Label1.Top = 0.025!
        Me.Label1.Width = 2.917!
        '
        'MJDuctLoadsReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10!
        Me.Sections.Add(Me.ReportHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.ReportFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
                    "ont-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.GroupLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDuctLoadTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents LeftDuctLoadsSubReport As ActiveReports.SubReport
    Private WithEvents MiddleDuctLoadsSubReport As ActiveReports.SubReport
    Private WithEvents RightDuctLoadsSubReport As ActiveReports.SubReport
    Private WithEvents ReportHeader1 As ActiveReports.ReportHeader
    Private WithEvents lblDuctLoadTitle As ActiveReports.Label
    Private WithEvents ReportFooter1 As ActiveReports.ReportFooter
    Private WithEvents GroupLabel As ActiveReports.Label
    Private WithEvents Label1 As ActiveReports.Label
End Class
