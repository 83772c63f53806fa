' Builds a chart report for one zone's cooling load. The constructor stores the zone load and sets
' display defaults, and the report's format events read that stored load when the report renders.
' The detail section sizes the chart control and fills it with three series over hours 8 to 20:
' the hourly load as a line, and the average load and the excursion limit each repeated as flat
' values. The group header shows or collapses the title label, and the group footer writes four
' load figures as captioned text. Size, ShowTitle, ShowLegend and LabelFontSize are read only in
' those format events, so values set after construction but before rendering still take effect.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class MJAEDChartReport

	''' <summary>
	''' Point size for the four footer labels only; the chart takes its font size from the argument
	''' to CreateAEDChart, which the detail section passes as 8.
	''' </summary>
	Public Property LabelFontSize As Integer = 8


	Public Sub New(zoneload As HeatLoss.ManualJ.JZoneLoad)
		InitializeComponent()
		' Copied onto the chart control in Detail1_Format, so a caller can change it after
		' construction and the chart picks it up at render time.
		Size = New SizeF(9.65, 4.85)
		' Both flags start on, so a caller wanting the legend or header hidden must clear the flag
		' after construction and before rendering.
		ShowLegend = True
		ShowTitle = True
		' Every format event reads this field. A Nothing load is caught by CreateAEDChart's
		' handler, but the footer's format event has no handler and would raise.
		_zoneLoad = zoneload
		Title = "AED"
		' CreateAEDChart appends the peak cooling season's description, in parentheses, to this
		' text for the chart header.
		ChartTitle = "Fenestration Load vs Hour of Day - Block Load"
	End Sub

	Public Property Size As SizeF
	Public Property ShowTitle As Boolean
	Public Property ShowLegend As Boolean
	Public Property Title As String
	Public Property ChartTitle As String
	Private _zoneLoad As HeatLoss.ManualJ.JZoneLoad
#Region "Detail Section"
	Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
		AEDChartControl.Size = Me.Size
		' The fixed 8 here means LabelFontSize does not affect the chart; the header title comes
		' out one point larger, at 9 bold.
		CreateAEDChart(AEDChartControl, _zoneLoad, 8)
	End Sub
	''' <summary>
	''' Any exception is caught and written to the trace log, so a failure part-way leaves the chart with
	''' whatever titles, axes and series were set before it, and the report still renders.
	''' </summary>
	Public Sub CreateAEDChart(chartcontrol As DataDynamics.ActiveReports.ChartControl, zoneload As HeatLoss.ManualJ.JZoneLoad, fontsize As Single)
		Try
			' The season description is read from the field set in the constructor, while the
			' plotted values below come from the zoneload argument.
			chartcontrol.Titles("header").Text = ChartTitle & " (" & EnumHelper.EnumHelper.GetDescription(_zoneLoad.PeakCoolingSeason) & ")"
			' Only the imperial and metric cases set the Y axis title and tick step; any other
			' unit system leaves both as they were.
			Select Case CAD.Application.App.AW.CurrentDocument.DesignUnits.UnitSystem
				Case Units.UnitSystem.Imperial
					chartcontrol.ChartAreas("defaultArea").Axes("AxisY").Title = "Btuh"
					' One major tick per 1000 Btuh, against one per 300 W in the metric case.
					chartcontrol.ChartAreas("defaultArea").Axes("AxisY").MajorTick.Step = 1000
				Case Units.UnitSystem.Metric
					chartcontrol.ChartAreas("defaultArea").Axes("AxisY").Title = "W"
					chartcontrol.ChartAreas("defaultArea").Axes("AxisY").MajorTick.Step = 300
			End Select

			chartcontrol.ChartAreas("defaultArea").Axes("AxisX").LabelFont.Font = New Font("Arial", fontsize, FontStyle.Regular)
			chartcontrol.ChartAreas("defaultArea").Axes("AxisX").LabelFont.Font = New Font("Arial", fontsize, FontStyle.Regular)
			chartcontrol.ChartAreas("defaultArea").Axes("AxisX").TitleFont.Font = New Font("Arial", fontsize, FontStyle.Regular)
			chartcontrol.ChartAreas("defaultArea").Axes("AxisY").LabelFont.Font = New Font("Arial", fontsize, FontStyle.Regular)
			chartcontrol.ChartAreas("defaultArea").Axes("AxisY").TitleFont.Font = New Font("Arial", fontsize, FontStyle.Regular)
			' The header is one point larger than the axes and bold, e.g. 9 bold for the 8 passed
			' from the detail section.
			chartcontrol.Titles("header").Font.Font = New Font("Arial", fontsize + 1, FontStyle.Bold)

			' ser0 carries the hourly values; ser1 and ser2 carry one flat reference value at each
			' hour.
			Dim ser0 As New DataDynamics.ActiveReports.Chart.Series
			Dim ser1 As New DataDynamics.ActiveReports.Chart.Series
			Dim ser2 As New DataDynamics.ActiveReports.Chart.Series

			'Loading chart with data and collecting name of time for each option groups.
			Dim TimeRange() As Integer = {8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20}
			' Element i holds the load at hour TimeRange(i), e.g. AED(4) is HourlyLoad(12). Each
			' value goes through the heat-loss display template's ValueText before being stored as
			' a Double.
			Dim AED() As Double = {CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(0))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(1))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(2))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(3))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(4))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(5))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(6))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(7))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(8))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(9))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(10))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(11))),
								CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.HourlyLoad(TimeRange(12)))}
			' The same average is repeated 13 times, so the flat series has a point at each of the
			' 13 hours in TimeRange.
			Dim SimulatedAED() As Double = {CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad),
									  CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.AverageLoad)}

			' Likewise 13 copies of the excursion limit. If TimeRange gains or loses an hour, all
			' three arrays must change with it, because DataBindXY pairs X and Y values index by
			' index.
			Dim thirtypercentAED() As Double = {CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit),
										 CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(zoneload.PeakCoolingSeasonLoad.AED.ExcursionLimit)}

			'Main Line
			ser0.Name = "Load Line"
			ser0.Type = DataDynamics.ActiveReports.Chart.ChartType.Line
			' Only this series is a line chart, drawn 3 wide in dark orange; the two reference
			' series below are Bar2D with 2-wide pens.
			ser0.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.DarkOrange, 3, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.Solid)

			ser1.Name = "Average"
			ser1.Type = DataDynamics.ActiveReports.Chart.ChartType.Bar2D
			ser1.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.LimeGreen, 2, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.Solid)

			ser2.Name = "30 Percent"
			ser2.Type = DataDynamics.ActiveReports.Chart.ChartType.Bar2D
			ser2.Line = New DataDynamics.ActiveReports.Chart.Graphics.Line(System.Drawing.Color.MediumPurple, 2, DataDynamics.ActiveReports.Chart.Graphics.LineStyle.Solid)

			' Clearing first makes each call replace any series already on the control instead of
			' adding a second set of three.
			chartcontrol.Series.Clear()
			chartcontrol.Series.Add(ser0)
			chartcontrol.Series.Add(ser1)
			chartcontrol.Series.Add(ser2)
			' Binding by index relies on the Add order above: 0 is the load line, 1 the average, 2
			' the 30 percent series.
			chartcontrol.Series(0).Points.DataBindXY(TimeRange, AED)
			chartcontrol.Series(1).Points.DataBindXY(TimeRange, SimulatedAED)
			chartcontrol.Series(2).Points.DataBindXY(TimeRange, thirtypercentAED)
			' When the legend is hidden its fonts are left untouched; when shown, its item labels
			' and header use the same size as the axis labels.
			If ShowLegend Then
				ser0.Legend.LabelsFont.Font = New Font("Arial", fontsize, FontStyle.Regular)
				ser1.Legend.LabelsFont.Font = New Font("Arial", fontsize, FontStyle.Regular)
				ser2.Legend.LabelsFont.Font = New Font("Arial", fontsize, FontStyle.Regular)
				chartcontrol.Legends("defaultLegend").Header.Font.Font = New Font("Arial", fontsize, FontStyle.Regular)
			Else
				chartcontrol.Legends("defaultLegend").Visible = False
			End If

		Catch ex As Exception
			System.Diagnostics.Trace.TraceError("AED chart could not be built: " & ex.ToString())
		End Try

	End Sub
#End Region
#Region "GroupHeader Section"


	''' <summary>
	''' This sub-procedure is used to pass values to the labels in the Group Header Section
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub GroupHeader1_Format(sender As Object, e As EventArgs) Handles GroupHeader1.Format
		If ShowTitle Then
			lblAED.Text = Title
			lblAED.Visible = True
		Else
			' Hiding the label alone would leave an empty band; zeroing the section and label
			' heights removes the space the header would take.
			GroupHeader1.Height = 0
			GroupHeader1.Visible = False
			lblAED.Height = 0
			lblAED.Visible = False
		End If
	End Sub

#End Region
#Region "GroupFooter Section"

	''' <summary>
	''' This sub-procedure is used to pass values to the labels in the Group Footer Section
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub GroupFooter1_Format(sender As Object, e As EventArgs) Handles GroupFooter1.Format
		' Fonts are set on every footer format, so a LabelFontSize changed after construction
		' still applies.
		lblavgload.Font = New Font("Arial", LabelFontSize, FontStyle.Regular)
		lblpeakload.Font = New Font("Arial", LabelFontSize, FontStyle.Regular)
		lblexcusionlimit.Font = New Font("Arial", LabelFontSize, FontStyle.Regular)
		lblAEDload.Font = New Font("Arial", LabelFontSize, FontStyle.Regular)

		' The footer uses ValueUnitsText, while the chart arrays use ValueText; each label is a
		' fixed caption followed by that text.
		lblavgload.Text = "Average Load: " & CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(_zoneLoad.PeakCoolingSeasonLoad.AED.AverageLoad)
		lblpeakload.Text = "Peak Load: " & CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(_zoneLoad.PeakCoolingSeasonLoad.AED.PeakLoad)
		lblexcusionlimit.Text = "Excursion Limit: " & CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(_zoneLoad.PeakCoolingSeasonLoad.AED.ExcursionLimit)
		' The "AED Load" caption shows ExcursionAdjustmentLoad rather than any of the hourly
		' values plotted in the chart.
		lblAEDload.Text = "AED Load: " & CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(_zoneLoad.PeakCoolingSeasonLoad.AED.ExcursionAdjustmentLoad)

	End Sub

#End Region

End Class
