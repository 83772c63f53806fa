<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RadiantPanelReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RadiantPanelReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.PanelPicture = New DataDynamics.ActiveReports.Picture()
        Me.PanelNameLabel = New DataDynamics.ActiveReports.Label()
        Me.PanelDetailsReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        Me.SummaryReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        Me.GroupHeader2 = New DataDynamics.ActiveReports.GroupHeader()
        Me.Label3 = New DataDynamics.ActiveReports.Label()
        Me.GroupFooter2 = New DataDynamics.ActiveReports.GroupFooter()
        DirectCast(Me.PanelPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.PanelNameLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.PanelPicture, Me.PanelNameLabel, Me.PanelDetailsReport})
        Me.Detail1.Height = 2.375!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'PanelPicture
        '
        Me.PanelPicture.Height = 2.1875!
        Me.PanelPicture.ImageData = Nothing
        Me.PanelPicture.Left = 5.6875!
        Me.PanelPicture.Name = "PanelPicture"
        Me.PanelPicture.SizeMode = DataDynamics.ActiveReports.SizeModes.Zoom
        Me.PanelPicture.Top = 0.0625!
        Me.PanelPicture.Width = 4.125!
        '
        'PanelNameLabel
        '
        Me.PanelNameLabel.Height = 0.1875!
        Me.PanelNameLabel.HyperLink = Nothing
        Me.PanelNameLabel.Left = 0!
        Me.PanelNameLabel.Name = "PanelNameLabel"
        Me.PanelNameLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.PanelNameLabel.Text = "Label2"
        Me.PanelNameLabel.Top = 0.0625!
        Me.PanelNameLabel.Width = 5.5!
        '
        'PanelDetailsReport
        '
        Me.PanelDetailsReport.CanShrink = False
        Me.PanelDetailsReport.CloseBorder = False
        Me.PanelDetailsReport.Height = 1.9375!
        Me.PanelDetailsReport.Left = 0!
        Me.PanelDetailsReport.Name = "PanelDetailsReport"
        Me.PanelDetailsReport.Report = Nothing
        Me.PanelDetailsReport.ReportName = "PanelDetailsReport"
        Me.PanelDetailsReport.Top = 0.3125!
        Me.PanelDetailsReport.Width = 5.5!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label1, Me.Line1, Me.SummaryReport})
        Me.GroupHeader1.Height = 1.166667!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'Label1
        '
        Me.Label1.Height = 0.25!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Design Conditions and Summary"
        Me.Label1.Top = 0.0625!
        Me.Label1.Width = 5.6875!
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.0625!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 0!
        Me.Line1.X2 = 10.0!
        Me.Line1.Y1 = 1.0625!
        Me.Line1.Y2 = 1.0625!
        '
        'SummaryReport
        '
        Me.SummaryReport.CloseBorder = False
        Me.SummaryReport.Height = 0.5625!
        Me.SummaryReport.Left = 0!
        Me.SummaryReport.Name = "SummaryReport"
        Me.SummaryReport.Report = Nothing
        Me.SummaryReport.ReportName = "SummaryReport"
        Me.SummaryReport.Top = 0.375!
        Me.SummaryReport.Width = 9.9375!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.0!
        Me.GroupFooter1.Name = "GroupFooter1"
        Me.GroupFooter1.Visible = False
        '
        'GroupHeader2
        '
        Me.GroupHeader2.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label3})
        Me.GroupHeader2.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.FirstDetail
        Me.GroupHeader2.Height = 0.3125!
        Me.GroupHeader2.KeepTogether = True
        Me.GroupHeader2.Name = "GroupHeader2"
        '
        'Label3
        '
        Me.Label3.Height = 0.25!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0!
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label3.Text = "Radiant Panel Details"
        Me.Label3.Top = 0.06!
        Me.Label3.Width = 5.6875!
        '
        'GroupFooter2
        '
        Me.GroupFooter2.Height = 0.0!
        Me.GroupFooter2.Name = "GroupFooter2"
        '
        'RadiantPanelReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.GroupHeader2)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter2)
        Me.Sections.Add(Me.GroupFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
                    "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        DirectCast(Me.PanelPicture, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.PanelNameLabel, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents PanelPicture As DataDynamics.ActiveReports.Picture
    Friend WithEvents PanelNameLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
    Friend WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents SummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents PanelDetailsReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader2 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Label3 As DataDynamics.ActiveReports.Label
    Private WithEvents GroupFooter2 As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
End Class
