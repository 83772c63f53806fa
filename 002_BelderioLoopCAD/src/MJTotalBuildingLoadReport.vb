' Builds the report page for a Manual J building. Each time the detail section formats, it decides
' whether to start a new page, attaches a load breakdown table subreport and fills doughnut charts
' of load components. The sensible cooling chart is filled only when cooled rooms exist; otherwise
' it is collapsed. CreateLoadSeriesChart is public and shared and takes the zone load, chart
' control and font size as arguments. It turns each component into a coloured point through
' GetADataPoint. Exceptions in formatting and in chart building are caught and ignored, so
' whatever was set before the failure stays.
Imports Belderio.Radiant
Imports DataDynamics.ActiveReports.Chart
Imports System.Drawing.Drawing2D

Partial Public Class MJTotalBuildingLoadReport

    ''' <summary>
    ''' Set only by the constructor and read during Detail1_Format to feed the subreport and both
    ''' charts.
    ''' </summary>
    Dim jbuilding As Belderio.HeatLoss.ManualJ.JBuilding

    ''' <summary>
    ''' Margin in report units above the page bottom past which the detail section is pushed to a
    ''' new page. With a page height of 11 the cutoff is 2.5.
    ''' </summary>
    Const pagebreakpad As Double = 8.5

    Public Sub New(building As Belderio.HeatLoss.ManualJ.JBuilding)
        InitializeComponent()
        Me.jbuilding = building
    End Sub
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format

        Try
            'check if page break checking for page left is needed
            Try
                ' A section starting at Y = 3 on an 11-high page exceeds 2.5 and gets
                ' NewPage.Before; at Y = 2 it stays on the current page.
                If Me.Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - pagebreakpad Then
                    Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.Before
                Else
                    Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
                End If
            Catch
                ' If the page height cannot be read, no break is forced.
                Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
            End Try

            'subcell
            LoadBreakdownSubReport.Report = New MJLoadBreakdownTableReport(jbuilding, New Single() {1.5F, 0.7F, 0.7F, 0.7F}, 8.0F)
            ' The heating chart always uses the winter zone load with 8-point labels.
            CreateLoadSeriesChart(jbuilding.ZoneLoad.Winter, False, HeatingLoadChartControl, 8)

            ' the AC coil load chart is only added in of there are conditioned rooms
            If jbuilding.AllRooms.CooledRooms.Count > 0 Then
                CreateLoadSeriesChart(jbuilding.ZoneLoad.PeakCoolingSeasonLoad, True, SensibleLoadChartControl, 8)
            Else
                ' The section is shrunk by the chart's height before that height is zeroed.
                ' Reversing the order would subtract nothing and leave a blank gap.
                Detail1.Height = Detail1.Height - SensibleLoadChartControl.Height
                SensibleLoadChartControl.Height = 0
                SensibleLoadChartControl.Visible = False
            End If
        Catch
        End Try


    End Sub
    ''' <summary>
    ''' Wraps one value in a single-element array so it becomes one doughnut slice, with legend text
    ''' equal to its label. Any exception yields Nothing.
    ''' </summary>
    Private Shared Function GetADataPoint(lstring As String, dvalue As Double, color As Color) As DataPoint

        Try
            Dim point As New DataPoint(lstring, New DoubleArray(New Double() {dvalue}), False)
            point.LegendText = lstring
            point.Backdrop = New BackdropItem(color)
            Return point
        Catch
            Return Nothing
        End Try


    End Function
    Public Shared Sub CreateLoadSeriesChart(load As HeatLoss.ManualJ.JZoneLoadItem, IsSensible As Boolean, ByVal chartControl As DataDynamics.ActiveReports.ChartControl, fontsize As Single)
        Try

            Dim series As New DataDynamics.ActiveReports.Chart.Series()

            ' ValueText formats the load in the heat-loss display units and CDbl parses it back,
            ' so slices are sized in display units. Text that does not parse throws to the outer
            ' Catch before the chart's series are touched.
            series.Points.Add(GetADataPoint("Windows*", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Windows)), Color.BlueViolet))
            series.Points.Add(GetADataPoint("Skylights*", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Skylights)), Color.MediumSlateBlue))
            series.Points.Add(GetADataPoint("Doors", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Doors)), Color.DodgerBlue))
            series.Points.Add(GetADataPoint("Walls", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.AboveGradeWalls)), Color.DeepSkyBlue))
            series.Points.Add(GetADataPoint("Ceilings", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Ceilings)), Color.Lime))
            series.Points.Add(GetADataPoint("Floors", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Floors)), Color.LawnGreen))
            series.Points.Add(GetADataPoint("Infiltration", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Infiltration_Sensible)), Color.DarkOrange))
            series.Points.Add(GetADataPoint("Duct Loads", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.DuctLoad_Sensible)), Color.OrangeRed))
            series.Points.Add(GetADataPoint("Ventilation", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Ventilation_Sensible)), Color.Firebrick))


            ' The nine points above are shared. Cooling adds internal, blower and AED slices;
            ' heating adds below-grade walls, piping, radiant back loss and other, giving 12 or 13
            ' slices.
            If IsSensible Then
                series.Name = "Sensible Load Breakdown"
                series.Points.Add(GetADataPoint("Internal", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Internal_Sensible)), Color.LimeGreen))
                series.Points.Add(GetADataPoint("Blower Heat", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Blower)), Color.Wheat))
                series.Points.Add(GetADataPoint("AED*", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.AEDLoad)), Color.LightGray))
            Else
                series.Name = "Heating Load Breakdown"
                ' The embedded line breaks stack long labels so they fit inside a slice.
                series.Points.Add(GetADataPoint("Below" & vbCrLf & "Grade" & vbCrLf & "Walls", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.BelowGradeWalls)), Color.LimeGreen))
                series.Points.Add(GetADataPoint("Piping Load", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.PipingLoad)), Color.Wheat))
                series.Points.Add(GetADataPoint("Radiant" & vbCrLf & "Back Loss", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.RadiantPanelLossExternal)), Color.LightGray))
                series.Points.Add(GetADataPoint("Other", CDbl(CAD.Application.App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(load.Other_Sensible)), Color.Azure))
            End If

            'Set the type of chart to be rendered.
            series.Type = ChartType.Doughnut
            'Set values for the custom properties supported for Pie chart type.
            series.Properties("HoleSize") = CType(0.3, Single)
            ' HoleSize 0.3 and Radius 1.0 are set together to shape the doughnut ring.
            series.Properties("Radius") = CType(1.0, Single)

            'Here we set the marker label to the name of the point since we know
            'the point names are the categories for the x-axis
            series.Marker = New Marker()

            series.Marker.Style = MarkerStyle.None
            series.Marker.Label = New LabelInfo()
            series.Marker.Label.Backdrop.Style = DataDynamics.ActiveReports.Chart.Graphics.BackdropStyle.Transparent
            series.Marker.Label.Border.Style = DataDynamics.ActiveReports.Chart.Graphics.LineStyle.None
            series.Marker.Label.Alignment = DataDynamics.ActiveReports.Chart.Alignment.Center

            ' {Name} prints each point's name, the category string passed to GetADataPoint, as the
            ' slice label.
            series.Marker.Label.Format = "{Name}"
            series.Marker.Label.Font.Font = New Font("Arial", fontsize, FontStyle.Regular)


            ' Existing series are cleared so that repeated formatting replaces the chart's content
            ' rather than stacking series. This happens only after the new series is fully built.
            chartControl.Series.Clear()
            chartControl.Series.AddRange(New DataDynamics.ActiveReports.Chart.Series() {series})
        Catch
        End Try
    End Sub



End Class
