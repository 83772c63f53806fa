<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSARoomLoadMasterReport
    Inherits CAD.Application.MasterReportLandscape
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSARoomLoadMasterReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.RoomConstructionSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        Me.lblTitle = New DataDynamics.ActiveReports.Label()
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.RoomConstructionSubReport})
        Me.Detail1.Height = 0.2720505!
        Me.Detail1.Name = "Detail1"
        Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.After
        '
        'RoomConstructionSubReport
        '
        Me.RoomConstructionSubReport.CloseBorder = False
        Me.RoomConstructionSubReport.Height = 0.1773005!
        Me.RoomConstructionSubReport.Left = 0!
        Me.RoomConstructionSubReport.Name = "RoomConstructionSubReport"
        Me.RoomConstructionSubReport.Report = Nothing
        Me.RoomConstructionSubReport.ReportName = "Room Construction Report"
        Me.RoomConstructionSubReport.Top = 0!
        Me.RoomConstructionSubReport.Width = 9.761!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTitle})
        Me.GroupHeader1.Height = 0.3333333!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'lblTitle
        '
        Me.lblTitle.Height = 0.25!
        Me.lblTitle.HyperLink = Nothing
        Me.lblTitle.Left = 0!
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Style = "font-family: Arial; font-size: 12pt; font-weight: bold; ddo-char-set: 1"
        Me.lblTitle.Text = "CSA Room Details"
        Me.lblTitle.Top = 0.1!
        Me.lblTitle.Width = 3.75!
        '
        'CSARoomLoadMasterReport
        '
        Me.GeneralDisclaimer = ""
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents lblTitle As DataDynamics.ActiveReports.Label
    Private WithEvents RoomConstructionSubReport As DataDynamics.ActiveReports.SubReport
End Class
