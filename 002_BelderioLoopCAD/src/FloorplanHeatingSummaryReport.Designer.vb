Imports System.ComponentModel
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class FloorplanHeatingSummaryReport
    Inherits ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents FloorplanHeatingSummaryDetail As Detail
    Friend WithEvents RoomSubReport As SubReport
#Region "ActiveReport Designer generated code"
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As Resources.ResourceManager = New Resources.ResourceManager(GetType(FloorplanHeatingSummaryReport))
        Me.FloorplanHeatingSummaryDetail = New DataDynamics.ActiveReports.Detail()
        Me.RoomSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'FloorplanHeatingSummaryDetail
        '
        Me.FloorplanHeatingSummaryDetail.ColumnSpacing = 0.0!
        Me.FloorplanHeatingSummaryDetail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.RoomSubReport})
        Me.FloorplanHeatingSummaryDetail.Height = 0.2916666!
        Me.FloorplanHeatingSummaryDetail.Name = "FloorplanHeatingSummaryDetail"
        '
        'RoomSubReport
        '
        Me.RoomSubReport.CloseBorder = False
        Me.RoomSubReport.Height = 0.2!
        Me.RoomSubReport.Left = 0.0625!
        Me.RoomSubReport.Name = "RoomSubReport"
        Me.RoomSubReport.Report = Nothing
        Me.RoomSubReport.ReportName = "RoomsSubReport"
        Me.RoomSubReport.Top = 0.0!
        Me.RoomSubReport.Width = 9.25!
        '
        'FloorplanHeatingSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.375!
        Me.Sections.Add(Me.FloorplanHeatingSummaryDetail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
                    "nt-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali" &
                    "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region

End Class
