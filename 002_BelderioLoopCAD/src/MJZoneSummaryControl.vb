' Shows one zone's peak cooling season load as a small line chart of its hourly load in Btu per
' hour, with level lines at the average load and the excursion limit, beside an HTML summary table
' in a browser control. Setting ZoneLoad only stores the load; RefreshView reads it and redraws
' both, or shows "Not Conditioned" and hides the chart when no load is set.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ
Public Class MJZoneSummaryControl

    Private m_ZoneLoad As JZoneLoad

    ''' <summary>
    ''' Setting this does not redraw; call RefreshView afterward.
    ''' </summary>
    Public Property ZoneLoad As JZoneLoad
        Get
            Return m_ZoneLoad
        End Get
        Set(value As JZoneLoad)
            m_ZoneLoad = value
        End Set
    End Property

    Public Sub RefreshView()
        If m_ZoneLoad IsNot Nothing Then
            Dim aedolatorItem As JZoneLoadItem = m_ZoneLoad.PeakCoolingSeasonLoad
            Dim loadPoints As New List(Of Double)

            MicroChart1.Visible = True

            For t As Integer = JAEDCurve.MinHour To JAEDCurve.MaxHour
                loadPoints.Add(aedolatorItem.AED.HourlyLoad(t).ConvertTo(Units.UnitPower.Btu_per_Hour))
            Next
            MicroChart1.DataPoints = loadPoints

            Dim dataset As New List(Of Double)

            ' The chart is hidden when the peak load is zero or less.
            MicroChart1.Visible = (aedolatorItem.AED.PeakLoad > Units.UnitPower.Zero)

            ' Each hour from JAEDCurve.MinHour to MaxHour inclusive gives one point, in order, so
            ' the chart's x axis follows the hour.
            For t As Integer = JAEDCurve.MinHour To JAEDCurve.MaxHour
                dataset.Add(aedolatorItem.AED.HourlyLoad(t).ConvertTo(Units.UnitPower.Btu_per_Hour))
            Next

            MicroChart1.DataPoints = dataset

            MicroChart1.LineChartStyle.ControlLine1StartValue = aedolatorItem.AED.AverageLoad.ConvertTo(Units.UnitPower.Btu_per_Hour)
            MicroChart1.LineChartStyle.ControlLine1EndValue = aedolatorItem.AED.AverageLoad.ConvertTo(Units.UnitPower.Btu_per_Hour)
            MicroChart1.LineChartStyle.ControlLine2StartValue = aedolatorItem.AED.ExcursionLimit.ConvertTo(Units.UnitPower.Btu_per_Hour)
            MicroChart1.LineChartStyle.ControlLine2EndValue = aedolatorItem.AED.ExcursionLimit.ConvertTo(Units.UnitPower.Btu_per_Hour)

            ' The table's loads and areas are formatted with the program's heat loss and area
            ' display templates.
            WebBrowser1.DocumentText =
            Worksheets.Worksheets.GenerateHTML(Worksheets.Worksheets.MJSummaryTable(m_ZoneLoad, App.AW.MeasureDisplayTemplates.HeatlossTemplate, App.AW.MeasureDisplayTemplates.AreaTemplate))
        Else
            ' With no zone load the chart is hidden too.
            WebBrowser1.DocumentText = "Not Conditioned"
            MicroChart1.Visible = False
        End If
    End Sub


End Class
