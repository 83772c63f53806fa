<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MJFloorplanLevelsReport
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJFloorplanLevelsReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblFloorplanTitle = New DataDynamics.ActiveReports.Label()
        Me.Floorplan1SubReport = New DataDynamics.ActiveReports.SubReport()
        Me.Floorplan2SubReport = New DataDynamics.ActiveReports.SubReport()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        CType(Me.lblFloorplanTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblFloorplanTitle, Me.Floorplan1SubReport, Me.Floorplan2SubReport, Me.Line1})
        Me.Detail1.Height = 0.5205!
        Me.Detail1.Name = "Detail1"
        '
        'lblFloorplanTitle
        '
        Me.lblFloorplanTitle.Height = 0.199!
        Me.lblFloorplanTitle.HyperLink = Nothing
        Me.lblFloorplanTitle.Left = 0.0!
        Me.lblFloorplanTitle.Name = "lblFloorplanTitle"
        Me.lblFloorplanTitle.Style = "font-family: Arial; font-weight: bold"
        Me.lblFloorplanTitle.Text = "Floorplan/Levels"
        Me.lblFloorplanTitle.Top = 0.07!
        Me.lblFloorplanTitle.Width = 8.858001!
        '
        'Floorplan1SubReport
        '
        Me.Floorplan1SubReport.CloseBorder = False
        Me.Floorplan1SubReport.Height = 0.187!
        Me.Floorplan1SubReport.Left = 0.0!
        Me.Floorplan1SubReport.Name = "Floorplan1SubReport"
        Me.Floorplan1SubReport.Report = Nothing
        Me.Floorplan1SubReport.ReportName = "Floorplan1"
        Me.Floorplan1SubReport.Top = 0.269!
        Me.Floorplan1SubReport.Width = 4.375!
        '
        'Floorplan2SubReport
        '
        Me.Floorplan2SubReport.CloseBorder = False
        Me.Floorplan2SubReport.Height = 0.187!
        Me.Floorplan2SubReport.Left = 4.483!
        Me.Floorplan2SubReport.Name = "Floorplan2SubReport"
        Me.Floorplan2SubReport.Report = Nothing
        Me.Floorplan2SubReport.ReportName = "Floorplan2"
        Me.Floorplan2SubReport.Top = 0.269!
        Me.Floorplan2SubReport.Width = 4.375!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.0!
        Me.Line1.Width = 10.0!
        Me.Line1.X1 = 10.0!
        Me.Line1.X2 = 0.0!
        Me.Line1.Y1 = 0.0!
        Me.Line1.Y2 = 0.0!
        '
        'MJFloorplanLevelsReport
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
        CType(Me.lblFloorplanTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents lblFloorplanTitle As DataDynamics.ActiveReports.Label
    Private WithEvents Floorplan1SubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents Floorplan2SubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents Line1 As DataDynamics.ActiveReports.Line
End Class
