<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSARoomLoadConstructionSubReport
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSARoomLoadConstructionSubReport))
        Me.Detail = New DataDynamics.ActiveReports.Detail()
        Me.RoomConstructionSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.RoomGlazingSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.RoomFoundationSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.RoomLoadSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblFloorplanRoom = New DataDynamics.ActiveReports.Label()
        CType(Me.lblFloorplanRoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.RoomConstructionSubReport, Me.RoomGlazingSubReport, Me.RoomFoundationSubReport, Me.RoomLoadSubReport, Me.lblFloorplanRoom})
        Me.Detail.Height = 0.6766666!
        Me.Detail.Name = "Detail"
        Me.Detail.NewPage = DataDynamics.ActiveReports.NewPage.After
        '
        'RoomConstructionSubReport
        '
        Me.RoomConstructionSubReport.CloseBorder = False
        Me.RoomConstructionSubReport.Height = 0.01!
        Me.RoomConstructionSubReport.Left = 0.23!
        Me.RoomConstructionSubReport.Name = "RoomConstructionSubReport"
        Me.RoomConstructionSubReport.Report = Nothing
        Me.RoomConstructionSubReport.ReportName = "Construction"
        Me.RoomConstructionSubReport.Top = 0.4177777!
        Me.RoomConstructionSubReport.Width = 9.5!
        '
        'RoomGlazingSubReport
        '
        Me.RoomGlazingSubReport.CloseBorder = False
        Me.RoomGlazingSubReport.Height = 0.01!
        Me.RoomGlazingSubReport.Left = 0.23!
        Me.RoomGlazingSubReport.Name = "RoomGlazingSubReport"
        Me.RoomGlazingSubReport.Report = Nothing
        Me.RoomGlazingSubReport.ReportName = "Glazing"
        Me.RoomGlazingSubReport.Top = 0.513222!
        Me.RoomGlazingSubReport.Width = 9.5!
        '
        'RoomFoundationSubReport
        '
        Me.RoomFoundationSubReport.CloseBorder = False
        Me.RoomFoundationSubReport.Height = 0.01!
        Me.RoomFoundationSubReport.Left = 0.23!
        Me.RoomFoundationSubReport.Name = "RoomFoundationSubReport"
        Me.RoomFoundationSubReport.Report = Nothing
        Me.RoomFoundationSubReport.ReportName = "Foundation"
        Me.RoomFoundationSubReport.Top = 0.6086664!
        Me.RoomFoundationSubReport.Width = 9.5!
        '
        'RoomLoadSubReport
        '
        Me.RoomLoadSubReport.CloseBorder = False
        Me.RoomLoadSubReport.Height = 0.01!
        Me.RoomLoadSubReport.Left = 0.23!
        Me.RoomLoadSubReport.Name = "RoomLoadSubReport"
        Me.RoomLoadSubReport.Report = Nothing
        Me.RoomLoadSubReport.ReportName = "Room Load Breakdown"
        Me.RoomLoadSubReport.Top = 0.3223333!
        Me.RoomLoadSubReport.Width = 9.5!
        '
        'lblFloorplanRoom
        '
        Me.lblFloorplanRoom.Height = 0.199!
        Me.lblFloorplanRoom.HyperLink = Nothing
        Me.lblFloorplanRoom.Left = 0.23!
        Me.lblFloorplanRoom.Name = "lblFloorplanRoom"
        Me.lblFloorplanRoom.Style = "font-family: Arial; font-size: 11.25pt; font-weight: bold; ddo-char-set: 0"
        Me.lblFloorplanRoom.Text = "Room Name [Floorplan Name]"
        Me.lblFloorplanRoom.Top = 0.07!
        Me.lblFloorplanRoom.Width = 2.906!
        '
        'CSARoomLoadConstructionSubReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.Detail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
                    "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblFloorplanRoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents RoomConstructionSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents RoomGlazingSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents RoomFoundationSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents RoomLoadSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblFloorplanRoom As DataDynamics.ActiveReports.Label
End Class
