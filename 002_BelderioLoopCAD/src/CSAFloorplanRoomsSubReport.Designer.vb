<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSAFloorplanRoomsSubReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReports Designer requires this method.
    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        ' The report and sections may have references to a data source, which in turn
        ' could keep a reference to the form, and prevent the form from getting disposed.
        ' Therefore, we need to clean up the references.
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeReport()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAFloorplanRoomsSubReport))
        Me.Detail = New DataDynamics.ActiveReports.Detail()
        Me.RoomConstructionSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.lblTitle = New DataDynamics.ActiveReports.Label()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        Me.PageBreak1 = New DataDynamics.ActiveReports.PageBreak()
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.RoomConstructionSubReport})
        Me.Detail.Height = 0.2704166!
        Me.Detail.Name = "Detail"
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
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTitle, Me.PageBreak1})
        Me.GroupHeader1.Height = 0.26875!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'lblTitle
        '
        Me.lblTitle.Height = 0.25!
        Me.lblTitle.HyperLink = Nothing
        Me.lblTitle.Left = 0!
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Style = "font-family: Arial; font-size: 12pt; font-weight: bold; ddo-char-set: 1"
        Me.lblTitle.Text = "CSA Room Details"
        Me.lblTitle.Top = 0!
        Me.lblTitle.Width = 3.75!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.0!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'PageBreak1
        '
        Me.PageBreak1.Height = 0.2!
        Me.PageBreak1.Left = 0!
        Me.PageBreak1.Name = "PageBreak1"
        Me.PageBreak1.Size = New System.Drawing.SizeF(10.0!, 0.2!)
        Me.PageBreak1.Top = 0!
        Me.PageBreak1.Width = 10.0!
        '
        'CSAFloorplanRoomsSubReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
                    "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents RoomConstructionSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents lblTitle As DataDynamics.ActiveReports.Label
    Private WithEvents PageBreak1 As DataDynamics.ActiveReports.PageBreak
End Class
