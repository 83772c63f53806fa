Imports System.Net
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ.Worksheets
    ''' <summary>
    ''' HTML for the Manual J pages: the page frame and style, tab separated tables turned into
    ''' HTML tables, and the load summary table of a zone.
    ''' </summary>
    Partial Public NotInheritable Class Worksheets
        Private Sub New()
        End Sub

        ''' <summary>The style block the pages share (tables, headings, the review classes).</summary>
        Public Shared ReadOnly Property CSSHeader As String
            Get
                Return "<style type='text/css'>" &
                    "body{font-family:Arial,Helvetica,sans-serif;font-size:9pt;}" &
                    "h1{font-size:13pt;}h2{font-size:11pt;}" &
                    "table{border-collapse:collapse;}td,th{border:1px solid #999;padding:2px 6px;}" &
                    "th{background:#ddd;text-align:left;}.center{text-align:center;}.right{text-align:right;}" &
                    ".bold{font-weight:bold;}.error{color:#b00;}.warning{color:#a60;}" &
                    ".constrtable td{text-align:right;}.constrtable td:first-child{text-align:left;}" &
                    "</style>"
            End Get
        End Property

        ''' <summary>
        ''' Worksheet H, engineered ventilation: the outdoor air rate, the ventilator's flow and
        ''' recovery, and the sensible and latent loads of the ventilation air in winter and in the
        ''' cooling season (<paramref name="season"/>; fall for the fall season, summer otherwise).
        ''' </summary>
        Public Shared Function WorksheetH(building As JBuilding, season As Fenestration.CoolingSeason) As String
            Dim hv = building.HeatingSystem.Ventilation, cv = building.CoolingSystem.Ventilation
            Dim cfm = Function(m As Measure(Of UnitVolumetricFlowRate)) If(m Is Nothing, "0", m.ConvertTo(UnitVolumetricFlowRate.CFM).ToString("0"))
            Dim btuh = Function(m As Measure(Of UnitPower)) If(m Is Nothing, "0", m.ConvertTo(UnitPower.Btu_per_Hour).ToString("0"))
            Dim coolLoad = If(season = Fenestration.CoolingSeason.Fall, cv.LoadFall, cv.LoadSummer)
            Dim sb As New Text.StringBuilder("<h2>Worksheet H - Engineered Ventilation</h2><table><tr><th></th><th>Heating</th><th>Cooling</th></tr>")
            Dim row = Sub(label As String, h As String, c As String)
                          sb.Append("<tr><td>" & WebUtility.HtmlEncode(label) & "</td><td class='right'>" & h & "</td><td class='right'>" & c & "</td></tr>")
                      End Sub
            row("Outdoor air (CFM)", cfm(hv.TotalOutdoorAirRate), cfm(cv.TotalOutdoorAirRate))
            row("Through the ventilator (CFM)", cfm(hv.VentilatorRate), cfm(cv.VentilatorRate))
            row("Exhaust only (CFM)", cfm(hv.Exhaust), cfm(cv.Exhaust))
            row("Sensible load (Btu/h)", btuh(If(hv.Load Is Nothing, Nothing, hv.Load.Sensible)), btuh(If(coolLoad Is Nothing, Nothing, coolLoad.Sensible)))
            row("Latent load (Btu/h)", btuh(If(hv.Load Is Nothing, Nothing, hv.Load.Latent)), btuh(If(coolLoad Is Nothing, Nothing, coolLoad.Latent)))
            sb.Append("</table>")
            Return sb.ToString
        End Function

        ''' <summary>The review page's note on moisture migration through the envelope.</summary>
        Public Shared ReadOnly Property MoistureMigrationNotesText As String
            Get
                Return "Moisture migration: vapour diffusion through walls, ceilings and floors is taken as negligible, so it adds no latent load. " &
                    "The latent loads come from infiltration, ventilation, people, plants and appliances, and return duct leakage."
            End Get
        End Property

        ''' <summary>A whole HTML page: the style in the head and <paramref name="body"/> as the body.</summary>
        Public Shared Function GenerateHTML(body As String) As String
            Return "<!DOCTYPE html><html><head><meta charset='utf-8'>" & CSSHeader & "</head><body>" & body & "</body></html>"
        End Function

        ''' <summary>
        ''' Tab separated text as an HTML table opened with <paramref name="tableTag"/>: the first
        ''' line as header cells, each further non-empty line as a row; cell text is HTML encoded.
        ''' </summary>
        Public Shared Function ConvertTabToTable(text As String, tableTag As String) As String
            Dim sb As New Text.StringBuilder(tableTag)
            Dim first = True
            For Each line In If(text, "").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim cell = If(first, "th", "td")
                sb.Append("<tr>")
                For Each c In line.Split(ControlChars.Tab)
                    sb.Append("<" & cell & ">" & WebUtility.HtmlEncode(c) & "</" & cell & ">")
                Next
                sb.Append("</tr>")
                first = False
            Next
            sb.Append("</table>")
            Return sb.ToString
        End Function

        ''' <summary>
        ''' The zone's load by part: heating loss, and the sensible and latent gains of the peak
        ''' cooling season, then the totals and the floor area per ton of cooling.
        ''' </summary>
        Public Shared Function MJSummaryTable(load As JZoneLoad, power As MeasureTemplate(Of UnitPower), area As MeasureTemplate(Of UnitArea)) As String
            If load Is Nothing Then Return ""
            Return SummaryTable(load, load.PeakCoolingSeasonLoad, power, area)
        End Function

        ''' <summary>The summary table of <paramref name="load"/> with <paramref name="c"/> as its cooling load.</summary>
        Friend Shared Function SummaryTable(load As JZoneLoad, c As JZoneLoadItem, power As MeasureTemplate(Of UnitPower), area As MeasureTemplate(Of UnitArea)) As String
            Dim w = load.Winter
            Dim sb As New Text.StringBuilder("<table><tr><th>Component</th><th>Heating</th><th>Cooling Sensible</th><th>Cooling Latent</th></tr>")
            Dim row = Sub(label As String, h As Measure(Of UnitPower), s As Measure(Of UnitPower), l As Measure(Of UnitPower))
                          sb.Append("<tr><td>" & WebUtility.HtmlEncode(label) & "</td><td class='right'>" & If(h Is Nothing, "", power.ValueText(h)) &
                                    "</td><td class='right'>" & If(s Is Nothing, "", power.ValueText(s)) & "</td><td class='right'>" & If(l Is Nothing, "", power.ValueText(l)) & "</td></tr>")
                      End Sub
            row("Walls above grade", w.AboveGradeWalls, c.AboveGradeWalls, Nothing)
            row("Walls below grade", w.BelowGradeWalls, c.BelowGradeWalls, Nothing)
            row("Windows", w.Windows, c.Windows, Nothing)
            row("Doors", w.Doors, c.Doors, Nothing)
            row("Skylights", w.Skylights, c.Skylights, Nothing)
            row("Ceilings", w.Ceilings, c.Ceilings, Nothing)
            row("Floors", w.Floors, c.Floors, Nothing)
            row("Infiltration", w.Infiltration_Sensible, c.Infiltration_Sensible, c.Infiltration_Latent)
            row("Ventilation", w.Ventilation_Sensible, c.Ventilation_Sensible, c.Ventilation_Latent)
            row("Internal", Nothing, c.Internal_Sensible, c.Internal_Latent)
            row("Duct loads", w.DuctLoad_Sensible, c.DuctLoad_Sensible, c.DuctLoad_Latent)
            row("Piping", w.PipingLoad, Nothing, Nothing)
            row("Blower", w.Blower, c.Blower, Nothing)
            row("Other", w.Other_Sensible, c.Other_Sensible, Nothing)
            sb.Append("<tr class='bold'><td>Total</td><td class='right'>" & power.ValueUnitsText(w.TotalSensibleLoad) & "</td><td class='right'>" &
                      power.ValueUnitsText(c.TotalSensibleLoad) & "</td><td class='right'>" & power.ValueUnitsText(c.TotalLatentLoad) & "</td></tr>")
            Dim floor = load.Rooms.Sum(Function(r) r.Area.ConvertTo(UnitArea.Meters2)) * UnitArea.Meters2
            sb.Append("<tr><td>Floor area</td><td colspan='3'>" & area.ValueUnitsText(floor) & If(load.CoolingSqFtPerTon > 0, " (" & load.CoolingSqFtPerTon.ToString("0") & " ft²/ton)", "") & "</td></tr>")
            sb.Append("</table>")
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' Form J1: one row a room with its floor area, heating load and the season's sensible and
    ''' latent cooling gains, then (for a house report) the totals of the rooms.
    ''' </summary>
    Public NotInheritable Class FormJ1
        Private Sub New()
        End Sub

        Public Shared Function BuildText(building As JBuilding, rooms As JRoomCollection, season As Fenestration.CoolingSeason, isRoomReport As Boolean) As String
            Dim Cool = Function(z As JZoneLoad) If(season = Fenestration.CoolingSeason.Fall, z.Fall, If(season = Fenestration.CoolingSeason.Summer, z.Summer, z.PeakCoolingSeasonLoad))
            Dim sb As New Text.StringBuilder
            sb.Append("<h2>Form J1" & If(isRoomReport, " - Rooms", "") & "</h2>")
            sb.Append("<table><tr><th>Room</th><th>Area (ft²)</th><th>Heating (Btu/h)</th><th>Sensible Gain (Btu/h)</th><th>Latent Gain (Btu/h)</th></tr>")
            Dim area, heat, sens, lat As Double
            For Each r In rooms
                Dim z = If(r.ZoneLoad, New JZoneLoad)
                Dim a = r.Area.ConvertTo(UnitArea.Feet2), h = z.Winter.TotalSensibleLoad.ConvertTo(UnitPower.Btu_per_Hour)
                Dim c = Cool(z), s = c.TotalSensibleLoad.ConvertTo(UnitPower.Btu_per_Hour), l = c.TotalLatentLoad.ConvertTo(UnitPower.Btu_per_Hour)
                area += a : heat += h : sens += s : lat += l
                sb.Append("<tr><td>" & WebUtility.HtmlEncode(r.Name) & "</td><td class='right'>" & a.ToString("0") & "</td><td class='right'>" & h.ToString("0") &
                          "</td><td class='right'>" & s.ToString("0") & "</td><td class='right'>" & l.ToString("0") & "</td></tr>")
            Next
            If Not isRoomReport Then
                sb.Append("<tr class='bold'><td>Total</td><td class='right'>" & area.ToString("0") & "</td><td class='right'>" & heat.ToString("0") &
                          "</td><td class='right'>" & sens.ToString("0") & "</td><td class='right'>" & lat.ToString("0") & "</td></tr>")
            End If
            sb.Append("</table>")
            Return sb.ToString
        End Function
    End Class
End Namespace
