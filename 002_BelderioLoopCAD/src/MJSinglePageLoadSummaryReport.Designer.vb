Imports Belderio.CAD.Document
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Chart

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MJSinglePageLoadSummaryReport
	Inherits Belderio.CAD.Application.MasterReportPortrait

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    Private WithEvents lbltotalsensible As DataDynamics.ActiveReports.Label
    Private WithEvents lbltotallatent As DataDynamics.ActiveReports.Label
    Private WithEvents LoadBreakdownSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents LeftSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents RightSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents HeatingLoadChartControl As DataDynamics.ActiveReports.ChartControl
    Private WithEvents SensibleLoadChartControl As DataDynamics.ActiveReports.ChartControl
    Private WithEvents AEDSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lbltotalheating As DataDynamics.ActiveReports.Label
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents WarningsSubReport As DataDynamics.ActiveReports.SubReport
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJSinglePageLoadSummaryReport))
        Dim ChartArea2 As DataDynamics.ActiveReports.Chart.ChartArea = New DataDynamics.ActiveReports.Chart.ChartArea
        Dim Axis2 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Axis1 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Axis3 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Axis4 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Axis5 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Legend1 As DataDynamics.ActiveReports.Chart.Legend = New DataDynamics.ActiveReports.Chart.Legend
        Dim Title1 As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title
        Dim Title2 As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title
        Dim Title3 As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title
        Dim ChartArea1 As DataDynamics.ActiveReports.Chart.ChartArea = New DataDynamics.ActiveReports.Chart.ChartArea
        Dim Axis7 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Axis6 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Axis8 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Axis9 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Axis10 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis
        Dim Legend2 As DataDynamics.ActiveReports.Chart.Legend = New DataDynamics.ActiveReports.Chart.Legend
        Dim Title4 As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title
        Dim Title5 As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title
        Dim Title6 As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.HeatingLoadChartControl = New DataDynamics.ActiveReports.ChartControl
        Me.SensibleLoadChartControl = New DataDynamics.ActiveReports.ChartControl
        Me.lbltotalsensible = New DataDynamics.ActiveReports.Label
        Me.lbltotallatent = New DataDynamics.ActiveReports.Label
        Me.LoadBreakdownSubReport = New DataDynamics.ActiveReports.SubReport
        Me.LeftSubReport = New DataDynamics.ActiveReports.SubReport
        Me.RightSubReport = New DataDynamics.ActiveReports.SubReport
        Me.AEDSubReport = New DataDynamics.ActiveReports.SubReport
        Me.lbltotalheating = New DataDynamics.ActiveReports.Label
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter
        Me.WarningsSubReport = New DataDynamics.ActiveReports.SubReport
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeatingLoadChartControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SensibleLoadChartControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbltotalsensible, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbltotallatent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbltotalheating, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.HeatingLoadChartControl, Me.SensibleLoadChartControl, Me.lbltotalsensible, Me.lbltotallatent, Me.LoadBreakdownSubReport, Me.LeftSubReport, Me.RightSubReport, Me.AEDSubReport, Me.lbltotalheating})
        Me.Detail1.Height = 2.6765!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'HeatingLoadChartControl
        '
        Me.HeatingLoadChartControl.AutoRefresh = True
        Me.HeatingLoadChartControl.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Gradient, System.Drawing.Color.White, System.Drawing.Color.SteelBlue, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Normal)
        ChartArea2.AntiAliasMode = DataDynamics.ActiveReports.Chart.Graphics.AntiAliasMode.None
        Axis2.AxisType = DataDynamics.ActiveReports.Chart.AxisType.Categorical
        Axis2.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis2.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 1, 0, False)
        Axis2.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis2.SmartLabels = False
        Axis2.Title = "Axis X"
        Axis2.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis2.Visible = False
        Axis1.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis1.LabelsGap = 0
        Axis1.LabelsVisible = False
        Axis1.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing)
        Axis1.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis1.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis1.Position = 0
        Axis1.TickOffset = 0
        Axis1.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis1.Visible = False
        Axis3.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis3.LabelsVisible = False
        Axis3.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis3.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis3.Position = 0
        Axis3.SmartLabels = False
        Axis3.Title = "Axis Y"
        Axis3.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), -90.0!)
        Axis3.Visible = False
        Axis4.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis4.LabelsVisible = False
        Axis4.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing)
        Axis4.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis4.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis4.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis4.Visible = False
        Axis5.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis5.LabelsGap = 0
        Axis5.LabelsVisible = False
        Axis5.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing)
        Axis5.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis5.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis5.Position = 0
        Axis5.TickOffset = 0
        Axis5.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis5.Visible = False
        ChartArea2.Axes.AddRange(New DataDynamics.ActiveReports.Chart.AxisBase() {Axis2, Axis1, Axis3, Axis4, Axis5})
        ChartArea2.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Gradient, System.Drawing.Color.White, System.Drawing.Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Normal)
        ChartArea2.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, System.Drawing.Color.Black)
        ChartArea2.Light = New DataDynamics.ActiveReports.Chart.Light(New DataDynamics.ActiveReports.Chart.Graphics.Point3d(10.0!, 40.0!, 20.0!), DataDynamics.ActiveReports.Chart.LightType.InfiniteDirectional, 0.3!)
        ChartArea2.Name = "defaultArea"
        ChartArea2.Projection = New DataDynamics.ActiveReports.Chart.Projection(DataDynamics.ActiveReports.Chart.Graphics.ProjectionType.Orthogonal, 0.1!, 0.1!, 0.0!, 37.0!)
        Me.HeatingLoadChartControl.ChartAreas.AddRange(New DataDynamics.ActiveReports.Chart.ChartArea() {ChartArea2})
        Me.HeatingLoadChartControl.ChartBorder = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, System.Drawing.Color.Black)
        Me.HeatingLoadChartControl.Height = 2.122!
        Me.HeatingLoadChartControl.Left = 2.388!
        Legend1.Alignment = DataDynamics.ActiveReports.Chart.Alignment.Right
        Legend1.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(System.Drawing.Color.White, CType(128, Byte))
        Legend1.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line, 0, System.Drawing.Color.Black)
        Legend1.DockArea = ChartArea2
        Title1.Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Gradient, System.Drawing.Color.White, System.Drawing.Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Normal)
        Title1.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, System.Drawing.Color.Black)
        Title1.DockArea = Nothing
        Title1.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Title1.Name = ""
        Title1.Text = ""
        Legend1.Footer = Title1
        Legend1.GridLayout = New DataDynamics.ActiveReports.Chart.GridLayout(0, 1)
        Title2.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.White, 2), 0, System.Drawing.Color.Black)
        Title2.DockArea = Nothing
        Title2.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Title2.Name = ""
        Title2.Text = "Legend"
        Legend1.Header = Title2
        Legend1.LabelsFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Legend1.Name = "defaultLegend"
        Legend1.Visible = False
        Me.HeatingLoadChartControl.Legends.AddRange(New DataDynamics.ActiveReports.Chart.Legend() {Legend1})
        Me.HeatingLoadChartControl.Name = "HeatingLoadChartControl"
        Title3.Alignment = DataDynamics.ActiveReports.Chart.Alignment.Center
        Title3.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, System.Drawing.Color.Black)
        Title3.DockArea = Nothing
        Title3.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold))
        Title3.Name = "header"
        Title3.Text = "Heating Load Breakdown"
        Me.HeatingLoadChartControl.Titles.AddRange(New DataDynamics.ActiveReports.Chart.Title() {Title3})
        Me.HeatingLoadChartControl.Top = 0.254!
        Me.HeatingLoadChartControl.UIOptions = DataDynamics.ActiveReports.Chart.UIOptions.ForceHitTesting
        Me.HeatingLoadChartControl.Width = 2.85!
        '
        'SensibleLoadChartControl
        '
        Me.SensibleLoadChartControl.AutoRefresh = True
        Me.SensibleLoadChartControl.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Gradient, System.Drawing.Color.White, System.Drawing.Color.SteelBlue, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Normal)
        ChartArea1.AntiAliasMode = DataDynamics.ActiveReports.Chart.Graphics.AntiAliasMode.None
        Axis7.AxisType = DataDynamics.ActiveReports.Chart.AxisType.Categorical
        Axis7.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis7.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 1, 0, False)
        Axis7.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis7.SmartLabels = False
        Axis7.Title = "Axis X"
        Axis7.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis7.Visible = False
        Axis6.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis6.LabelsGap = 0
        Axis6.LabelsVisible = False
        Axis6.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing)
        Axis6.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis6.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis6.Position = 0
        Axis6.TickOffset = 0
        Axis6.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis6.Visible = False
        Axis8.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis8.LabelsVisible = False
        Axis8.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis8.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis8.Position = 0
        Axis8.SmartLabels = False
        Axis8.Title = "Axis Y"
        Axis8.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), -90.0!)
        Axis8.Visible = False
        Axis9.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis9.LabelsVisible = False
        Axis9.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing)
        Axis9.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis9.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis9.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis9.Visible = False
        Axis10.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis10.LabelsGap = 0
        Axis10.LabelsVisible = False
        Axis10.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing)
        Axis10.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis10.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, 0, False)
        Axis10.Position = 0
        Axis10.TickOffset = 0
        Axis10.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Axis10.Visible = False
        ChartArea1.Axes.AddRange(New DataDynamics.ActiveReports.Chart.AxisBase() {Axis7, Axis6, Axis8, Axis9, Axis10})
        ChartArea1.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Gradient, System.Drawing.Color.White, System.Drawing.Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Normal)
        ChartArea1.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, System.Drawing.Color.Black)
        ChartArea1.Light = New DataDynamics.ActiveReports.Chart.Light(New DataDynamics.ActiveReports.Chart.Graphics.Point3d(10.0!, 40.0!, 20.0!), DataDynamics.ActiveReports.Chart.LightType.InfiniteDirectional, 0.3!)
        ChartArea1.Name = "defaultArea"
        ChartArea1.Projection = New DataDynamics.ActiveReports.Chart.Projection(DataDynamics.ActiveReports.Chart.Graphics.ProjectionType.Orthogonal, 0.1!, 0.1!, 0.0!, 37.0!)
        Me.SensibleLoadChartControl.ChartAreas.AddRange(New DataDynamics.ActiveReports.Chart.ChartArea() {ChartArea1})
        Me.SensibleLoadChartControl.ChartBorder = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, System.Drawing.Color.Black)
        Me.SensibleLoadChartControl.Height = 2.122!
        Me.SensibleLoadChartControl.Left = 4.834001!
        Legend2.Alignment = DataDynamics.ActiveReports.Chart.Alignment.Right
        Legend2.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(System.Drawing.Color.White, CType(128, Byte))
        Legend2.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line, 0, System.Drawing.Color.Black)
        Legend2.DockArea = ChartArea1
        Title4.Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Gradient, System.Drawing.Color.White, System.Drawing.Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Normal)
        Title4.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, System.Drawing.Color.Black)
        Title4.DockArea = Nothing
        Title4.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Title4.Name = ""
        Title4.Text = ""
        Legend2.Footer = Title4
        Legend2.GridLayout = New DataDynamics.ActiveReports.Chart.GridLayout(0, 1)
        Title5.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.White, 2), 0, System.Drawing.Color.Black)
        Title5.DockArea = Nothing
        Title5.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Title5.Name = ""
        Title5.Text = "Legend"
        Legend2.Header = Title5
        Legend2.LabelsFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
        Legend2.Name = "defaultLegend"
        Legend2.Visible = False
        Me.SensibleLoadChartControl.Legends.AddRange(New DataDynamics.ActiveReports.Chart.Legend() {Legend2})
        Me.SensibleLoadChartControl.Name = "SensibleLoadChartControl"
        Title6.Alignment = DataDynamics.ActiveReports.Chart.Alignment.Center
        Title6.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(Color.Transparent, 0, Nothing), 0, System.Drawing.Color.Black)
        Title6.DockArea = Nothing
        Title6.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold))
        Title6.Name = "header"
        Title6.Text = "Sensible Load Breakdown"
        Me.SensibleLoadChartControl.Titles.AddRange(New DataDynamics.ActiveReports.Chart.Title() {Title6})
        Me.SensibleLoadChartControl.Top = 0.254!
        Me.SensibleLoadChartControl.UIOptions = DataDynamics.ActiveReports.Chart.UIOptions.ForceHitTesting
        Me.SensibleLoadChartControl.Width = 2.85!
        '
        'lbltotalsensible
        '
        Me.lbltotalsensible.Height = 0.165!
        Me.lbltotalsensible.HyperLink = Nothing
        Me.lbltotalsensible.Left = 0.001!
        Me.lbltotalsensible.Name = "lbltotalsensible"
        Me.lbltotalsensible.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lbltotalsensible.Text = "Total Sensible: "
        Me.lbltotalsensible.Top = 0.4409999!
        Me.lbltotalsensible.Width = 2.562!
        '
        'lbltotallatent
        '
        Me.lbltotallatent.Height = 0.165!
        Me.lbltotallatent.HyperLink = Nothing
        Me.lbltotallatent.Left = 0.001!
        Me.lbltotallatent.Name = "lbltotallatent"
        Me.lbltotallatent.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lbltotallatent.Text = "Total Latent: "
        Me.lbltotallatent.Top = 0.6075!
        Me.lbltotallatent.Width = 2.562!
        '
        'LoadBreakdownSubReport
        '
        Me.LoadBreakdownSubReport.CloseBorder = False
        Me.LoadBreakdownSubReport.Height = 0.7029999!
        Me.LoadBreakdownSubReport.Left = 0.0!
        Me.LoadBreakdownSubReport.Name = "LoadBreakdownSubReport"
        Me.LoadBreakdownSubReport.Report = Nothing
        Me.LoadBreakdownSubReport.ReportName = "Load Breakdown Table"
        Me.LoadBreakdownSubReport.Top = 0.839!
        Me.LoadBreakdownSubReport.Width = 2.562!
        '
        'LeftSubReport
        '
        Me.LeftSubReport.CloseBorder = False
        Me.LeftSubReport.Height = 0.134!
        Me.LeftSubReport.Left = 0!
        Me.LeftSubReport.Name = "LeftSubReport"
        Me.LeftSubReport.Report = Nothing
        Me.LeftSubReport.ReportName = "LeftBlock"
        Me.LeftSubReport.Top = 0.07000001!
        Me.LeftSubReport.Width = 2.6!
        '
        'RightSubReport
        '
        Me.RightSubReport.CloseBorder = False
        Me.RightSubReport.Height = 0.134!
        Me.RightSubReport.Left = 2.637!
        Me.RightSubReport.Name = "RightSubReport"
        Me.RightSubReport.Report = Nothing
        Me.RightSubReport.ReportName = "RightBlock"
        Me.RightSubReport.Top = 0.07000001!
        Me.RightSubReport.Width = 4.8!
        '
        'AEDSubReport
        '
        Me.AEDSubReport.CloseBorder = False
        Me.AEDSubReport.Height = 0.326!
        Me.AEDSubReport.Left = 2.625!
        Me.AEDSubReport.Name = "AEDSubReport"
        Me.AEDSubReport.Report = Nothing
        Me.AEDSubReport.ReportName = "AEDChart"
        Me.AEDSubReport.Top = 2.296!
        Me.AEDSubReport.Width = 4.72!
        '
        'lbltotalheating
        '
        Me.lbltotalheating.Height = 0.165!
        Me.lbltotalheating.HyperLink = Nothing
        Me.lbltotalheating.Left = 1.74623E-09!
        Me.lbltotalheating.Name = "lbltotalheating"
        Me.lbltotalheating.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lbltotalheating.Text = "Total Heating: "
        Me.lbltotalheating.Top = 0.2745!
        Me.lbltotalheating.Width = 2.562!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Height = 0.0!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WarningsSubReport})
        Me.GroupFooter1.Height = 0.25!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'WarningsSubReport
        '
        Me.WarningsSubReport.CloseBorder = False
        Me.WarningsSubReport.Height = 0.1149999!
        Me.WarningsSubReport.Left = 0.0!
        Me.WarningsSubReport.Name = "WarningsSubReport"
        Me.WarningsSubReport.Report = Nothing
        Me.WarningsSubReport.ReportName = "WarningsSubReport"
        Me.WarningsSubReport.Top = 0!
        Me.WarningsSubReport.Width = 7.437!
        '
        'MJSinglePageLoadSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
                    "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali" & _
                    "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeatingLoadChartControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SensibleLoadChartControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbltotalsensible, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbltotallatent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbltotalheating, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub
End Class
