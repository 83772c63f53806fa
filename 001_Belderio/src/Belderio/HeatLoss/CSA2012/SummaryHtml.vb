Imports System.Net
Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>A CSA F280-12 load result as an HTML page: the heat loss and gain by part, the totals and the loss per floor area.</summary>
    Public NotInheritable Class CSASummaryHtmlBuilder
        Private Sub New()
        End Sub

        ''' <summary>
        ''' One row a part with its heat loss and heat gain in <paramref name="power"/>, the sensible
        ''' totals, the latent gain and the total; then the floor area in <paramref name="area"/>
        ''' and the heat loss per unit of it.
        ''' </summary>
        Public Shared Function BuildText(result As CSALoadResult, power As MeasureTemplate(Of UnitPower), area As MeasureTemplate(Of UnitArea)) As String
            Dim sb As New Text.StringBuilder("<!DOCTYPE html><html><head><meta charset='utf-8'>" & ManualJ.Worksheets.Worksheets.CSSHeader & "</head><body>")
            If result Is Nothing OrElse result.Heatloss Is Nothing Then Return sb.Append("</body></html>").ToString
            Dim l = result.Heatloss, g = If(result.HeatGain, New CSALoad)
            Dim text = Function(m As Measure(Of UnitPower)) If(m Is Nothing, "", power.ValueText(m))
            sb.Append("<table><tr><th>Component</th><th>Heat Loss</th><th>Heat Gain</th></tr>")
            Dim row = Sub(label As String, a As Measure(Of UnitPower), b As Measure(Of UnitPower), cls As String)
                          sb.Append("<tr" & cls & "><td>" & WebUtility.HtmlEncode(label) & "</td><td class='right'>" & text(a) & "</td><td class='right'>" & text(b) & "</td></tr>")
                      End Sub
            row("Walls above grade", l.AboveGradeWalls, g.AboveGradeWalls, "")
            row("Windows", l.Windows, g.Windows, "")
            row("Doors", l.Doors, g.Doors, "")
            row("Skylights", l.Skylights, g.Skylights, "")
            row("Ceilings", l.Ceiling, g.Ceiling, "")
            row("Exposed floors", l.ExposedFloors, g.ExposedFloors, "")
            row("Foundation", l.Foundation, g.Foundation, "")
            row("Infiltration", l.Infiltration, g.Infiltration, "")
            row("Ventilation", l.Ventilation, g.Ventilation, "")
            row("Internal", l.InternalLoad, g.InternalLoad, "")
            row("Ducts", l.DuctLoad, g.DuctLoad, "")
            row("Other", l.OtherLoad, g.OtherLoad, "")
            row("Total sensible", l.TotalSensible, g.TotalSensible, " class='bold'")
            row("Latent", Nothing, g.LatentGain, "")
            row("Total", l.TotalLoad, g.TotalLoad, " class='bold'")
            sb.Append("</table>")
            If l.FloorArea IsNot Nothing AndAlso l.FloorArea.ConvertTo(UnitArea.Meters2) > 0 Then
                Dim perArea = l.TotalLoad.ConvertTo(power.Unit) / l.FloorArea.ConvertTo(area.Unit)
                sb.Append("<p>Floor area: " & area.ValueUnitsText(l.FloorArea) & "; heat loss " & perArea.ToString("0.0") & " " &
                          WebUtility.HtmlEncode(power.UnitsText & "/" & area.UnitsText) & "</p>")
            End If
            Return sb.Append("</body></html>").ToString
        End Function
    End Class
End Namespace
