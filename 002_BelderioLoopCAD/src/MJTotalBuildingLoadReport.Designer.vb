Imports Belderio.CAD.Application
Imports Belderio.Radiant
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Chart
Imports DataDynamics.ActiveReports.Chart.Graphics
Imports DataDynamics.ActiveReports.Document
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports DataDynamics.ActiveReports.Data
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MJTotalBuildingLoadReport
    Inherits ActiveReport
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail1 As Detail
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJTotalBuildingLoadReport))
        Dim ChartArea1 As New DataDynamics.ActiveReports.Chart.ChartArea
        Dim XAxis1 As New DataDynamics.ActiveReports.Chart.Axis
        Dim YAxis1 As New DataDynamics.ActiveReports.Chart.Axis
        Dim XAxis2 As New DataDynamics.ActiveReports.Chart.Axis
        Dim YAxis2 As New DataDynamics.ActiveReports.Chart.Axis
        Dim YAxis3 As New DataDynamics.ActiveReports.Chart.Axis
        Dim Legend1 As New DataDynamics.ActiveReports.Chart.Legend
        Dim Title1 As New DataDynamics.ActiveReports.Chart.Title
        Dim Title2 As New DataDynamics.ActiveReports.Chart.Title
        Dim Title3 As New DataDynamics.ActiveReports.Chart.Title
        Dim ChartArea6 As New DataDynamics.ActiveReports.Chart.ChartArea
        Dim XAxis7 As New DataDynamics.ActiveReports.Chart.Axis
        Dim YAxis7 As New DataDynamics.ActiveReports.Chart.Axis
        Dim XAxis8 As New DataDynamics.ActiveReports.Chart.Axis
        Dim YAxis8 As New DataDynamics.ActiveReports.Chart.Axis
        Dim YAxis9 As New DataDynamics.ActiveReports.Chart.Axis
        Dim Legend6 As New DataDynamics.ActiveReports.Chart.Legend
        Dim Title17 As New DataDynamics.ActiveReports.Chart.Title
        Dim Title18 As New DataDynamics.ActiveReports.Chart.Title
        Dim Title19 As New DataDynamics.ActiveReports.Chart.Title
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.HeatingLoadChartControl = New DataDynamics.ActiveReports.ChartControl
        Me.SensibleLoadChartControl = New DataDynamics.ActiveReports.ChartControl
        Me.LoadBreakdownSubReport = New DataDynamics.ActiveReports.SubReport
        CType(Me.HeatingLoadChartControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SensibleLoadChartControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.HeatingLoadChartControl, Me.SensibleLoadChartControl, Me.LoadBreakdownSubReport})
        Me.Detail1.Height = 6.173334!
        Me.Detail1.Name = "Detail1"
        '
        'HeatingLoadChartControl
        '
        Me.HeatingLoadChartControl.AutoRefresh = True
        Me.HeatingLoadChartControl.Backdrop = New BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent, Color.White, Color.SteelBlue, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Stretched)
        ChartArea1.AntiAliasMode = DataDynamics.ActiveReports.Chart.Graphics.AntiAliasMode.Graphics
        XAxis1.AxisType = DataDynamics.ActiveReports.Chart.AxisType.Categorical
        XAxis1.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        XAxis1.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 1.0R, 0.0!, False)
        XAxis1.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        XAxis1.SmartLabels = False
        XAxis1.Title = "Axis X"
        XAxis1.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        XAxis1.Visible = False
        YAxis1.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis1.LabelsGap = 0
        YAxis1.LabelsVisible = False
        YAxis1.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None)
        YAxis1.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis1.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis1.Position = 0.0R
        YAxis1.TickOffset = 0.0R
        YAxis1.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis1.Visible = False
        XAxis2.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        XAxis2.LabelsVisible = False
        XAxis2.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        XAxis2.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        XAxis2.Position = 0.0R
        XAxis2.SmartLabels = False
        XAxis2.Title = "Axis Y"
        XAxis2.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!), -90.0!)
        XAxis2.Visible = False
        YAxis2.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis2.LabelsVisible = False
        YAxis2.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None)
        YAxis2.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis2.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis2.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis2.Visible = False
        YAxis3.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis3.LabelsGap = 0
        YAxis3.LabelsVisible = False
        YAxis3.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None)
        YAxis3.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis3.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis3.Position = 0.0R
        YAxis3.TickOffset = 0.0R
        YAxis3.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis3.Visible = False
        ChartArea1.Axes.AddRange(New DataDynamics.ActiveReports.Chart.AxisBase() {XAxis1, YAxis1, XAxis2, YAxis2, YAxis3})
        ChartArea1.Backdrop = New BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent, Color.White, Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Stretched)
        ChartArea1.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, Color.Black)
        ChartArea1.Light = New Light(New Point3d(10.0!, 40.0!, 20.0!), DataDynamics.ActiveReports.Chart.LightType.InfiniteDirectional, 0.3!)
        ChartArea1.Name = "defaultArea"
        ChartArea1.Projection = New Projection(DataDynamics.ActiveReports.Chart.Graphics.ProjectionType.Orthogonal, 0.1!, 0.1!, 0.0!, 37.0!)
        Me.HeatingLoadChartControl.ChartAreas.AddRange(New DataDynamics.ActiveReports.Chart.ChartArea() {ChartArea1})
        Me.HeatingLoadChartControl.ChartBorder = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, Color.Black)
        Me.HeatingLoadChartControl.Height = 3.0625!
        Me.HeatingLoadChartControl.Left = 3.919!
        Legend1.Alignment = DataDynamics.ActiveReports.Chart.Alignment.TopRight
        Legend1.Backdrop = New BackdropItem(Color.White, CByte(128))
        Legend1.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line, 0, Color.Black)
        Legend1.DockArea = ChartArea1
        Title1.Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent, Color.White, Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Stretched)
        Title1.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, Color.Black)
        Title1.DockArea = Nothing
        Title1.Font = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        Title1.Name = ""
        Title1.Text = ""
        Legend1.Footer = Title1
        Legend1.GridLayout = New GridLayout(0, 1)
        Title2.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.White, 2), 0, Color.Black)
        Title2.DockArea = Nothing
        Title2.Font = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        Title2.Name = ""
        Title2.Text = "Legend"
        Legend1.Header = Title2
        Legend1.LabelsFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        Legend1.Name = "defaultLegend"
        Legend1.Visible = False
        Me.HeatingLoadChartControl.Legends.AddRange(New DataDynamics.ActiveReports.Chart.Legend() {Legend1})
        Me.HeatingLoadChartControl.Name = "HeatingLoadChartControl"
        Title3.Alignment = DataDynamics.ActiveReports.Chart.Alignment.Center
        Title3.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, Color.Black)
        Title3.DockArea = Nothing
        Title3.Font = New FontInfo(Color.Black, New Font("Arial", 10.0!, FontStyle.Bold))
        Title3.Name = "header"
        Title3.Text = "Heating Load Breakdown"
        Me.HeatingLoadChartControl.Titles.AddRange(New DataDynamics.ActiveReports.Chart.Title() {Title3})
        Me.HeatingLoadChartControl.Top = 0.108!
        Me.HeatingLoadChartControl.UIOptions = DataDynamics.ActiveReports.Chart.UIOptions.ForceHitTesting
        Me.HeatingLoadChartControl.Width = 5.91!
        '
        'SensibleLoadChartControl
        '
        Me.SensibleLoadChartControl.AutoRefresh = True
        Me.SensibleLoadChartControl.Backdrop = New BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent, Color.White, Color.SteelBlue, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Stretched)
        ChartArea6.AntiAliasMode = DataDynamics.ActiveReports.Chart.Graphics.AntiAliasMode.Graphics
        XAxis7.AxisType = DataDynamics.ActiveReports.Chart.AxisType.Categorical
        XAxis7.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        XAxis7.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 1.0R, 0.0!, False)
        XAxis7.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        XAxis7.SmartLabels = False
        XAxis7.Title = "Axis X"
        XAxis7.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        XAxis7.Visible = False
        YAxis7.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis7.LabelsGap = 0
        YAxis7.LabelsVisible = False
        YAxis7.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None)
        YAxis7.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis7.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis7.Position = 0.0R
        YAxis7.TickOffset = 0.0R
        YAxis7.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis7.Visible = False
        XAxis8.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        XAxis8.LabelsVisible = False
        XAxis8.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        XAxis8.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        XAxis8.Position = 0.0R
        XAxis8.SmartLabels = False
        XAxis8.Title = "Axis Y"
        XAxis8.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!), -90.0!)
        XAxis8.Visible = False
        YAxis8.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis8.LabelsVisible = False
        YAxis8.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None)
        YAxis8.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis8.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis8.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis8.Visible = False
        YAxis9.LabelFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis9.LabelsGap = 0
        YAxis9.LabelsVisible = False
        YAxis9.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None)
        YAxis9.MajorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis9.MinorTick = New Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0R, 0.0!, False)
        YAxis9.Position = 0.0R
        YAxis9.TickOffset = 0.0R
        YAxis9.TitleFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        YAxis9.Visible = False
        ChartArea6.Axes.AddRange(New DataDynamics.ActiveReports.Chart.AxisBase() {XAxis7, YAxis7, XAxis8, YAxis8, YAxis9})
        ChartArea6.Backdrop = New BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent, Color.White, Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Stretched)
        ChartArea6.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, Color.Black)
        ChartArea6.Light = New Light(New Point3d(10.0!, 40.0!, 20.0!), DataDynamics.ActiveReports.Chart.LightType.InfiniteDirectional, 0.3!)
        ChartArea6.Name = "defaultArea"
        ChartArea6.Projection = New Projection(DataDynamics.ActiveReports.Chart.Graphics.ProjectionType.Orthogonal, 0.1!, 0.1!, 0.0!, 37.0!)
        Me.SensibleLoadChartControl.ChartAreas.AddRange(New DataDynamics.ActiveReports.Chart.ChartArea() {ChartArea6})
        Me.SensibleLoadChartControl.ChartBorder = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, Color.Black)
        Me.SensibleLoadChartControl.Height = 3.0!
        Me.SensibleLoadChartControl.Left = 3.919!
        Legend6.Alignment = DataDynamics.ActiveReports.Chart.Alignment.TopRight
        Legend6.Backdrop = New BackdropItem(Color.White, CByte(128))
        Legend6.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line, 0, Color.Black)
        Legend6.DockArea = ChartArea6
        Title17.Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent, Color.White, Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Stretched)
        Title17.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, Color.Black)
        Title17.DockArea = Nothing
        Title17.Font = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        Title17.Name = ""
        Title17.Text = ""
        Legend6.Footer = Title17
        Legend6.GridLayout = New GridLayout(0, 1)
        Title18.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.White, 2), 0, Color.Black)
        Title18.DockArea = Nothing
        Title18.Font = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        Title18.Name = ""
        Title18.Text = "Legend"
        Legend6.Header = Title18
        Legend6.LabelsFont = New FontInfo(Color.Black, New Font("Arial", 8.0!))
        Legend6.Name = "defaultLegend"
        Legend6.Visible = False
        Me.SensibleLoadChartControl.Legends.AddRange(New DataDynamics.ActiveReports.Chart.Legend() {Legend6})
        Me.SensibleLoadChartControl.Name = "SensibleLoadChartControl"
        Title19.Alignment = DataDynamics.ActiveReports.Chart.Alignment.Center
        Title19.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, Color.Black)
        Title19.DockArea = Nothing
        Title19.Font = New FontInfo(Color.Black, New Font("Arial", 10.0!, FontStyle.Bold))
        Title19.Name = "header"
        Title19.Text = "Sensible Load Breakdown"
        Me.SensibleLoadChartControl.Titles.AddRange(New DataDynamics.ActiveReports.Chart.Title() {Title19})
        Me.SensibleLoadChartControl.Top = 3.09!
        Me.SensibleLoadChartControl.UIOptions = DataDynamics.ActiveReports.Chart.UIOptions.ForceHitTesting
        Me.SensibleLoadChartControl.Width = 5.91!
        '
        'LoadBreakdownSubReport
        '
        Me.LoadBreakdownSubReport.CloseBorder = False
        Me.LoadBreakdownSubReport.Height = 1.0!
        Me.LoadBreakdownSubReport.Left = 0.0!
        Me.LoadBreakdownSubReport.Name = "LoadBreakdownSubReport"
        Me.LoadBreakdownSubReport.Report = Nothing
        Me.LoadBreakdownSubReport.ReportName = "Load Breakdown Table"
        Me.LoadBreakdownSubReport.Top = 0.108!
        Me.LoadBreakdownSubReport.Width = 3.919!
        '
        'MJTotalBuildingLoadReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        CType(Me.HeatingLoadChartControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SensibleLoadChartControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents HeatingLoadChartControl As DataDynamics.ActiveReports.ChartControl
    Private WithEvents SensibleLoadChartControl As DataDynamics.ActiveReports.ChartControl
    Private WithEvents LoadBreakdownSubReport As DataDynamics.ActiveReports.SubReport
End Class
