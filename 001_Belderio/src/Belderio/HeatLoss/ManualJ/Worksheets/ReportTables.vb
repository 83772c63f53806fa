Imports System.Net
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ.Worksheets
    ''' <summary>The zone load summary table (see <see cref="Worksheets.MJSummaryTable"/>) for a chosen cooling season.</summary>
    Public NotInheritable Class LoadSummary
        Private Sub New()
        End Sub

        ''' <summary>The load by part: heating, and the sensible and latent gains of <paramref name="season"/> (summer, fall, else the peak season).</summary>
        Public Shared Function BuildText(load As JZoneLoad, power As MeasureTemplate(Of UnitPower), area As MeasureTemplate(Of UnitArea), season As Fenestration.CoolingSeason) As String
            If load Is Nothing Then Return ""
            Dim c = If(season = Fenestration.CoolingSeason.Summer, load.Summer, If(season = Fenestration.CoolingSeason.Fall, load.Fall, load.PeakCoolingSeasonLoad))
            Return Worksheets.SummaryTable(load, c, power, area)
        End Function
    End Class

    ''' <summary>The equipment selection table as a page body.</summary>
    Public NotInheritable Class MJEquipmentSelectionData
        Private Sub New()
        End Sub

        ''' <summary>Same as <see cref="Worksheets.EquipmentSelectionData"/>.</summary>
        Public Shared Function BuildText(building As JBuilding, season As Fenestration.CoolingSeason) As String
            Return Worksheets.EquipmentSelectionData(building, season)
        End Function
    End Class

    ''' <summary>Rooms set side by side: their loads per floor area and their share of the house's loads.</summary>
    Public NotInheritable Class MJComparativeAnalysis
        Private Sub New()
        End Sub

        ''' <summary>
        ''' One row a room: area, heating load and Btu/h per ft², the season's total cooling gain
        ''' (sensible plus latent) and Btu/h per ft², and each load as a percentage of the sum over
        ''' <paramref name="rooms"/>.
        ''' </summary>
        Public Shared Function BuildText(building As JBuilding, rooms As JRoomCollection, season As Fenestration.CoolingSeason) As String
            Dim heat = Function(r As JRoom) If(r.ZoneLoad Is Nothing, 0.0, r.ZoneLoad.Winter.TotalSensibleLoad.ConvertTo(UnitPower.Btu_per_Hour))
            Dim cool = Function(r As JRoom)
                           If r.ZoneLoad Is Nothing Then Return 0.0
                           Dim c = If(season = Fenestration.CoolingSeason.Fall, r.ZoneLoad.Fall, r.ZoneLoad.Summer)
                           Return c.TotalSensibleLoad.ConvertTo(UnitPower.Btu_per_Hour) + c.TotalLatentLoad.ConvertTo(UnitPower.Btu_per_Hour)
                       End Function
            Dim sumHeat = rooms.Sum(heat), sumCool = rooms.Sum(cool)
            Dim share = Function(v As Double, total As Double) If(total > 0, (100 * v / total).ToString("0.0"), "0.0")
            Dim perArea = Function(v As Double, a As Double) If(a > 0, (v / a).ToString("0.0"), "")
            Dim sb As New Text.StringBuilder("<h2>Comparative Analysis</h2><table><tr><th>Room</th><th>Area (ft²)</th><th>Heating (Btu/h)</th><th>Btu/h·ft²</th><th>% of heating</th>" &
                                             "<th>Cooling (Btu/h)</th><th>Btu/h·ft²</th><th>% of cooling</th></tr>")
            For Each r In rooms
                Dim a = r.Area.ConvertTo(UnitArea.Feet2), h = heat(r), c = cool(r)
                sb.Append("<tr><td>" & WebUtility.HtmlEncode(r.Name) & "</td><td class='right'>" & a.ToString("0") & "</td><td class='right'>" & h.ToString("#,##0") &
                          "</td><td class='right'>" & perArea(h, a) & "</td><td class='right'>" & share(h, sumHeat) & "</td><td class='right'>" & c.ToString("#,##0") &
                          "</td><td class='right'>" & perArea(c, a) & "</td><td class='right'>" & share(c, sumCool) & "</td></tr>")
            Next
            sb.Append("</table>")
            Return sb.ToString
        End Function
    End Class
End Namespace

Namespace Belderio.HeatLoss.ManualJ.Worksheets.ConstructionLegend
    ''' <summary>The legend of the constructions a house is built of.</summary>
    Public NotInheritable Class ConstructionLegendFunctions
        Private Sub New()
        End Sub

        ''' <summary>One row a distinct construction of the rooms' surfaces: kind, Manual J number, name, R value and U value in <paramref name="uTemplate"/>.</summary>
        Public Shared Function ConstructionLegend(building As JBuilding, uTemplate As MeasureTemplate(Of UnitUValue)) As String
            Dim rooms = building.AllRooms
            Dim all As New List(Of IBuildingConstruction)
            Dim surfaces As IEnumerable(Of JSurface) = rooms.AllWalls.Cast(Of JSurface).Concat(rooms.BelowGradeWalls).Concat(rooms.AllWindows).Concat(rooms.AllDoors).
                Concat(rooms.AllSkylights).Concat(rooms.AllCeilings).Concat(rooms.AllFloors)
            For Each s In surfaces
                If s.Construction IsNot Nothing AndAlso Not all.Any(Function(c) SameConstruction(c, s.Construction)) Then all.Add(s.Construction)
            Next
            Dim sb As New Text.StringBuilder("<h2>Construction Legend</h2><table><tr><th>Kind</th><th>MJ Number</th><th>Construction</th><th>R-Value</th><th>U-Value</th></tr>")
            For Each c In all
                Dim rv = c.Rv.ConvertTo(UnitRValue.R)
                sb.Append("<tr><td>" & WebUtility.HtmlEncode(c.StructureTypeText) & "</td><td>" & WebUtility.HtmlEncode(c.MJCode) & "</td><td>" & WebUtility.HtmlEncode(c.Name) &
                          "</td><td class='right'>" & rv.ToString("0.00") & "</td><td class='right'>" & If(rv > 0, uTemplate.ValueText(c.U_Value), "") & "</td></tr>")
            Next
            sb.Append("</table>")
            Return sb.ToString
        End Function
    End Class
End Namespace
