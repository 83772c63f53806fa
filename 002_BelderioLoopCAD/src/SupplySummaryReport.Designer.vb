Imports Belderio.CAD.Application
Imports DataDynamics.ActiveReports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SupplySummaryReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SupplySummaryReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.SupplyLabel = New DataDynamics.ActiveReports.Label()
        Me.ManifoldReport = New DataDynamics.ActiveReports.SubReport()
        Me.SupplyHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.SupplySummarySubReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.lblSupplySummaryNotes = New DataDynamics.ActiveReports.Label()
        Me.lblSupplemental = New DataDynamics.ActiveReports.Label()
        Me.ManifoldSummarySubReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        CType(Me.SupplyLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupplySummaryNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupplemental, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.SupplyLabel, Me.ManifoldReport})
        Me.Detail1.Height = 0.7800834!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'SupplyLabel
        '
        Me.SupplyLabel.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.SupplyLabel.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.SupplyLabel.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.SupplyLabel.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.SupplyLabel.Height = 0.284!
        Me.SupplyLabel.HyperLink = Nothing
        Me.SupplyLabel.Left = 0!
        Me.SupplyLabel.Name = "SupplyLabel"
        Me.SupplyLabel.Padding = New DataDynamics.ActiveReports.PaddingEx(2, 2, 2, 2)
        Me.SupplyLabel.Style = "background-color: LightGrey; font-size: 11.25pt; font-weight: bold; vertical-alig" &
    "n: middle"
        Me.SupplyLabel.Text = "Manifolds"
        Me.SupplyLabel.Top = 0.09999999!
        Me.SupplyLabel.Width = 9.937!
        '
        'ManifoldReport
        '
        Me.ManifoldReport.CloseBorder = False
        Me.ManifoldReport.Height = 0.3226667!
        Me.ManifoldReport.Left = 0!
        Me.ManifoldReport.Name = "ManifoldReport"
        Me.ManifoldReport.Report = Nothing
        Me.ManifoldReport.ReportName = "Manifolds"
        Me.ManifoldReport.Top = 0.434!
        Me.ManifoldReport.Width = 9.937!
        '
        'SupplyHeader
        '
        Me.SupplyHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.SupplySummarySubReport, Me.Label1, Me.lblSupplySummaryNotes, Me.lblSupplemental, Me.ManifoldSummarySubReport, Me.Label2})
        Me.SupplyHeader.Height = 1.979334!
        Me.SupplyHeader.Name = "SupplyHeader"
        '
        'SupplySummarySubReport
        '
        Me.SupplySummarySubReport.CloseBorder = False
        Me.SupplySummarySubReport.Height = 0.333!
        Me.SupplySummarySubReport.Left = 0!
        Me.SupplySummarySubReport.Name = "SupplySummarySubReport"
        Me.SupplySummarySubReport.Report = Nothing
        Me.SupplySummarySubReport.ReportName = "SubReport1"
        Me.SupplySummarySubReport.Top = 0.614!
        Me.SupplySummarySubReport.Width = 9.937!
        '
        'Label1
        '
        Me.Label1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label1.Height = 0.284!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "background-color: LightGrey; font-size: 11.25pt; font-weight: bold; vertical-alig" &
    "n: middle"
        Me.Label1.Text = "Supply Summary"
        Me.Label1.Top = 0.252!
        Me.Label1.Width = 9.937!
        '
        'lblSupplySummaryNotes
        '
        Me.lblSupplySummaryNotes.Height = 0.138!
        Me.lblSupplySummaryNotes.HyperLink = Nothing
        Me.lblSupplySummaryNotes.Left = 0!
        Me.lblSupplySummaryNotes.Name = "lblSupplySummaryNotes"
        Me.lblSupplySummaryNotes.Style = "font-size: 6pt; ddo-char-set: 1"
        Me.lblSupplySummaryNotes.Text = ""
        Me.lblSupplySummaryNotes.Top = 0.9670001!
        Me.lblSupplySummaryNotes.Width = 9.937!
        '
        'lblSupplemental
        '
        Me.lblSupplemental.Height = 0.168!
        Me.lblSupplemental.HyperLink = Nothing
        Me.lblSupplemental.Left = 0!
        Me.lblSupplemental.Name = "lblSupplemental"
        Me.lblSupplemental.Style = "color: Red; font-family: Arial; font-size: 9pt; font-weight: normal; ddo-char-se" &
    "t: 0"
        Me.lblSupplemental.Text = "Note that this project has rooms that may require a supplemental heat supply to " &
    "meet the design load."
        Me.lblSupplemental.Top = 0.02999997!
        Me.lblSupplemental.Width = 9.937!
        '
        'ManifoldSummarySubReport
        '
        Me.ManifoldSummarySubReport.CloseBorder = False
        Me.ManifoldSummarySubReport.Height = 0.3226667!
        Me.ManifoldSummarySubReport.Left = 0!
        Me.ManifoldSummarySubReport.Name = "ManifoldSummarySubReport"
        Me.ManifoldSummarySubReport.Report = Nothing
        Me.ManifoldSummarySubReport.ReportName = "Manifolds"
        Me.ManifoldSummarySubReport.Top = 1.53!
        Me.ManifoldSummarySubReport.Width = 9.937!
        '
        'Label2
        '
        Me.Label2.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label2.Height = 0.284!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0!
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New DataDynamics.ActiveReports.PaddingEx(2, 2, 2, 2)
        Me.Label2.Style = "background-color: LightGrey; font-size: 11.25pt; font-weight: bold; vertical-alig" &
    "n: middle"
        Me.Label2.Text = "Manifold Summary"
        Me.Label2.Top = 1.196!
        Me.Label2.Width = 9.937!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'SupplySummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.SupplyHeader)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: n" &
            "ormal; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.SupplyLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupplySummaryNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupplemental, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents SupplyHeader As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents SupplySummarySubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents SupplyLabel As DataDynamics.ActiveReports.Label
    Private WithEvents ManifoldReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupplySummaryNotes As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupplemental As DataDynamics.ActiveReports.Label
    Private WithEvents ManifoldSummarySubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
End Class
