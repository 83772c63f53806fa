<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class HeatLossSummaryReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeReport()
        Dim resources As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(GetType(HeatLossSummaryReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.RoomsSubReport = New DataDynamics.ActiveReports.SubReport
        Me.FloorplanNameLabel = New DataDynamics.ActiveReports.Label
        Me.FloorplanSubTitleLabel = New DataDynamics.ActiveReports.Label
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader
        Me.LoadCalculationSummarySubReport = New DataDynamics.ActiveReports.SubReport
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.TotalProjectSubReport = New DataDynamics.ActiveReports.SubReport
        Me.Label2 = New DataDynamics.ActiveReports.Label
        Me.Label4 = New DataDynamics.ActiveReports.Label
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter
        Me.Line1 = New DataDynamics.ActiveReports.Line
        CType(Me.FloorplanNameLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FloorplanSubTitleLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.RoomsSubReport, Me.FloorplanNameLabel, Me.FloorplanSubTitleLabel})
        Me.Detail1.Height = 1.3125!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'RoomsSubReport
        '
        Me.RoomsSubReport.CloseBorder = False
        Me.RoomsSubReport.Height = 0.5625!
        Me.RoomsSubReport.Left = 0.0!
        Me.RoomsSubReport.Name = "RoomsSubReport"
        Me.RoomsSubReport.Report = Nothing
        Me.RoomsSubReport.ReportName = "SubReport2"
        Me.RoomsSubReport.Top = 0.625!
        Me.RoomsSubReport.Width = 9.9375!
        '
        'FloorplanNameLabel
        '
        Me.FloorplanNameLabel.Height = 0.1875!
        Me.FloorplanNameLabel.HyperLink = Nothing
        Me.FloorplanNameLabel.Left = 0.0!
        Me.FloorplanNameLabel.Name = "FloorplanNameLabel"
        Me.FloorplanNameLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.FloorplanNameLabel.Text = "Label3"
        Me.FloorplanNameLabel.Top = 0.1875!
        Me.FloorplanNameLabel.Width = 4.3125!
        '
        'FloorplanSubTitleLabel
        '
        Me.FloorplanSubTitleLabel.Height = 0.1875!
        Me.FloorplanSubTitleLabel.HyperLink = Nothing
        Me.FloorplanSubTitleLabel.Left = 0.0!
        Me.FloorplanSubTitleLabel.Name = "FloorplanSubTitleLabel"
        Me.FloorplanSubTitleLabel.Style = ""
        Me.FloorplanSubTitleLabel.Text = "Label3"
        Me.FloorplanSubTitleLabel.Top = 0.375!
        Me.FloorplanSubTitleLabel.Width = 4.375!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.LoadCalculationSummarySubReport, Me.Label1, Me.TotalProjectSubReport, Me.Label2, Me.Label4, Me.Line1})
        Me.GroupHeader1.Height = 2.572917!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'LoadCalculationSummarySubReport
        '
        Me.LoadCalculationSummarySubReport.CloseBorder = False
        Me.LoadCalculationSummarySubReport.Height = 1.0!
        Me.LoadCalculationSummarySubReport.Left = 0.0!
        Me.LoadCalculationSummarySubReport.Name = "LoadCalculationSummarySubReport"
        Me.LoadCalculationSummarySubReport.Report = Nothing
        Me.LoadCalculationSummarySubReport.ReportName = "SubReport1"
        Me.LoadCalculationSummarySubReport.Top = 0.373!
        Me.LoadCalculationSummarySubReport.Width = 9.9375!
        '
        'Label1
        '
        Me.Label1.Height = 0.25!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Load Calculation Results"
        Me.Label1.Top = 1.5285!
        Me.Label1.Width = 3.75!
        '
        'TotalProjectSubReport
        '
        Me.TotalProjectSubReport.CloseBorder = False
        Me.TotalProjectSubReport.Height = 0.5625!
        Me.TotalProjectSubReport.Left = 0.0!
        Me.TotalProjectSubReport.Name = "TotalProjectSubReport"
        Me.TotalProjectSubReport.Report = Nothing
        Me.TotalProjectSubReport.ReportName = "SubReport2"
        Me.TotalProjectSubReport.Top = 2.0285!
        Me.TotalProjectSubReport.Width = 9.9375!
        '
        'Label2
        '
        Me.Label2.Height = 0.25!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.0!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Load Calculation Summary"
        Me.Label2.Top = 6.050007E-02!
        Me.Label2.Width = 3.75!
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 0.0!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.Label4.Text = "Total Project"
        Me.Label4.Top = 1.841!
        Me.Label4.Width = 5.0!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.0!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.4575!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 0.0!
        Me.Line1.X2 = 10.0!
        Me.Line1.Y1 = 1.4575!
        Me.Line1.Y2 = 1.4575!
        '
        'HeatLossSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: nor" & _
                    "mal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.FloorplanNameLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FloorplanSubTitleLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents FloorplanSubTitleLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents FloorplanNameLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents RoomsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Friend WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents LoadCalculationSummarySubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
    Friend WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents TotalProjectSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents Label4 As DataDynamics.ActiveReports.Label
    Private WithEvents Line1 As DataDynamics.ActiveReports.Line
End Class
