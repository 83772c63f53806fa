<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MJAEDZonesReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'Required by the Designer
    'All controls need to be disposed on End Report
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeReport()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJAEDZonesReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.AEDZoneReportLeft = New DataDynamics.ActiveReports.SubReport
        Me.AEDZoneReportRight = New DataDynamics.ActiveReports.SubReport
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader
        Me.lblCoolingZoneTitle = New DataDynamics.ActiveReports.Label
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter
        CType(Me.lblCoolingZoneTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.AEDZoneReportLeft, Me.AEDZoneReportRight})
        Me.Detail1.Height = 0.3584159!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'AEDZoneReportLeft
        '
        Me.AEDZoneReportLeft.CloseBorder = False
        Me.AEDZoneReportLeft.Height = 0.145!
        Me.AEDZoneReportLeft.Left = 0.0!
        Me.AEDZoneReportLeft.Name = "AEDZoneReportLeft"
        Me.AEDZoneReportLeft.Report = Nothing
        Me.AEDZoneReportLeft.ReportName = "AEDZoneReportLeft"
        Me.AEDZoneReportLeft.Top = 0.146!
        Me.AEDZoneReportLeft.Width = 3.677!
        '
        'AEDZoneReportRight
        '
        Me.AEDZoneReportRight.CloseBorder = False
        Me.AEDZoneReportRight.Height = 0.145!
        Me.AEDZoneReportRight.Left = 3.75!
        Me.AEDZoneReportRight.Name = "AEDZoneReportRight"
        Me.AEDZoneReportRight.Report = Nothing
        Me.AEDZoneReportRight.ReportName = "AEDZoneReportRight"
        Me.AEDZoneReportRight.Top = 0.146!
        Me.AEDZoneReportRight.Width = 3.677!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblCoolingZoneTitle})
        Me.GroupHeader1.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.FirstDetail
        Me.GroupHeader1.Height = 0.2!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'lblCoolingZoneTitle
        '
        Me.lblCoolingZoneTitle.Height = 0.199!
        Me.lblCoolingZoneTitle.HyperLink = Nothing
        Me.lblCoolingZoneTitle.Left = 0.0!
        Me.lblCoolingZoneTitle.Name = "lblCoolingZoneTitle"
        Me.lblCoolingZoneTitle.Style = "font-family: Arial; font-size: 10pt; font-weight: bold; ddo-char-set: 1"
        Me.lblCoolingZoneTitle.Text = "Cooling Zones"
        Me.lblCoolingZoneTitle.Top = 0.0!
        Me.lblCoolingZoneTitle.Width = 3.123!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.0!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'MJAEDZonesReport
        '
        Me.MasterReport = False
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norm" & _
                        "al; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                        "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblCoolingZoneTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region

    Private WithEvents AEDZoneReportLeft As DataDynamics.ActiveReports.SubReport
    Private WithEvents AEDZoneReportRight As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents lblCoolingZoneTitle As DataDynamics.ActiveReports.Label
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
End Class
