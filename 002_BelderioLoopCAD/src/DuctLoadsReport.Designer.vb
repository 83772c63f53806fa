<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DuctLoadsReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DuctLoadsReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.DuctLoadsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupLabel = New DataDynamics.ActiveReports.Label()
        Me.ReportHeader1 = New DataDynamics.ActiveReports.ReportHeader()
        Me.lblDuctLoadTitle = New DataDynamics.ActiveReports.Label()
        Me.ReportFooter1 = New DataDynamics.ActiveReports.ReportFooter()
        Me.lblTotalHeat = New DataDynamics.ActiveReports.Label()
        Me.lblTotalCool = New DataDynamics.ActiveReports.Label()
        Me.lblCaption = New DataDynamics.ActiveReports.Label()
        CType(Me.GroupLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDuctLoadTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotalHeat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotalCool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.DuctLoadsSubReport, Me.GroupLabel})
        Me.Detail1.Height = 0.4895003!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'DuctLoadsSubReport
        '
        Me.DuctLoadsSubReport.CloseBorder = False
        Me.DuctLoadsSubReport.Height = 0.115!
        Me.DuctLoadsSubReport.Left = 0.0!
        Me.DuctLoadsSubReport.Name = "DuctLoadsSubReport"
        Me.DuctLoadsSubReport.Report = Nothing
        Me.DuctLoadsSubReport.ReportName = "DuctLoadsSubeport"
        Me.DuctLoadsSubReport.Top = 0.28!
        Me.DuctLoadsSubReport.Width = 9.5!
        '
        'GroupLabel
        '
        Me.GroupLabel.Height = 0.2!
        Me.GroupLabel.HyperLink = Nothing
        Me.GroupLabel.Left = 0.0!
        Me.GroupLabel.Name = "GroupLabel"
        Me.GroupLabel.Style = "font-family: Arial; font-size: 9pt; font-weight: bold; ddo-char-set: 1"
        Me.GroupLabel.Text = "GroupLabel"
        Me.GroupLabel.Top = 0.08!
        Me.GroupLabel.Width = 9.5!
        '
        'ReportHeader1
        '
        Me.ReportHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblDuctLoadTitle, Me.lblCaption})
        Me.ReportHeader1.Height = 0.2315833!
        Me.ReportHeader1.Name = "ReportHeader1"
        '
        'lblDuctLoadTitle
        '
        Me.lblDuctLoadTitle.Height = 0.199!
        Me.lblDuctLoadTitle.HyperLink = Nothing
        Me.lblDuctLoadTitle.Left = 0.0!
        Me.lblDuctLoadTitle.Name = "lblDuctLoadTitle"
        Me.lblDuctLoadTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblDuctLoadTitle.Text = "Duct Loads"
        Me.lblDuctLoadTitle.Top = 0.0!
        Me.lblDuctLoadTitle.Width = 2.917!
        '
        'ReportFooter1
        '
        Me.ReportFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTotalHeat, Me.lblTotalCool})
        Me.ReportFooter1.Height = 0.3749999!
        Me.ReportFooter1.Name = "ReportFooter1"
        '
        'lblTotalHeat
        '
        Me.lblTotalHeat.Height = 0.2!
        Me.lblTotalHeat.HyperLink = Nothing
        Me.lblTotalHeat.Left = 0.0!
        Me.lblTotalHeat.Name = "lblTotalHeat"
        Me.lblTotalHeat.Style = "font-family: Arial; font-size: 9pt; font-weight: normal; ddo-char-set: 0"
        Me.lblTotalHeat.Text = "Total Heat Loss: "
        Me.lblTotalHeat.Top = 0.15!
        Me.lblTotalHeat.Width = 2.917!
        '
        'lblTotalCool
        '
        Me.lblTotalCool.Height = 0.2!
        Me.lblTotalCool.HyperLink = Nothing
        Me.lblTotalCool.Left = 3.052!
        Me.lblTotalCool.Name = "lblTotalCool"
        Me.lblTotalCool.Style = "font-family: Arial; font-size: 9pt; font-weight: normal; ddo-char-set: 0"
        Me.lblTotalCool.Text = "Total Heat Gain: "
        Me.lblTotalCool.Top = 0.15!
        Me.lblTotalCool.Width = 2.917!
        '
        'lblCaption
        '
        Me.lblCaption.Height = 0.01!
        Me.lblCaption.HyperLink = Nothing
        Me.lblCaption.Left = 0.0!
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Style = "font-family: Arial; font-size: 9pt; font-weight: normal; ddo-char-set: 0"
        Me.lblCaption.Text = "Caption"
        Me.lblCaption.Top = 0.199!
        Me.lblCaption.Width = 9.5!
        '
        'DuctLoadsReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.ReportHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.ReportFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" & _
                    "nt-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.GroupLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDuctLoadTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotalHeat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotalCool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCaption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents DuctLoadsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents ReportHeader1 As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents lblDuctLoadTitle As DataDynamics.ActiveReports.Label
    Private WithEvents ReportFooter1 As DataDynamics.ActiveReports.ReportFooter
    Private WithEvents GroupLabel As DataDynamics.ActiveReports.Label
    Private WithEvents lblTotalHeat As DataDynamics.ActiveReports.Label
    Private WithEvents lblTotalCool As DataDynamics.ActiveReports.Label
    Private WithEvents lblCaption As DataDynamics.ActiveReports.Label
End Class
