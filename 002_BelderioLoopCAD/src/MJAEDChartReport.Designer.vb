Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MJAEDChartReport
	Inherits DataDynamics.ActiveReports.ActiveReport
	Protected Overrides Sub Dispose(disposing As Boolean)
		If disposing Then
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJAEDChartReport))
		Dim areaDefault As DataDynamics.ActiveReports.Chart.ChartArea = New DataDynamics.ActiveReports.Chart.ChartArea()
		Dim axisX1 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis()
		Dim axisX2 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis()
		Dim axisY1 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis()
		Dim axisY2 As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis()
		Dim axisY As DataDynamics.ActiveReports.Chart.Axis = New DataDynamics.ActiveReports.Chart.Axis()
		Dim Legend1 As DataDynamics.ActiveReports.Chart.Legend = New DataDynamics.ActiveReports.Chart.Legend()
		Dim title1 As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title()
		Dim title3 As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title()
		Dim header As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title()
		Dim footer As DataDynamics.ActiveReports.Chart.Title = New DataDynamics.ActiveReports.Chart.Title()
		Me.Detail1 = New DataDynamics.ActiveReports.Detail()
		Me.AEDChartControl = New DataDynamics.ActiveReports.ChartControl()
		Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
		Me.lblAED = New DataDynamics.ActiveReports.Label()
		Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
		Me.lblavgload = New DataDynamics.ActiveReports.Label()
		Me.lblexcusionlimit = New DataDynamics.ActiveReports.Label()
		Me.lblpeakload = New DataDynamics.ActiveReports.Label()
		Me.lblAEDload = New DataDynamics.ActiveReports.Label()
		CType(Me.AEDChartControl, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblAED, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblavgload, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblexcusionlimit, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblpeakload, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblAEDload, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		'
		'Detail1
		'
		Me.Detail1.ColumnSpacing = 0!
		Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.AEDChartControl})
		Me.Detail1.Height = 0.2199166!
		Me.Detail1.KeepTogether = True
		Me.Detail1.Name = "Detail1"
		'
		'AEDChartControl
		'
		Me.AEDChartControl.AutoRefresh = True
		Me.AEDChartControl.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent, System.Drawing.Color.White, System.Drawing.Color.Black, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Stretched)
		areaDefault.AntiAliasMode = DataDynamics.ActiveReports.Chart.Graphics.AntiAliasMode.Graphics
		axisX1.AxisType = DataDynamics.ActiveReports.Chart.AxisType.Categorical
		axisX1.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		axisX1.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Black, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 1.0R, 5.0!, True)
		axisX1.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0.0R, 0.0!, False)
		axisX1.SmartLabels = False
		axisX1.Title = "Hour of Day"
		axisX1.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		axisX2.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		axisX2.LabelsGap = 0
		axisX2.LabelsVisible = False
		axisX2.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None)
		axisX2.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0.0R, 0.0!, False)
		axisX2.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0.0R, 0.0!, False)
		axisX2.Position = 0.0R
		axisX2.TickOffset = 0.0R
		axisX2.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		axisX2.Visible = False
		axisY1.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		axisY1.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Black, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 1000.0R, 5.0!, True)
		axisY1.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0.0R, 1.0!, False)
		axisY1.Position = 0.0R
		axisY1.SmartLabels = False
		axisY1.Title = "Btuh"
		axisY1.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!), -90.0!)
		axisY2.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		axisY2.LabelsVisible = False
		axisY2.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None)
		axisY2.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0.0R, 0.0!, False)
		axisY2.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0.0R, 0.0!, False)
		axisY2.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		axisY2.Visible = False
		axisY.LabelFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		axisY.LabelsGap = 0
		axisY.LabelsVisible = False
		axisY.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None)
		axisY.MajorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0.0R, 0.0!, False)
		axisY.MinorTick = New DataDynamics.ActiveReports.Chart.Tick(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0.0R, 0.0!, False)
		axisY.Position = 0.0R
		axisY.TickOffset = 0.0R
		axisY.TitleFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		axisY.Visible = False
		areaDefault.Axes.AddRange(New DataDynamics.ActiveReports.Chart.AxisBase() {axisX1, axisX2, axisY1, axisY2, axisY})
		areaDefault.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent, System.Drawing.Color.White, System.Drawing.Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Stretched)
		areaDefault.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, System.Drawing.Color.Black)
		areaDefault.Light = New DataDynamics.ActiveReports.Chart.Light(New DataDynamics.ActiveReports.Chart.Graphics.Point3d(10.0!, 40.0!, 20.0!), DataDynamics.ActiveReports.Chart.LightType.InfiniteDirectional, 0.3!)
		areaDefault.Name = "defaultArea"
		Me.AEDChartControl.ChartAreas.AddRange(New DataDynamics.ActiveReports.Chart.ChartArea() {areaDefault})
		Me.AEDChartControl.ChartBorder = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, System.Drawing.Color.Black)
		Me.AEDChartControl.Height = 0.2179999!
		Me.AEDChartControl.Left = 0.0!
		Legend1.Alignment = DataDynamics.ActiveReports.Chart.Alignment.BottomCenter
		Legend1.Backdrop = New DataDynamics.ActiveReports.Chart.BackdropItem(System.Drawing.Color.White, CType(128, Byte))
		Legend1.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(), 0, System.Drawing.Color.Black)
		Legend1.DockArea = areaDefault
		title1.Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent, System.Drawing.Color.White, System.Drawing.Color.White, DataDynamics.ActiveReports.Chart.Graphics.GradientType.Vertical, System.Drawing.Drawing2D.HatchStyle.DottedGrid, Nothing, DataDynamics.ActiveReports.Chart.Graphics.PicturePutStyle.Stretched)
		title1.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, System.Drawing.Color.Black)
		title1.DockArea = Nothing
		title1.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		title1.Name = ""
		title1.Text = ""
		Legend1.Footer = title1
		Legend1.GridLayout = New DataDynamics.ActiveReports.Chart.GridLayout(0, 1)
		title3.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.White, 2), 0, System.Drawing.Color.Black)
		title3.DockArea = Nothing
		title3.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		title3.Name = ""
		title3.Text = "Legend"
		Legend1.Header = title3
		Legend1.LabelsFont = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		Legend1.MarginX = 20
		Legend1.MarginY = 20
		Legend1.Name = "defaultLegend"
		Me.AEDChartControl.Legends.AddRange(New DataDynamics.ActiveReports.Chart.Legend() {Legend1})
		Me.AEDChartControl.Name = "AEDChartControl"
		header.Alignment = DataDynamics.ActiveReports.Chart.Alignment.TopCenter
		header.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, System.Drawing.Color.Black)
		header.DockArea = Nothing
		header.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold))
		header.Name = "header"
		header.Text = "Fenestration Load vs Hour of Day - Block Load"
		footer.Border = New DataDynamics.ActiveReports.Chart.Border(New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.Transparent, 0, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None), 0, System.Drawing.Color.Black)
		footer.DockArea = Nothing
		footer.Docking = DataDynamics.ActiveReports.Chart.DockType.Bottom
		footer.Font = New DataDynamics.ActiveReports.Chart.FontInfo(System.Drawing.Color.Black, New System.Drawing.Font("Arial", 8.0!))
		footer.Name = "footer"
		footer.Text = "Chart Footer"
		footer.Visible = False
		Me.AEDChartControl.Titles.AddRange(New DataDynamics.ActiveReports.Chart.Title() {header, footer})
		Me.AEDChartControl.Top = 0.0!
		Me.AEDChartControl.UIOptions = DataDynamics.ActiveReports.Chart.UIOptions.ForceHitTesting
		Me.AEDChartControl.Width = 4.72!
		'
		'GroupHeader1
		'
		Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblAED})
		Me.GroupHeader1.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.FirstDetail
		Me.GroupHeader1.Height = 0.2083333!
		Me.GroupHeader1.Name = "GroupHeader1"
		'
		'lblAED
		'
		Me.lblAED.Height = 0.199!
		Me.lblAED.HyperLink = Nothing
		Me.lblAED.Left = 0.0!
		Me.lblAED.Name = "lblAED"
		Me.lblAED.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
		Me.lblAED.Text = "AED"
		Me.lblAED.Top = 0.0!
		Me.lblAED.Width = 4.72!
		'
		'GroupFooter1
		'
		Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblavgload, Me.lblexcusionlimit, Me.lblpeakload, Me.lblAEDload})
		Me.GroupFooter1.Height = 0.3771666!
		Me.GroupFooter1.Name = "GroupFooter1"
		'
		'lblavgload
		'
		Me.lblavgload.Height = 0.15!
		Me.lblavgload.HyperLink = Nothing
		Me.lblavgload.Left = 0.15!
		Me.lblavgload.Name = "lblavgload"
		Me.lblavgload.Style = "font-size: 8.25pt; font-weight: normal"
		Me.lblavgload.Text = "Average Load: "
		Me.lblavgload.Top = 0.0!
		Me.lblavgload.Width = 2.265!
		'
		'lblexcusionlimit
		'
		Me.lblexcusionlimit.Height = 0.15!
		Me.lblexcusionlimit.HyperLink = Nothing
		Me.lblexcusionlimit.Left = 0.15!
		Me.lblexcusionlimit.Name = "lblexcusionlimit"
		Me.lblexcusionlimit.Style = "font-size: 8.25pt; font-weight: normal"
		Me.lblexcusionlimit.Text = "Excursion Limit: "
		Me.lblexcusionlimit.Top = 0.15!
		Me.lblexcusionlimit.Width = 2.265!
		'
		'lblpeakload
		'
		Me.lblpeakload.Height = 0.15!
		Me.lblpeakload.HyperLink = Nothing
		Me.lblpeakload.Left = 2.455!
		Me.lblpeakload.Name = "lblpeakload"
		Me.lblpeakload.Style = "font-size: 8.25pt; font-weight: normal"
		Me.lblpeakload.Text = "Peak Load: "
		Me.lblpeakload.Top = 0.0!
		Me.lblpeakload.Width = 2.265!
		'
		'lblAEDload
		'
		Me.lblAEDload.Height = 0.15!
		Me.lblAEDload.HyperLink = Nothing
		Me.lblAEDload.Left = 2.455!
		Me.lblAEDload.Name = "lblAEDload"
		Me.lblAEDload.Style = "font-size: 8.25pt; font-weight: normal"
		Me.lblAEDload.Text = "AED Load: "
		Me.lblAEDload.Top = 0.149999!
		Me.lblAEDload.Width = 2.265!
		'
		'MJAEDChartReport
		'
		Me.MasterReport = False
		Me.PageSettings.Margins.Bottom = 0.5!
		Me.PageSettings.Margins.Left = 0.5!
		Me.PageSettings.Margins.Right = 0.5!
		Me.PageSettings.Margins.Top = 0.5!
		Me.PageSettings.PaperHeight = 11.0!
		Me.PageSettings.PaperWidth = 8.5!
		Me.PrintWidth = 10.0!
		Me.ScriptLanguage = "VB.NET"
		Me.Sections.Add(Me.GroupHeader1)
		Me.Sections.Add(Me.Detail1)
		Me.Sections.Add(Me.GroupFooter1)
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal" & 
					"; font-size: 10pt; color: Black; ddo-char-set: 186", "Normal"))
		CType(Me.AEDChartControl, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblAED, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblavgload, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblexcusionlimit, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblpeakload, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblAEDload, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub

	Private WithEvents AEDChartControl As DataDynamics.ActiveReports.ChartControl
	Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
	Private WithEvents lblAED As DataDynamics.ActiveReports.Label
	Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
	Private WithEvents lblavgload As DataDynamics.ActiveReports.Label
	Private WithEvents lblexcusionlimit As DataDynamics.ActiveReports.Label
	Private WithEvents lblpeakload As DataDynamics.ActiveReports.Label
	Private WithEvents lblAEDload As DataDynamics.ActiveReports.Label
End Class
