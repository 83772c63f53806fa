<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MJAEDRoomsReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJAEDRoomsReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.AEDRoomReportLeft = New DataDynamics.ActiveReports.SubReport()
        Me.AEDRoomReportRight = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.lblCoolingZoneTitle = New DataDynamics.ActiveReports.Label()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        CType(Me.lblCoolingZoneTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        ' 
        ' Detail1
        ' 
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.AEDRoomReportLeft, Me.AEDRoomReportRight})
        Me.Detail1.Height = 0.3479993!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        ' 
        ' AEDRoomReportLeft
        ' 
        Me.AEDRoomReportLeft.CloseBorder = False
        Me.AEDRoomReportLeft.Height = 0.145!
        Me.AEDRoomReportLeft.Left = 0.0!
        Me.AEDRoomReportLeft.Name = "AEDRoomReportLeft"
        Me.AEDRoomReportLeft.Report = Nothing
        Me.AEDRoomReportLeft.ReportName = "AEDRoomReportLeft"
        Me.AEDRoomReportLeft.Top = 0.146!
        Me.AEDRoomReportLeft.Width = 3.677!
        ' 
        ' AEDRoomReportRight
        ' 
        Me.AEDRoomReportRight.CloseBorder = False
        Me.AEDRoomReportRight.Height = 0.145!
        Me.AEDRoomReportRight.Left = 3.75!
        Me.AEDRoomReportRight.Name = "AEDRoomReportRight"
        Me.AEDRoomReportRight.Report = Nothing
        Me.AEDRoomReportRight.ReportName = "AEDRoomReportRight"
        Me.AEDRoomReportRight.Top = 0.146!
        Me.AEDRoomReportRight.Width = 3.677!
        ' 
        ' GroupHeader1
        ' 
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblCoolingZoneTitle})
        Me.GroupHeader1.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.FirstDetail
        Me.GroupHeader1.Height = 0.2!
        Me.GroupHeader1.Name = "GroupHeader1"
        ' 
        ' lblCoolingZoneTitle
        ' 
        Me.lblCoolingZoneTitle.Height = 0.199!
        Me.lblCoolingZoneTitle.HyperLink = Nothing
        Me.lblCoolingZoneTitle.Left = 0.0!
        Me.lblCoolingZoneTitle.Name = "lblCoolingZoneTitle"
        Me.lblCoolingZoneTitle.Style = "font-family: Arial; font-size: 10pt; font-weight: bold; ddo-char-set: 1"
        Me.lblCoolingZoneTitle.Text = "Cooling Rooms"
        Me.lblCoolingZoneTitle.Top = 0.0!
        Me.lblCoolingZoneTitle.Width = 3.123!
        ' 
        ' GroupFooter1
        ' 
        Me.GroupFooter1.Height = 0.0!
        Me.GroupFooter1.Name = "GroupFooter1"
        ' 
        ' MJAEDRoomsReport
        ' 
        Me.MasterReport = False
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" & "ont-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblCoolingZoneTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents AEDRoomReportLeft As DataDynamics.ActiveReports.SubReport
    Private WithEvents AEDRoomReportRight As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents lblCoolingZoneTitle As DataDynamics.ActiveReports.Label
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
End Class
