<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJHeatingCoolingZonesReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReport overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJHeatingCoolingZonesReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.HeatingZonesSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.HeatingRoomsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.CoolingZonesSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.CoolingRoomsSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.HeatingZonesSubReport, Me.HeatingRoomsSubReport, Me.CoolingZonesSubReport, Me.CoolingRoomsSubReport})
        Me.Detail1.Height = 1.063!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'HeatingZonesSubReport
        '
        Me.HeatingZonesSubReport.CloseBorder = False
        Me.HeatingZonesSubReport.Height = 0.135!
        Me.HeatingZonesSubReport.Left = 0.0!
        Me.HeatingZonesSubReport.Name = "HeatingZonesSubReport"
        Me.HeatingZonesSubReport.Report = Nothing
        Me.HeatingZonesSubReport.ReportName = "Heating Rooms Table"
        Me.HeatingZonesSubReport.Top = 0.1!
        Me.HeatingZonesSubReport.Width = 9.5!
        '
        'HeatingRoomsSubReport
        '
        Me.HeatingRoomsSubReport.CloseBorder = False
        Me.HeatingRoomsSubReport.Height = 0.135!
        Me.HeatingRoomsSubReport.Left = 0.0!
        Me.HeatingRoomsSubReport.Name = "HeatingRoomsSubReport"
        Me.HeatingRoomsSubReport.Report = Nothing
        Me.HeatingRoomsSubReport.ReportName = "Heating Rooms Table"
        Me.HeatingRoomsSubReport.Top = 0.335!
        Me.HeatingRoomsSubReport.Width = 9.5!
        '
        'CoolingZonesSubReport
        '
        Me.CoolingZonesSubReport.CloseBorder = False
        Me.CoolingZonesSubReport.Height = 0.135!
        Me.CoolingZonesSubReport.Left = 0.0!
        Me.CoolingZonesSubReport.Name = "CoolingZonesSubReport"
        Me.CoolingZonesSubReport.Report = Nothing
        Me.CoolingZonesSubReport.ReportName = "Heating Rooms Table"
        Me.CoolingZonesSubReport.Top = 0.57!
        Me.CoolingZonesSubReport.Width = 9.5!
        '
        'CoolingRoomsSubReport
        '
        Me.CoolingRoomsSubReport.CloseBorder = False
        Me.CoolingRoomsSubReport.Height = 0.135!
        Me.CoolingRoomsSubReport.Left = 0.0!
        Me.CoolingRoomsSubReport.Name = "CoolingRoomsSubReport"
        Me.CoolingRoomsSubReport.Report = Nothing
        Me.CoolingRoomsSubReport.ReportName = "Heating Rooms Table"
        Me.CoolingRoomsSubReport.Top = 0.805!
        Me.CoolingRoomsSubReport.Width = 9.5!
        '
        'MJHeatingCoolingZonesReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents HeatingZonesSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents HeatingRoomsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents CoolingZonesSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents CoolingRoomsSubReport As DataDynamics.ActiveReports.SubReport
End Class
