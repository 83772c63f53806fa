' Turns load results that already sit on a JBuilding into HTML tables for the Manual J review
' pages. Each public method gathers rows as string arrays, mostly formatting measures through
' Btuh, Ft2 and DegF, then hands them to Table, which encodes every cell and wraps the rows.
' Cooling and Gain choose each season's figures, so one season argument flows through every
' worksheet. The methods keep no state besides the shared header array and read the building
' afresh on each call, so they can be called in any order once the calculation has filled in the
' results.
Imports System.Net
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ.Worksheets
    ''' <summary>
    ''' The Manual J worksheets of the review pages, each a table of figures the load calculation
    ''' already holds: design conditions (A), envelope surfaces (B), glazing (C), internal gains (D),
    ''' infiltration (E), latent loads (F), duct loads, other heating loads (I), the glazing hour
    ''' curve, room loads and equipment selection.
    ''' </summary>
    Partial Public NotInheritable Class Worksheets

#Region "Table helpers"

        ''' <summary>
        ''' Whole Btu/h with thousands separators, e.g. 12345.6 Btu/h becomes "12,346"; a missing
        ''' measure prints "0", so load cells are never blank.
        ''' </summary>
        Private Shared Function Btuh(m As Measure(Of UnitPower)) As String
            Return If(m Is Nothing, "0", m.ConvertTo(UnitPower.Btu_per_Hour).ToString("#,##0"))
        End Function

        ''' <summary>
        ''' Square feet to one decimal place; a missing area prints "0".
        ''' </summary>
        Private Shared Function Ft2(m As Measure(Of UnitArea)) As String
            Return If(m Is Nothing, "0", m.ConvertTo(UnitArea.Feet2).ToString("#,##0.0"))
        End Function

        ''' <summary>
        ''' Unlike Btuh and Ft2, a missing temperature gives an empty cell rather than "0"; "0.#"
        ''' drops a trailing zero, so 70.0 prints "70 °F" and 68.24 prints "68.2 °F".
        ''' </summary>
        Private Shared Function DegF(m As Measure(Of UnitTemperature)) As String
            Return If(m Is Nothing, "", m.ConvertTo(UnitTemperature.Fahernheit).ToString("0.#") & " °F")
        End Function

        ''' <summary>An HTML table under a heading: the header cells, then one row per string array (text encoded, figures right aligned).</summary>
        Private Shared Function Table(title As String, headers As String(), rows As IEnumerable(Of String())) As String
            ' The title is encoded like the cells, so callers pass plain text and never markup.
            Dim sb As New Text.StringBuilder("<h2>" & WebUtility.HtmlEncode(title) & "</h2><table><tr>")
            For Each h In headers
                sb.Append("<th>" & WebUtility.HtmlEncode(h) & "</th>")
            Next
            sb.Append("</tr>")
            For Each r In rows
                sb.Append("<tr>")
                ' Only the first cell of a row is left aligned as its label; every later cell gets
                ' the right-aligned class. Rows are written with as many cells as they hold and
                ' are not padded to the header count, which is why callers add empty strings
                ' themselves.
                For i = 0 To r.Length - 1
                    sb.Append(If(i = 0, "<td>", "<td class='right'>") & WebUtility.HtmlEncode(r(i)) & "</td>")
                Next
                sb.Append("</tr>")
            Next
            sb.Append("</table>")
            Return sb.ToString
        End Function

        ''' <summary>The zone's cooling load item of <paramref name="season"/> (summer, fall, else the peak season's).</summary>
        Private Shared Function Cooling(z As JZoneLoad, season As Fenestration.CoolingSeason) As JZoneLoadItem
            ' A missing zone load yields the Summer item of a fresh JZoneLoad, so callers can read
            ' its members without their own null checks.
            If z Is Nothing Then Return New JZoneLoad().Summer
            Select Case season
                Case Fenestration.CoolingSeason.Summer : Return z.Summer
                Case Fenestration.CoolingSeason.Fall : Return z.Fall
            End Select
            ' Any season other than Summer or Fall falls through to the zone's peak cooling
            ' season.
            Return z.PeakCoolingSeasonLoad
        End Function

        ''' <summary>
        ''' Unlike Cooling, this has no peak fallback: every season other than Fall reads the Summer
        ''' gain. A missing result gives zero.
        ''' </summary>
        Private Shared Function Gain(l As JLoadResult, season As Fenestration.CoolingSeason) As Measure(Of UnitPower)
            If l Is Nothing Then Return UnitPower.Zero
            Return If(season = Fenestration.CoolingSeason.Fall, l.Fall.HeatGain, l.Summer.HeatGain)
        End Function

        Private Shared Function SurfaceRows(Of T As JSurface)(kind As String, items As JSurfaceCollection(Of T), season As Fenestration.CoolingSeason) As IEnumerable(Of String())
            ' The label is the surface name when there is no construction, the construction name
            ' when its MJ code is empty, and otherwise the code, a space and the name, e.g. "Wall:
            ' 12B Frame wall". Each unique construction contributes its own area and load values.
            ' A missing Load prints "0" in all four load columns, and the cooling HTM follows the
            ' same Fall-else-Summer rule as Gain.
            Return items.UniqueConstructions.Select(Function(s) New String() {
                kind & ": " & If(s.Construction Is Nothing, s.Name, If(String.IsNullOrEmpty(s.Construction.MJCode), s.Construction.Name, s.Construction.MJCode & " " & s.Construction.Name)),
                Ft2(s.NetArea), If(s.Load Is Nothing, "0", s.Load.Winter.HTM.ToString("0.00")), Btuh(If(s.Load Is Nothing, Nothing, s.Load.Winter.Heatloss)),
                If(s.Load Is Nothing, "0", If(season = Fenestration.CoolingSeason.Fall, s.Load.Fall.HTM, s.Load.Summer.HTM).ToString("0.00")), Btuh(Gain(s.Load, season))})
        End Function

        ''' <summary>
        ''' These six headers line up with the six cells SurfaceRows builds, and both Worksheet B
        ''' and Worksheet C use them, so a column change must be made in both places.
        ''' </summary>
        Private Shared ReadOnly s_SurfaceHeaders As String() = {"Construction", "Area (ft²)", "Heating HTM", "Heat Loss (Btu/h)", "Cooling HTM", "Heat Gain (Btu/h)"}

#End Region

#Region "Worksheets"

        ''' <summary>The project and the inputs the calculation rests on: location, house size, air leakage settings and the season shown.</summary>
        Public Shared Function SupportingDetails(building As JBuilding, season As Fenestration.CoolingSeason) As String
            ' AllRooms and Infiltration are read once and reused across the rows below.
            Dim rooms = building.AllRooms, inf = building.Infiltration
            ' The location row uses the climate data's name and falls back to ProjectLocation only
            ' when that name is Nothing; an empty name does not trigger the fallback. Enum
            ' settings appear through their Description attributes rather than their member names.
            Dim rows As New List(Of String()) From {
                {New String() {"Project", building.ProjectName}},
                {New String() {"Project number", building.ProjectNumber}},
                {New String() {"Location", If(building.LocationData.Name, building.ProjectLocation)}},
                {New String() {"Rooms", rooms.Count.ToString}},
                {New String() {"Floor area (ft²)", Ft2(rooms.TotalArea)}},
                {New String() {"Volume above grade (ft³)", rooms.TotalVolumeAboveGrade.ConvertTo(UnitVolume.Feet3).ToString("#,##0")}},
                {New String() {"Occupants", building.NumOccupants.ToString}},
                {New String() {"Air leakage method", EnumHelper.EnumHelper.GetDescription(inf.InfiltrationMethod)}},
                {New String() {"Construction tightness", EnumHelper.EnumHelper.GetDescription(inf.ConstructionCategory)}},
                {New String() {"Wind shielding", EnumHelper.EnumHelper.GetDescription(inf.WindShielding)}},
                {New String() {"Storeys", inf.Storeys.ToString}},
                {New String() {"Fireplaces", inf.NumFirePlaces.ToString}},
                {New String() {"Cooling season shown", EnumHelper.EnumHelper.GetDescription(season)}},
                {New String() {"Peak cooling season", EnumHelper.EnumHelper.GetDescription(building.ZoneLoad().PeakCoolingSeason)}}}
            Return Table("Supporting Details", {"Item", "Value"}, rows)
        End Function

        ''' <summary>Worksheet A: outdoor and indoor design temperatures, their differences, daily range and moisture.</summary>
        Public Shared Function WorkSheetA(building As JBuilding, season As Fenestration.CoolingSeason) As String
            Dim loc = building.LocationData
            ' A missing elevation prints "0", while the altitude correction receives the elevation
            ' exactly as stored. The grains row always pairs the winter difference with the summer
            ' difference, whatever season is passed in.
            Dim rows As New List(Of String()) From {
                {New String() {"Latitude", loc.Latitude.ToString("0.0")}},
                {New String() {"Elevation (ft)", If(loc.Elevation Is Nothing, "0", loc.Elevation.ConvertTo(UnitLength.Feet).ToString("0"))}},
                {New String() {"Altitude correction factor", JLoadCalculation.AltitudeCorrection(loc.Elevation).ToString("0.000")}},
                {New String() {"Outdoor heating dry bulb", DegF(loc.HeatingDryBulb)}},
                {New String() {"Outdoor cooling dry bulb", DegF(loc.CoolingDryBulb)}},
                {New String() {"Outdoor wet bulb", DegF(loc.WebBulb)}},
                {New String() {"Daily range", EnumHelper.EnumHelper.GetDescription(loc.DailyRange)}},
                {New String() {"Indoor heating", DegF(building.HeatingDesignTemp)}},
                {New String() {"Indoor cooling", DegF(building.CoolingDesignTemp)}},
                {New String() {"Heating temperature difference (°F)", building.HTD.ConvertTo(UnitTemperatureDiff.Fahernheit).ToString("0.#")}},
                {New String() {"Cooling temperature difference (°F)", building.CTD.ConvertTo(UnitTemperatureDiff.Fahernheit).ToString("0.#")}},
                {New String() {"Indoor humidity heating / cooling (%)", building.HeatingHumidity_Per.ToString("0") & " / " & building.CoolingHumidity_Per.ToString("0")}},
                {New String() {"Grains difference winter / summer", building.HeatingGrainsDifference_Winter.ToString("0.0") & " / " & building.CoolingGrainsDifference_Summer.ToString("0.0")}}}
            Return Table("Worksheet A - Design Conditions", {"Item", "Value"}, rows)
        End Function

        ''' <summary>Worksheet B: the opaque envelope (walls above and below grade, doors, ceilings, floors), one row a construction.</summary>
        Public Shared Function WorksheetB(building As JBuilding, season As Fenestration.CoolingSeason) As String
            Dim rooms = building.AllRooms
            ' Rows follow this fixed order, one block per kind of surface. Windows and skylights
            ' are left out here because Worksheet C lists them.
            Dim rows = SurfaceRows("Wall", rooms.AllWalls, season).
                Concat(SurfaceRows("Below grade wall", rooms.BelowGradeWalls, season)).
                Concat(SurfaceRows("Door", rooms.AllDoors, season)).
                Concat(SurfaceRows("Ceiling", rooms.AllCeilings, season)).
                Concat(SurfaceRows("Floor", rooms.AllFloors, season))
            Return Table("Worksheet B - Walls, Doors, Ceilings and Floors", s_SurfaceHeaders, rows)
        End Function

        ''' <summary>Worksheet C: windows by exposure and skylights, one row a construction, with the season's solar and conduction gain.</summary>
        Public Shared Function WorksheetC(building As JBuilding, season As Fenestration.CoolingSeason) As String
            Dim rooms = building.AllRooms
            Dim rows As New List(Of String())
            ' Walks every Exposure value in declaration order and labels the rows with the member
            ' name, e.g. "Window North", so windows are grouped by the way they face.
            For Each exposure As Fenestration.Exposure In [Enum].GetValues(GetType(Fenestration.Exposure))
                rows.AddRange(SurfaceRows("Window " & exposure.ToString, rooms.AllWindows.FilterByExposure(exposure), season))
            Next
            ' Skylights come after all the window exposures and have no exposure split.
            rows.AddRange(SurfaceRows("Skylight", rooms.AllSkylights, season))
            Return Table("Worksheet C - Windows and Skylights", s_SurfaceHeaders, rows)
        End Function

        ''' <summary>Worksheet D: internal gains (people, plants, appliances), sensible and latent, room by room.</summary>
        Public Shared Function WorksheetD(building As JBuilding, season As Fenestration.CoolingSeason) As String
            ' Only cooled rooms are listed. ToList is needed so the total row can be appended
            ' afterwards.
            Dim rows = building.AllRooms.CooledRooms.Select(Function(r) New String() {r.Name,
                Btuh(Cooling(r.ZoneLoad, season).Internal_Sensible), Btuh(Cooling(r.ZoneLoad, season).Internal_Latent)}).ToList
            ' The total row is read from the building's own zone load, not summed from the room
            ' rows above it.
            Dim c = Cooling(building.ZoneLoad(), season)
            rows.Add({"Total", Btuh(c.Internal_Sensible), Btuh(c.Internal_Latent)})
            Return Table("Worksheet D - Internal Gains", {"Room", "Sensible (Btu/h)", "Latent (Btu/h)"}, rows)
        End Function

        ''' <summary>Worksheet E: air leakage, the design air changes and flows and their sensible and latent loads.</summary>
        Public Shared Function WorksheetERev2(building As JBuilding, season As Fenestration.CoolingSeason) As String
            ' The heating row always uses winter infiltration; the cooling row uses the fall
            ' result only when Fall is asked for and the summer result otherwise.
            Dim cool = If(season = Fenestration.CoolingSeason.Fall, building.InfiltrationFall, building.InfiltrationSummer)
            Dim air = Function(a As JAirLoad) As String()
                          ' A missing result still gives four cells, so both rows keep the five
                          ' columns the headers name.
                          If a Is Nothing Then Return {"0", "0", "0", "0"}
                          Return {If(a.NetAirChanges Is Nothing, "0", a.NetAirChanges.ConvertTo(UnitRate.PerHour).ToString("0.00")),
                                  If(a.NetFlow Is Nothing, "0", a.NetFlow.ConvertTo(UnitVolumetricFlowRate.CFM).ToString("0")), Btuh(a.Sensible), Btuh(a.Latent)}
                      End Function
            Dim rows As New List(Of String()) From {
                {New String() {"Heating"}.Concat(air(building.InfiltrationWinter)).ToArray},
                {New String() {"Cooling"}.Concat(air(cool)).ToArray}}
            ' The title carries the description of the air-leakage method, so the reader can see
            ' how the figures were obtained.
            Return Table("Worksheet E - Infiltration (" & EnumHelper.EnumHelper.GetDescription(building.Infiltration.InfiltrationMethod) & ")",
                         {"Condition", "Air changes (1/h)", "Flow (CFM)", "Sensible (Btu/h)", "Latent (Btu/h)"}, rows)
        End Function

        ''' <summary>Worksheet F: the latent load by source, with the sensible heat ratio of the season.</summary>
        Public Shared Function WorksheetF(building As JBuilding, season As Fenestration.CoolingSeason) As String
            Dim c = Cooling(building.ZoneLoad(), season)
            ' Each row holds a label and one load, except the last, which shows the sensible heat
            ' ratio to two decimals in the same column.
            Dim rows As New List(Of String()) From {
                {New String() {"Infiltration", Btuh(c.Infiltration_Latent)}},
                {New String() {"Ventilation", Btuh(c.Ventilation_Latent)}},
                {New String() {"Internal gains", Btuh(c.Internal_Latent)}},
                {New String() {"Duct leakage", Btuh(c.DuctLoad_Latent)}},
                {New String() {"Total latent", Btuh(c.TotalLatentLoad)}},
                {New String() {"Sensible heat ratio", c.SHR.ToString("0.00")}}}
            Return Table("Worksheet F - Latent Loads", {"Source", "Latent (Btu/h)"}, rows)
        End Function

        ''' <summary>
        ''' Worksheet G, the duct systems: where the ducts run, their heat loss and sensible gain
        ''' factors, loads and the latent gain of return leakage; with <paramref name="showRooms"/>
        ''' the rooms each system serves.
        ''' </summary>
        Public Shared Function Soft1(building As JBuilding, season As Fenestration.CoolingSeason, showRooms As Boolean) As String
            Dim rows As New List(Of String())
            For Each d In building.DuctSystems
                ' Heating figures always come from the winter results, and cooling figures come
                ' from the fall or summer results according to the season.
                Dim c = If(season = Fenestration.CoolingSeason.Fall, d.FallResults, d.SummerResults)
                rows.Add({d.Name, d.WinterResults.HeatLossFactor.ToString("0.000"), Btuh(d.WinterResults.DuctLoad),
                          c.SensibleFactor.ToString("0.000"), Btuh(c.DuctLoad), Btuh(c.LatentGain)})
                ' The room list is padded with empty strings to six cells so it spans the same
                ' columns as a system row.
                If showRooms Then rows.Add({"  Rooms: " & String.Join(", ", d.Rooms.Select(Function(r) r.Name)), "", "", "", "", ""})
            Next
            ' The footer naming where the ducts run is added only when at least one duct system
            ' exists.
            If building.DuctSystems.Count > 0 Then rows.Add({"Ducts outside conditioned space: " & building.DuctSystems.DuctLocationText, "", "", "", "", ""})
            Return Table("Worksheet G - Duct Loads", {"System", "Heat loss factor", "Heat Loss (Btu/h)", "Gain factor", "Sensible Gain (Btu/h)", "Latent Gain (Btu/h)"}, rows)
        End Function

        ''' <summary>Worksheet I: the other heating and cooling loads (hot water piping, blower heat, combustion air, humidification, radiant back losses).</summary>
        Public Shared Function WorksheetI(building As JBuilding, season As Fenestration.CoolingSeason) As String
            ' The zone load is read once, and its winter item and the season's cooling item are
            ' shared by every row below.
            Dim z = building.ZoneLoad(), w = z.Winter, c = Cooling(z, season)
            ' Loads that belong only to heating leave the cooling cell empty. Combustion air and
            ' humidification are read from the heating system settings, not from the zone load;
            ' HumidityLoad starts at zero, so it prints "0" until the calculation sets it.
            Dim rows As New List(Of String()) From {
                {New String() {"Hot water piping", Btuh(w.PipingLoad), ""}},
                {New String() {"Blower heat", Btuh(w.Blower), Btuh(c.Blower)}},
                {New String() {"Atmospheric combustion air", Btuh(building.HeatingSystem.AtmosphericCombustionLoad), ""}},
                {New String() {"Humidification", Btuh(building.HeatingSystem.HumidityLoad), ""}},
                {New String() {"Radiant panel loss out of the house", Btuh(w.RadiantPanelLossExternal), ""}},
                {New String() {"Other", Btuh(w.Other_Sensible), Btuh(c.Other_Sensible)}}}
            Return Table("Worksheet I - Other Loads", {"Load", "Heating (Btu/h)", "Cooling (Btu/h)"}, rows)
        End Function

        ''' <summary>The house's hourly glazing gain of the season with its average, the excursion limit (1.3 × average) and the adequate exposure diversity result.</summary>
        Public Shared Function AEDChart(building As JBuilding, season As Fenestration.CoolingSeason) As String
            Dim aed = Cooling(building.ZoneLoad(), season).AED
            Dim rows As New List(Of String())
            ' The bounds are inclusive, and "00" pads single-digit hours, so hour 9 prints as
            ' "09:00".
            For h = JAEDCurve.MinHour To JAEDCurve.MaxHour
                rows.Add({h.ToString("00") & ":00", Btuh(aed.HourlyLoad(h))})
            Next
            ' The summary rows follow the hourly rows in the same two columns.
            rows.Add({"Average", Btuh(aed.AverageLoad)})
            rows.Add({"Excursion limit", Btuh(aed.ExcursionLimit)})
            rows.Add({"Peak (" & aed.PeakLoadHrText & ")", Btuh(aed.PeakLoad)})
            rows.Add({"Excursion adjustment", Btuh(aed.ExcursionAdjustmentLoad)})
            ' The title reports Pass or Fail from the curve's IsAED flag.
            Return Table("Adequate Exposure Diversity - " & If(aed.IsAED, "Pass", "Fail"), {"Hour", "Glazing Gain (Btu/h)"}, rows)
        End Function

        ''' <summary>Each room's load by part: heating, and the season's sensible and latent gains.</summary>
        Public Shared Function RoomLoad(building As JBuilding, season As Fenestration.CoolingSeason) As String
            Dim rows As New List(Of String())
            For Each r In building.AllRooms
                ' A room without a zone load is coalesced to a fresh JZoneLoad, so it still gets a
                ' row.
                Dim z = If(r.ZoneLoad, New JZoneLoad), w = z.Winter, c = Cooling(z, season)
                ' The "Air" column adds infiltration and ventilation sensible loss as measures
                ' before formatting them. Heating columns are winter figures, and the last two are
                ' the chosen season's gains.
                rows.Add({r.Name, Btuh(w.TotalConductiveLoss_LessBackloss), Btuh(w.Infiltration_Sensible + w.Ventilation_Sensible), Btuh(w.DuctLoad_Sensible),
                          Btuh(w.TotalSensibleLoad), Btuh(c.TotalSensibleLoad), Btuh(c.TotalLatentLoad)})
            Next
            Return Table("Room Loads", {"Room", "Conduction (Btu/h)", "Air (Btu/h)", "Ducts (Btu/h)", "Heating (Btu/h)", "Sensible Gain (Btu/h)", "Latent Gain (Btu/h)"}, rows)
        End Function

        ''' <summary>Equipment selection: the design heating load, the season's sensible, latent and total cooling load in tons, the sensible heat ratio and the supply air of the forced air rooms.</summary>
        Public Shared Function EquipmentSelectionData(building As JBuilding, season As Fenestration.CoolingSeason) As String
            ' One cooling item is picked for the season and reused, so sensible, latent, total,
            ' tons and SHR all describe the same season.
            Dim z = building.ZoneLoad(), w = z.Winter, c = Cooling(z, season)
            ' Air flows print as whole CFM with no thousands separator.
            Dim cfm = Function(m As Measure(Of UnitVolumetricFlowRate)) m.ConvertTo(UnitVolumetricFlowRate.CFM).ToString("0")
            ' The total cooling load is the sum of the sensible and latent measures, taken before
            ' conversion to Btu/h.
            Dim rows As New List(Of String()) From {
                {New String() {"Heating load", Btuh(w.TotalSensibleLoad)}},
                {New String() {"Heating air flow (CFM)", cfm(building.AllRooms.EstimatedHeatingCFM)}},
                {New String() {"Sensible cooling load", Btuh(c.TotalSensibleLoad)}},
                {New String() {"Latent cooling load", Btuh(c.TotalLatentLoad)}},
                {New String() {"Total cooling load", Btuh(c.TotalSensibleLoad + c.TotalLatentLoad)}},
                {New String() {"Cooling (tons)", c.TotalTons.ToString("0.00")}},
                {New String() {"Sensible heat ratio", c.SHR.ToString("0.00")}},
                {New String() {"Cooling air flow (CFM)", cfm(building.AllRooms.EstimatedCoolingCFM)}}}
            Return Table("Equipment Selection Data", {"Item", "Value"}, rows)
        End Function

#End Region

    End Class
End Namespace
