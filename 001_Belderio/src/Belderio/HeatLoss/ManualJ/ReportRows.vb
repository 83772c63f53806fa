Imports System.Globalization
Imports System.Net
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' What the summary rows share: values written with the program's display templates, and the
    ''' temperature range of a set of rooms.
    ''' </summary>
    Public MustInherit Class JSummaryDataBase
        Protected Shared ReadOnly Property Templates As Belderio.Units.Templates.UnitTemplates
            Get
                Return Belderio.CAD.Application.App.AW.MeasureDisplayTemplates
            End Get
        End Property

        ''' <summary>"low - high" of the rooms' temperatures (one value where they agree); empty with none.</summary>
        Protected Shared Function TempRange(rooms As IEnumerable(Of JRoom), temp As Func(Of JRoom, Measure(Of UnitTemperature))) As String
            Dim t = rooms.Select(temp).Where(Function(x) x IsNot Nothing).Select(Function(x) x.ConvertTo(UnitTemperature.Celcius)).ToList
            If t.Count = 0 Then Return ""
            Dim tpl = Templates.TemperatureTemplate
            Dim lo = t.Min * UnitTemperature.Celcius, hi = t.Max * UnitTemperature.Celcius
            If Math.Abs(t.Max - t.Min) < 0.000001 Then Return tpl.ValueUnitsText(lo)
            Return tpl.ValueText(lo) & " - " & tpl.ValueUnitsText(hi)
        End Function

        Protected Shared Function AreaText(rooms As IEnumerable(Of JRoom)) As String
            Return Templates.AreaTemplate.ValueUnitsText(rooms.Sum(Function(r) SI.M2(r.Area)) * UnitArea.Meters2)
        End Function

        Protected Shared Function PowerText(p As Measure(Of UnitPower)) As String
            Return Templates.HeatlossTemplate.ValueUnitsText(p)
        End Function
    End Class

    ''' <summary>A heating zone's row: name, floor area, room temperatures and heating load.</summary>
    Public Class JZoneHeatingSummaryData
        Inherits JSummaryDataBase

        Public Sub New(zone As JZone)
            Me.Zone = zone.Name
            Area = AreaText(zone.Rooms)
            RoomTemperature = TempRange(zone.Rooms, Function(r) r.TempHeating)
            TotalLoad = PowerText(zone.ZoneLoad.Winter.TotalSensibleLoad)
        End Sub

        Public ReadOnly Property Zone As String
        Public ReadOnly Property Area As String
        Public ReadOnly Property RoomTemperature As String
        Public ReadOnly Property TotalLoad As String
    End Class

    ''' <summary>A cooling zone's row: name, floor area, room temperatures, AED and the peak season's sensible gain.</summary>
    Public Class JZoneCoolingSummaryData
        Inherits JSummaryDataBase

        Public Sub New(zone As JZone)
            Me.Zone = zone.Name
            Area = AreaText(zone.Rooms)
            RoomTemperature = TempRange(zone.Rooms, Function(r) r.TempCooling)
            Dim peak = zone.ZoneLoad.PeakCoolingSeasonLoad
            AED = If(peak.IsAED, "Yes", "No")
            Sensible = PowerText(peak.TotalSensibleLoad)
        End Sub

        Public ReadOnly Property Zone As String
        Public ReadOnly Property Area As String
        Public ReadOnly Property RoomTemperature As String
        Public ReadOnly Property AED As String
        Public ReadOnly Property Sensible As String
    End Class

    ''' <summary>A heated room's row: name, level, floor area, temperature and heating load.</summary>
    Public Class JRoomHeatingSummaryData
        Inherits JSummaryDataBase

        Public Sub New(room As JRoom)
            Me.Room = room.Name
            LevelGroup = room.LevelGroup
            Area = AreaText({room})
            RoomTemperature = TempRange({room}, Function(r) r.TempHeating)
            TotalLoad = PowerText(If(room.ZoneLoad Is Nothing, UnitPower.Zero, room.ZoneLoad.Winter.TotalSensibleLoad))
        End Sub

        Public ReadOnly Property Room As String
        Public ReadOnly Property LevelGroup As String
        Public ReadOnly Property Area As String
        Public ReadOnly Property RoomTemperature As String
        Public ReadOnly Property TotalLoad As String
    End Class

    ''' <summary>A cooled room's row: name, level, floor area, temperature, AED and the peak season's sensible gain.</summary>
    Public Class JRoomCoolingSummaryData
        Inherits JSummaryDataBase

        Public Sub New(room As JRoom)
            Me.Room = room.Name
            LevelGroup = room.LevelGroup
            Area = AreaText({room})
            RoomTemperature = TempRange({room}, Function(r) r.TempCooling)
            Dim peak = If(room.ZoneLoad Is Nothing, Nothing, room.ZoneLoad.PeakCoolingSeasonLoad)
            AED = If(peak IsNot Nothing AndAlso peak.IsAED, "Yes", "No")
            Sensible = PowerText(If(peak Is Nothing, UnitPower.Zero, peak.TotalSensibleLoad))
        End Sub

        Public ReadOnly Property Room As String
        Public ReadOnly Property LevelGroup As String
        Public ReadOnly Property Area As String
        Public ReadOnly Property RoomTemperature As String
        Public ReadOnly Property AED As String
        Public ReadOnly Property Sensible As String
    End Class

    ''' <summary>
    ''' The hourly glazing gain as an inline SVG chart for the review page: the hourly load from
    ''' <see cref="JAEDCurve.MinHour"/> to <see cref="JAEDCurve.MaxHour"/>, the average (dashed)
    ''' and the excursion limit (red). Being SVG it needs no script: the page's script slots get
    ''' empty text.
    ''' </summary>
    Public NotInheritable Class JAEDChartHTML
        Private Sub New()
        End Sub

        ''' <summary>No script is needed for the SVG charts.</summary>
        Public Shared ReadOnly Property ChartExCanvasScript As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>No script is needed for the SVG charts.</summary>
        Public Shared ReadOnly Property ChartJSScript As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>The curve as an SVG element of this id and size (pixels).</summary>
        Public Shared Function GenerateAEDChartHTML(aed As JAEDCurve, id As String, width As Integer, height As Integer) As String
            Dim inv = CultureInfo.InvariantCulture
            Dim loads As New List(Of Double)
            For h = JAEDCurve.MinHour To JAEDCurve.MaxHour
                loads.Add(aed.HourlyLoad(h).ConvertTo(UnitPower.Btu_per_Hour))
            Next
            Dim avg = aed.AverageLoad.ConvertTo(UnitPower.Btu_per_Hour), limit = aed.ExcursionLimit.ConvertTo(UnitPower.Btu_per_Hour)
            Dim top = Math.Max(1, Math.Max(loads.Max, limit)) * 1.1
            Dim pad = 20
            Dim X = Function(i As Integer) pad + i * (width - 2 * pad) / Math.Max(1, loads.Count - 1)
            Dim Y = Function(v As Double) height - pad - v / top * (height - 2 * pad)
            Dim pts = String.Join(" ", loads.Select(Function(v, i) X(i).ToString("0.#", inv) & "," & Y(v).ToString("0.#", inv)))
            Dim sb As New Text.StringBuilder
            sb.Append("<svg id='" & WebUtility.HtmlEncode(id) & "' width='" & width & "' height='" & height & "' xmlns='http://www.w3.org/2000/svg'>")
            sb.Append("<rect x='0' y='0' width='" & width & "' height='" & height & "' fill='white' stroke='#999'/>")
            sb.Append("<line x1='" & pad & "' x2='" & (width - pad) & "' y1='" & Y(avg).ToString("0.#", inv) & "' y2='" & Y(avg).ToString("0.#", inv) & "' stroke='#555' stroke-dasharray='4,3'/>")
            sb.Append("<line x1='" & pad & "' x2='" & (width - pad) & "' y1='" & Y(limit).ToString("0.#", inv) & "' y2='" & Y(limit).ToString("0.#", inv) & "' stroke='#c00'/>")
            sb.Append("<polyline fill='none' stroke='#06c' stroke-width='2' points='" & pts & "'/>")
            sb.Append("<text x='" & pad & "' y='" & (height - 5) & "' font-size='10'>" & JAEDCurve.MinHour & ":00</text>")
            sb.Append("<text x='" & (width - pad - 25) & "' y='" & (height - 5) & "' font-size='10'>" & JAEDCurve.MaxHour & ":00</text>")
            sb.Append("</svg>")
            Return sb.ToString
        End Function
    End Class
End Namespace
