' Assembles one HTML review page that summarizes a building's heating and cooling load results for
' a chosen cooling season. The public HTML entry point first resets the shared display templates
' to fixed imperial formats. It then makes sure the document has a computed building, running a
' full design update if it has none, and concatenates fragments from the per-topic section
' builders in a fixed order. The result goes into a resource template together with the chart
' scripts. Each builder reads only from the JBuilding it is handed and returns a self-contained
' fragment, and most end with an "(Edit)" anchor whose href uses the "step:" scheme to name a
' settings page. The templates are shared mutable fields read by most builders, so a public
' section builder called on its own formats with whatever templates were last assigned.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Styles
Imports Belderio.Duct
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.Fenestration
Imports Belderio.HeatLoss.ManualJ.Worksheets
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units

''' <summary>
''' Every member is Shared. The only state the class keeps is the set of display-template fields
''' below, and each call to HTML rewrites them.
''' </summary>
Public Class ReviewHTML
    ''' <summary>
    ''' The Shared field initializers below run during type initialization, before this empty body.
    ''' That is the only place the app-wide display templates are copied into the fields.
    ''' </summary>
    Shared Sub New()
    End Sub

    ''' <summary>
    ''' Starts as the app-wide area display template. HTML replaces it on every call with a
    ''' whole-square-feet template, so the app-wide value only matters if a public section builder
    ''' runs before HTML has ever been called.
    ''' </summary>
    Private Shared measureTemplate_Area As MeasureTemplate(Of UnitArea) _
        = App.AW.MeasureDisplayTemplates.AreaTemplate
    ''' <summary>
    ''' Used for every heating and cooling load figure in the section totals and in the glazing
    ''' statistics. HTML replaces it with a Btu/h template that uses thousands separators and no
    ''' decimals.
    ''' </summary>
    Private Shared measureTemplate_PowerExact As MeasureTemplate(Of UnitPower) = App.AW.MeasureDisplayTemplates.HeatlossTemplate
    ''' <summary>
    ''' Formats design temperatures, outdoor dry and wet bulb values, and ventilator exit
    ''' temperatures. HTML resets it to whole degrees Fahrenheit.
    ''' </summary>
    Private Shared measureTemplate_Temp As MeasureTemplate(Of UnitTemperature) = App.AW.MeasureDisplayTemplates.TemperatureTemplate
    ''' <summary>
    ''' This one is an input template from the add-on base rather than a display template. Its
    ''' ValueText and ValueUnitsText methods render the blower CFM, the ventilation rates and the
    ''' infiltration net flows.
    ''' </summary>
    Private Shared measureInputTemplate_Flow As MeasureInputTemplate(Of UnitVolumetricFlowRate) =
        LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate
    ''' <summary>
    ''' Renders slab edge length, wall exposed length, wall average height and the exposed length of
    ''' hot water pipes. HTML resets it to feet with one decimal.
    ''' </summary>
    Private Shared measureTemplate_Length As MeasureTemplate(Of UnitLength) _
        = App.AW.MeasureDisplayTemplates.LongLengthTemplate
    ''' <summary>
    ''' Only read for the area-weighted average basement insulation in FloorHTML. HTML resets it to
    ''' R units with one decimal.
    ''' </summary>
    Private Shared measureTemplate_RValue As MeasureTemplate(Of UnitRValue) _
        = App.AW.MeasureDisplayTemplates.RValueTemplate

    ''' <summary>
    ''' Returns the full page as a string. The season argument picks the cooling season (Summer or
    ''' Fall) for the cooling columns of the envelope sections, the infiltration pair, the duct
    ''' factors and the glazing charts. The heating figures come from the winter loads in every
    ''' case.
    ''' </summary>
    Public Shared Function HTML(project As CADDocument,
                                season As CoolingSeason) As String

        ' The shared templates are reassigned before any section is built, so every fragment of
        ' this page uses the same fixed patterns. The assignment is not undone afterwards, which
        ' means later callers of the public section builders get these imperial formats too.
        measureTemplate_Area = New MeasureTemplate(Of UnitArea)(UnitArea.Feet2, "#,##0")
        measureTemplate_PowerExact = New MeasureTemplate(Of UnitPower)(UnitPower.Btu_per_Hour, "#,###,##0")
        measureTemplate_Temp = New MeasureTemplate(Of UnitTemperature)(UnitTemperature.Fahernheit, "0")
        measureInputTemplate_Flow = New MeasureInputTemplate(Of UnitVolumetricFlowRate)(UnitVolumetricFlowRate.CFM, "0")
        measureTemplate_Length = New MeasureTemplate(Of UnitLength)(UnitLength.Feet, "0.0")
        measureTemplate_RValue = New MeasureTemplate(Of UnitRValue)(UnitRValue.R, "0.0")

        ' A document with no computed building gets a full design update first. The next line
        ' reads project.JBuilding again without another check, so the rest of the method relies on
        ' that update having filled it in.
        If (project.JBuilding Is Nothing) Then
            App.AW.UpdateDesignFull()
        End If

        ' The zone load is read once here only for the glazing-chart check below. The section
        ' builders read their own values from the building.
        Dim jbuilding As JBuilding = project.JBuilding
        Dim zoneLoad As JZoneLoad = jbuilding.ZoneLoad
        ' The order of these appends is the order of sections on the page. Warnings come first,
        ' then the load summary and the area/conditions summary, then the envelope, duct,
        ' infiltration and other sections.
        Dim body As String = BuildWarningsHTML(jbuilding)
        body &= BuildLoadSummaryHTML(jbuilding, season)
        body &= SummaryHTML(jbuilding)
        body &= WindowHTML(jbuilding, season)
        body &= SkylightHTML(jbuilding, season)
        ' This check reads the summer total sensible load whatever the season argument is. When
        ' that load is zero or below, the hourly glazing chart section is left out entirely, while
        ' the per-room charts at the end are still considered.
        If zoneLoad.Summer.TotalSensibleLoad > UnitPower.Zero Then
            body &= GlazingHTML(jbuilding, season)
        End If
        body &= DuctLoadHTML(jbuilding, season)
        body &= RoofHTML(jbuilding, season)

        'Infiltration 
        body &= InfiltrationHTML(jbuilding, season)

        ' The remaining sections follow in this fixed order. The per-room glazing charts are
        ' appended last, so they sit at the bottom of the body.
        body &= VentilationHTML(jbuilding)
        body &= FloorHTML(jbuilding, season)
        body &= WallHTML(jbuilding, season)
        body &= DoorHTML(jbuilding, season)
        body &= InternalHTML(jbuilding)
        body &= WinterHumidificationHTML(jbuilding)
        body &= HotWaterPipeHTML(jbuilding)
        body &= BlowerLoadHTML(jbuilding)
        body &= MoistureMigrationHTML(jbuilding)
        body &= RoomGlazingHTML(jbuilding, season)

        ' The template is a project resource with three placeholders. The two script placeholders
        ' are replaced before the body is inserted, so any placeholder-like text inside the
        ' generated body is never substituted. If a placeholder is missing from the resource,
        ' Replace leaves the text unchanged and that part simply does not appear.
        Dim htmlText As String = My.Resources.ReviewHTMLTemplate
        htmlText = htmlText.Replace("~CHARTEXCANVASSCRIPT~", JAEDChartHTML.ChartExCanvasScript)
        htmlText = htmlText.Replace("<!--CHARTJSSCRIPT-->", JAEDChartHTML.ChartJSScript)

        Dim bodyString As String = body
        htmlText = htmlText.Replace("<!--BODY-->", bodyString)

        Return htmlText
    End Function

    ''' <summary>
    ''' Emits nothing, not even the heading, when the building has no flags. Otherwise it makes two
    ''' passes over the same list, so that every Error-severity flag is printed before any other
    ''' flag whatever the order of the list.
    ''' </summary>
    Private Shared Function BuildWarningsHTML(jbuilding As JBuilding) As String
        Dim sb As New Text.StringBuilder()

        If jbuilding.Flags.Count > 0 Then
            sb.AppendLine("<h1>Warnings</h1>")
            For Each thisFlag As JFlag In jbuilding.Flags
                If thisFlag.Severity = Library.ErrorSeverity.Error Then
                    sb.AppendLine("<div class='error'>")
                    ' Append rather than AppendLine keeps the optional edit link on the same line
                    ' as the description. The name test upper-cases the flag name, so "Occupants",
                    ' "OCCUPANTS" and "occupants" all get the link to the internal-loads page.
                    sb.Append("*Error* " & thisFlag.Description)
                    If thisFlag.Name.ToUpper = "OCCUPANTS" Then
                        sb.AppendLine("&nbsp;&nbsp;" & stepLink("SETTINGS|MJInternalLoads", "(Edit)"))
                    End If
                    sb.AppendLine("</div>")
                End If
            Next
            For Each thisFlag As JFlag In jbuilding.Flags
                ' Any severity other than Error lands in this second pass, including warnings and
                ' any further levels, and is styled with the 'warning' class.
                If thisFlag.Severity <> Library.ErrorSeverity.Error Then
                    sb.AppendLine("<div class='warning'>")
                    sb.Append(thisFlag.Description)
                    If thisFlag.Name.ToUpper = "OCCUPANTS" Then
                        sb.AppendLine("&nbsp;&nbsp;" & stepLink("SETTINGS|MJInternalLoads", "(Edit)"))
                    End If
                    sb.AppendLine("</div>")
                End If
            Next
        End If

        Return sb.ToString
    End Function

    ''' <summary>
    ''' The summary text comes from LoadSummary.BuildText, using the shared power and area templates
    ''' and the chosen season. Only CRLF pairs are removed from it before it is embedded; bare CR or
    ''' LF characters remain.
    ''' </summary>
    Private Shared Function BuildLoadSummaryHTML(jbuilding As JBuilding, coolingSeason As CoolingSeason) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<h2>Load Summary</h2>")
        sb.AppendLine("<div class='content'>")
        Dim summary As String = LoadSummary.BuildText(
                    jbuilding.ZoneLoad,
                    measureTemplate_PowerExact,
                    measureTemplate_Area,
                    coolingSeason)

        summary = summary.Replace(vbCrLf, "")
        sb.AppendLine(summary)

        'Check for JSHR and flow
        If jbuilding.AllRooms.CooledRooms.Count > 0 Then
            sb.Append("</br>")
            sb.Append("<table class='fieldtbl'>")
            sb.Append("<tr>")
            ' SHR and TotalTons are printed with two decimals, so 0.8467 would show as "0.85".
            sb.Append("<td>JSHR: " & jbuilding.ZoneLoad.PeakCoolingSeasonLoad.SHR.ToString("0.00") & "</td>")
            sb.Append("<td>MJ8 Tons: " & jbuilding.ZoneLoad.PeakCoolingSeasonLoad.TotalTons.ToString("0.00") & "</td>")
            sb.Append("</tr>")
            sb.Append("<tr>")
            ' A whole-number format is used here, so a ratio of 612.4 square feet per ton prints
            ' as "612".
            sb.Append("<td>SqFt/Ton: " & jbuilding.ZoneLoad.CoolingSqFtPerTon(jbuilding.ZoneLoad.PeakCoolingSeason).ToString("0") & "</td>")
            sb.Append("<td>CFM/SqFt: " & jbuilding.CoolingSystem.CFMPerSqFt.ToString("0.00") & "</td>")
            sb.Append("</tr>")
            sb.Append("<tr>")
            sb.Append("<td>Est. Blower CFM: " & measureInputTemplate_Flow.ValueText(jbuilding.CoolingSystem.TotalCFM) & "</td>")
            sb.Append("</tr>")
            sb.Append("</table>")
        End If


        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Stacks the area and zone table above a two-column table that puts the indoor and outdoor
    ''' condition blocks side by side. Each block carries its own edit link.
    ''' </summary>
    Private Shared Function SummaryHTML(jbuilding As JBuilding) As String
        Dim sb As New Text.StringBuilder

        sb.AppendLine("<h2>Summary</h2>")
        sb.AppendLine(IndoorConditionTableHTML(jbuilding))
        sb.AppendLine("<table class='fieldExtbl'><tr>")
        sb.AppendLine("<td>")
        sb.AppendLine("<h2>Indoor Conditions</h2>")
        sb.AppendLine(IndoorConditionsHTML(jbuilding))
        sb.AppendLine("</td>")
        sb.AppendLine("<td>")
        sb.AppendLine("<h2>Outdoor Conditions</h2>")
        sb.AppendLine(OutdoorConditionsHTML(jbuilding))
        sb.AppendLine("</td>")
        sb.AppendLine("</tr></table>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Shows one "Total Area" line when the heated and cooled room areas agree within 1 ft². That
    ''' line uses AllRooms.TotalArea, the area of all rooms, rather than either of the two compared
    ''' areas. Otherwise both areas are listed separately, for example heated 2,000 and cooled 1,850
    ''' ft².
    ''' </summary>
    Private Shared Function IndoorConditionTableHTML(jbuilding As JBuilding) As String
        Dim sb As New Text.StringBuilder

        sb.AppendLine("<table class='fieldtbl bold'><tr>")
        sb.AppendLine("<td>")
        If jbuilding.AllRooms.HeatedRooms.TotalArea.ApproxEqualTo(jbuilding.AllRooms.CooledRooms.TotalArea, 1 * UnitArea.Feet2) Then
            sb.AppendLine("Total Area: " & jbuilding.AllRooms.TotalArea.toStringWithUnits(measureTemplate_Area) & "<br />")
        Else
            sb.AppendLine("Heated Area: " & jbuilding.AllRooms.HeatedRooms.TotalArea.toStringWithUnits(measureTemplate_Area) & "<br />")
            sb.AppendLine("Cooled Area: " & jbuilding.AllRooms.CooledRooms.TotalArea.toStringWithUnits(measureTemplate_Area) & "<br />")
        End If
        ' The zone counts are concatenated as plain integers with no template.
        sb.AppendLine("Heating Zones: " & jbuilding.HeatingZones.Count & "<br />")
        sb.AppendLine("Cooling Zones: " & jbuilding.CoolingZones.Count & "<br />")
        sb.AppendLine("</td>")
        sb.AppendLine("<td>")
        ' Each floorplan gets its own line in the right-hand cell with its name and area. With no
        ' floorplans the cell is left empty.
        If jbuilding.Floorplans.Count > 0 Then
            For Each f As JFloorplan In jbuilding.Floorplans
                sb.AppendLine(f.Name & ": " & f.TotalArea.toStringWithUnits(measureTemplate_Area) & "<br />")
            Next
        End If
        sb.AppendLine("</td>")
        sb.AppendLine("</tr></table>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Public so it can also be used outside this page. The humidity percentages are concatenated
    ''' with their default string conversion rather than through a template, and the humidification
    ''' note depends only on the heating system's IncludeHumidification flag.
    ''' </summary>
    Public Shared Function IndoorConditionsHTML(building As JBuilding) As String
        Dim sb As New Text.StringBuilder()
        sb.AppendLine("<div class='content'>")
        sb.AppendLine(" Heating: " & building.HeatingDesignTemp.toStringWithUnits(measureTemplate_Temp) & " ," & building.HeatingHumidity_Per & "% RH")
        If building.HeatingSystem.IncludeHumidification Then
            sb.AppendLine(" (with humidification)")
        Else
            sb.AppendLine(" (no humidification)")
        End If
        sb.AppendLine("<br />")
        sb.AppendLine(" Cooling: " & building.CoolingDesignTemp.toStringWithUnits(measureTemplate_Temp) & " ," & building.CoolingHumidity_Per & "% RH")
        sb.AppendLine("<br />")
        sb.AppendLine(stepLink("SETTINGS|DESIGNCONDITIONS", "(Edit)"))
        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Prints the design location name, then the outdoor heating dry bulb, then the cooling dry
    ''' bulb followed by the WebBulb value with a "WB" suffix. All temperatures use the shared
    ''' temperature template.
    ''' </summary>
    Public Shared Function OutdoorConditionsHTML(building As JBuilding) As String
        Dim sb As New Text.StringBuilder()
        sb.AppendLine("<div class='content'>")
        sb.AppendLine("Design Location: " & building.LocationData.Name & ".")
        sb.AppendLine("<br />")
        sb.AppendLine("Outdoor Heating Temp: " & building.LocationData.HeatingDryBulb.toStringWithUnits(measureTemplate_Temp))
        sb.AppendLine("<br />")
        sb.AppendLine("Outdoor Cooling Temp: " & building.LocationData.CoolingDryBulb.toStringWithUnits(measureTemplate_Temp) & ", " & building.LocationData.WebBulb.toStringWithUnits(measureTemplate_Temp) & " WB.")
        sb.AppendLine("<br />")
        sb.AppendLine(stepLink("SETTINGS|DESIGNCONDITIONS", "(Edit)"))
        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Builds an anchor whose href is "step:" followed by the step name, for example
    ''' href='step:SETTINGS|DESIGNCONDITIONS'. Callers use a group and page split by "|", or a bare
    ''' page such as "MJGLAZING". The name is placed inside single quotes without escaping, so it
    ''' cannot contain a single quote, and the label is inserted as HTML.
    ''' </summary>
    Private Shared Function stepLink(stepName As String, label As String) As String
        Return "<a href='step:" & stepName & "'>" & label & "</a>"
    End Function

    ''' <summary>
    ''' Lays out an outer two-cell table with the heating ventilation details on the left and the
    ''' cooling details on the right. A second row holds one edit link to the infiltration settings
    ''' page.
    ''' </summary>
    Public Shared Function VentilationHTML(building As JBuilding) As String
        Dim sb As New Text.StringBuilder
        sb.AppendLine("<h2>Ventilation</h2>")
        sb.AppendLine("<div class='content'>")
        sb.AppendLine("<table><tr class='top'><td>")
        'Heating
        sb.AppendLine("<table class='fieldtbl'><tr>")
        sb.AppendLine("<th class='left'>Heating</th>")
        sb.AppendLine("</tr>")
        sb.AppendLine("<tr><td>Type: " & EnumHelper.EnumHelper.GetDescription(building.HeatingSystem.Ventilation.VentilationType) & "</td></tr>")
        ' ACH is the total outdoor air rate divided by the heated above-grade volume, expressed
        ' per hour. For example, 150 CFM into 18,000 ft³ is 9,000 ft³/h divided by 18,000 ft³,
        ' which gives "0.50". A zero volume skips the division and prints 0.00.
        If building.AllRooms.HeatedRooms.TotalVolumeAboveGrade > 0 * UnitVolume.Feet3 Then
            sb.AppendLine("<tr><td>ACH: " & (building.HeatingSystem.Ventilation.TotalOutdoorAirRate / building.AllRooms.HeatedRooms.TotalVolumeAboveGrade).ToString(UnitRate.PerHour, "0.00") & "</td></tr>")
        Else
            sb.AppendLine("<tr><td>ACH: 0.00</td></tr>")
        End If

        ' Only the fields that belong to the selected heating ventilation type are listed. A type
        ' not named here shows just its type and ACH rows.
        Select Case building.HeatingSystem.Ventilation.VentilationType
            Case HeatingVentilationType.Return
                sb.AppendLine("<tr><td>Outside Air: " & measureInputTemplate_Flow.ValueUnitsText(building.HeatingSystem.Ventilation.Rate) & "</td></tr>")
                sb.AppendLine("<tr><td>Other Exhaust: " & measureInputTemplate_Flow.ValueUnitsText(building.HeatingSystem.Ventilation.Exhaust) & "</td></tr>")
            Case HeatingVentilationType.Supply
                sb.AppendLine("<tr><td>Outside Air: " & measureInputTemplate_Flow.ValueUnitsText(building.HeatingSystem.Ventilation.Rate) & "</td></tr>")
                sb.AppendLine("<tr><td>Other Exhaust: " & measureInputTemplate_Flow.ValueUnitsText(building.HeatingSystem.Ventilation.Exhaust) & "</td></tr>")
                sb.AppendLine("<tr><td>Ventilation: " & measureInputTemplate_Flow.ValueUnitsText(building.HeatingSystem.Ventilation.VentilatorRate) & "</td></tr>")
                sb.AppendLine("<tr><td>Exit Temp: " & measureTemplate_Temp.ValueUnitsText(building.HeatingSystem.Ventilation.VentExitTemp) & "</td></tr>")
            Case HeatingVentilationType.HRV
                sb.AppendLine("<tr><td>Outside Air: " & measureInputTemplate_Flow.ValueUnitsText(building.HeatingSystem.Ventilation.Rate) & "</td></tr>")
                ' SER_Percent is concatenated raw followed by " %", with no number format applied.
                sb.AppendLine("<tr><td>Sensible Eff: " & building.HeatingSystem.Ventilation.SER_Percent & " %</td></tr>")
        End Select
        sb.AppendLine("</table>")

        sb.AppendLine("</td><td>")
        'Cooling
        sb.AppendLine("<table class='fieldtbl'><tr>")
        sb.AppendLine("<th class='left'>Cooling</th>")
        sb.AppendLine("</tr>")
        sb.AppendLine("<tr><td>Type: " & EnumHelper.EnumHelper.GetDescription(building.CoolingSystem.Ventilation.VentilationType) & "</td></tr>")
        ' The cooling ACH is computed the same way as the heating one, but against the cooled
        ' rooms' above-grade volume, and it has the same zero-volume fallback.
        If building.AllRooms.CooledRooms.TotalVolumeAboveGrade > 0 * UnitVolume.Feet3 Then
            sb.AppendLine("<tr><td>ACH: " & (building.CoolingSystem.Ventilation.TotalOutdoorAirRate / building.AllRooms.CooledRooms.TotalVolumeAboveGrade).ToString(UnitRate.PerHour, "0.00") & "</td></tr>")
        Else
            sb.AppendLine("<tr><td>ACH: 0.00</td></tr>")
        End If
        ' The cooling side handles one more type than heating: ERV adds a latent efficiency row
        ' next to the sensible one.
        Select Case building.CoolingSystem.Ventilation.VentilationType
            Case CoolingVentilationType.Return
                sb.AppendLine("<tr><td>Outside Air: " & measureInputTemplate_Flow.ValueUnitsText(building.CoolingSystem.Ventilation.Rate) & "</td></tr>")
                sb.AppendLine("<tr><td>Other Exhaust: " & measureInputTemplate_Flow.ValueUnitsText(building.CoolingSystem.Ventilation.Exhaust) & "</td></tr>")
            Case CoolingVentilationType.Supply
                sb.AppendLine("<tr><td>Outside Air: " & measureInputTemplate_Flow.ValueUnitsText(building.CoolingSystem.Ventilation.Rate) & "</td></tr>")
                sb.AppendLine("<tr><td>Other Exhaust: " & measureInputTemplate_Flow.ValueUnitsText(building.CoolingSystem.Ventilation.Exhaust) & "</td></tr>")
                sb.AppendLine("<tr><td>Ventilation: " & measureInputTemplate_Flow.ValueUnitsText(building.CoolingSystem.Ventilation.VentilatorRate) & "</td></tr>")
                sb.AppendLine("<tr><td>Exit Temp: " & measureTemplate_Temp.ValueUnitsText(building.CoolingSystem.Ventilation.VentExitTemp) & "</td></tr>")
                ' Exit grains are concatenated with their default string conversion and no
                ' template or units.
                sb.AppendLine("<tr><td>Exit Grains: " & building.CoolingSystem.Ventilation.ExitGrains & "</td></tr>")
            Case CoolingVentilationType.HRV
                sb.AppendLine("<tr><td>Outside Air: " & measureInputTemplate_Flow.ValueUnitsText(building.CoolingSystem.Ventilation.Rate) & "</td></tr>")
                sb.AppendLine("<tr><td>Sensible Eff: " & building.CoolingSystem.Ventilation.SER_Percent & " %</td></tr>")
            Case CoolingVentilationType.ERV
                sb.AppendLine("<tr><td>Outside Air: " & measureInputTemplate_Flow.ValueUnitsText(building.CoolingSystem.Ventilation.Rate) & "</td></tr>")
                sb.AppendLine("<tr><td>Sensible Eff: " & building.CoolingSystem.Ventilation.SER_Percent & " % </td></tr>")
                sb.AppendLine("<tr><td>Latent Eff: " & building.CoolingSystem.Ventilation.LER_Percent & " % </td></tr>")
        End Select
        sb.AppendLine("</table>")
        sb.AppendLine("</td></tr>") '/td
        sb.AppendLine("<tr><td>")
        sb.AppendLine(stepLink("SETTINGS|INFILTRATION", "(Edit)"))
        sb.AppendLine("</td></tr></table>")
        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Lists the inputs of the chosen infiltration method, followed by a heating/cooling pair of
    ''' net air changes and net flows. A method outside the three handled here prints "Not
    ''' supported", but the net values are still shown.
    ''' </summary>
    Public Shared Function InfiltrationHTML(building As JBuilding, season As CoolingSeason) As String
        Dim sb As New Text.StringBuilder
        sb.AppendLine("<h2>Infiltration</h2>")
        sb.AppendLine("<div class='content'>")

        sb.AppendLine("Method: " & EnumHelper.EnumHelper.GetDescription(building.Infiltration.InfiltrationMethod) & "<br />")
        Select Case building.Infiltration.InfiltrationMethod
            Case InfiltrationMethod.Category
                sb.AppendLine("Construction quality: " & EnumHelper.EnumHelper.GetDescription(building.Infiltration.ConstructionCategory) & "<br />")
                sb.AppendLine("Building Height: " & building.Infiltration.Storeys.ToString & " stories.<br />")
                sb.AppendLine("Exposure: " & EnumHelper.EnumHelper.GetDescription(building.Infiltration.ExposureCategory) & "<br />")
                ' A positive fireplace count is shown together with the fireplace category
                ' description. A count of zero or below prints "No fireplaces".
                If building.Infiltration.NumFirePlaces > 0 Then
                    sb.AppendLine("Fireplaces: " & building.Infiltration.NumFirePlaces.ToString & " (" & EnumHelper.EnumHelper.GetDescription(building.Infiltration.FireplaceCategory) & ")<br />")
                Else
                    sb.AppendLine("No fireplaces<br />")
                End If
            Case InfiltrationMethod.BlowerDoor
                ' The "0.0##" pattern keeps between one and three decimals, so 0.0523 prints as
                ' "0.052" and 1.5 prints as "1.5".
                sb.AppendLine("C-Value: " & building.Infiltration.BlowerDoorData.Test_C_Value.ToString("0.0##") & "<br />")
                sb.AppendLine("n-Value: " & building.Infiltration.BlowerDoorData.Test_n_Value.ToString("0.0##") & "<br />")
                sb.AppendLine("Shielding: " & EnumHelper.EnumHelper.GetDescription(building.Infiltration.WindShielding) & "<br />")
                sb.AppendLine("Exposure: " & EnumHelper.EnumHelper.GetDescription(building.Infiltration.ExposureCategory) & "<br />")
            Case InfiltrationMethod.ACH50
                ' Max ACH50 goes through the add-on's air-changes input template, not one of the
                ' shared templates that HTML resets.
                sb.AppendLine("Max ACH50: " & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.Infiltration.MaxACH50) & "<br />")
                sb.AppendLine("Shielding: " & EnumHelper.EnumHelper.GetDescription(building.Infiltration.WindShielding) & "<br />")
                sb.AppendLine("Exposure: " & EnumHelper.EnumHelper.GetDescription(building.Infiltration.ExposureCategory) & "<br />")
            Case Else
                sb.AppendLine("Not supported<br />")
        End Select


        ' The heating half of each pair always comes from the winter infiltration. The cooling
        ' half uses the summer infiltration only for Summer; every other season value falls to the
        ' fall infiltration.
        If season = CoolingSeason.Summer Then
            sb.AppendLine("Net Air Changes (Heat/Cool): " & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationWinter.NetAirChanges) & " / " & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationSummer.NetAirChanges) & "<br />")
            sb.AppendLine("Net Flow (Heat/Cool): " & measureInputTemplate_Flow.ValueUnitsText(building.InfiltrationWinter.NetFlow) & " / " & measureInputTemplate_Flow.ValueUnitsText(building.InfiltrationSummer.NetFlow) & "<br />")
        Else
            sb.AppendLine("Net Air Changes (Heat/Cool): " & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationWinter.NetAirChanges) & " / " & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(building.InfiltrationFall.NetAirChanges) & "<br />")
            sb.AppendLine("Net Flow (Heat/Cool): " & measureInputTemplate_Flow.ValueUnitsText(building.InfiltrationWinter.NetFlow) & " / " & measureInputTemplate_Flow.ValueUnitsText(building.InfiltrationFall.NetFlow) & "<br />")
        End If

        sb.AppendLine(stepLink("SETTINGS|INFILTRATION", "(Edit)"))

        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Works on the unique floor constructions and writes up to three subsections: basement, slab
    ''' and exterior partition floors. Each appears only when its collection is non-empty, and the
    ''' single edit link follows them.
    ''' </summary>
    Public Shared Function FloorHTML(building As JBuilding, season As CoolingSeason) As String
        Dim sb As New Text.StringBuilder()
        sb.AppendLine("<h2>Floors</h2>")
        sb.AppendLine("<div class='content'>")

        Dim allFloors As JFloorCollection = building.AllRooms.AllFloors.UniqueConstructions

        Dim totalBasementArea As Measure(Of UnitArea) = allFloors.BasementFloors.TotalArea
        ' Collects R-value times area over the basement floors so that dividing by the total area
        ' gives an area-weighted average. For example, 800 ft² at R-10 plus 200 ft² at R-0 gives
        ' 8,000 divided by 1,000, which is R-8.0.
        Dim totalBasementInsZ As Double
        For Each f As JFloor In allFloors.BasementFloors
            totalBasementInsZ += f.SlabInsulation.ConvertTo(UnitRValue.R) * f.Area.ConvertTo(UnitArea.Feet2)
        Next
        ' This is computed before the basement count is checked, but it is only read inside the
        ' Count > 0 branch below.
        Dim avgBasementIns As Measure(Of UnitRValue) = (totalBasementInsZ / totalBasementArea.ConvertTo(UnitArea.Feet2)) * UnitRValue.R

        If allFloors.BasementFloors.Count > 0 Then
            sb.AppendLine("<h2>Basement Floors</h2>")
            ' Table rows come from ReviewStepValues_Base for the chosen season and are rendered by
            ' ConvertTabToTable with the 'constrtable' opening tag. The slab and partition
            ' subsections follow the same pattern with their own row sources.
            sb.Append(Worksheets.ConvertTabToTable(building.AllRooms.AllFloors.UniqueConstructions.ReviewStepValues_Base(season), "<table class='constrtable'>"))
            sb.AppendLine("<br />")
            sb.AppendLine("<div class='bold'>") 'Totals
            sb.AppendLine("Total Basement Area: " & allFloors.BasementFloors.TotalArea.toStringWithUnits(measureTemplate_Area) & "<br />")
            ' Averages at or below R-0.1 are reported as "None". An uninsulated basement (R-0) or
            ' an average of R-0.05 both print "Basement Insulation: None".
            If avgBasementIns > (0.1 * UnitRValue.R) Then
                sb.AppendLine("Average Basement Insulation: " & avgBasementIns.toStringWithUnits(measureTemplate_RValue) & "<br />")
            Else
                sb.AppendLine("Basement Insulation: None<br />")
            End If
            sb.AppendLine("</div>")

        End If

        If allFloors.SlabFloors.Count > 0 Then
            sb.AppendLine("<h2>Slab Floors</h2>")
            sb.Append(Worksheets.ConvertTabToTable(building.AllRooms.AllFloors.UniqueConstructions.ReviewStepValues_Slab(season), "<table class='constrtable'>"))
            sb.AppendLine("<br />")
            sb.AppendLine("<div class='bold'>") 'Totals
            sb.AppendLine("Total Slab Area: " & allFloors.SlabFloors.TotalArea.toStringWithUnits(measureTemplate_Area) & "<br />")
            ' The slab totals add the exposed slab edge length next to the area, formatted with
            ' the shared length template.
            sb.AppendLine("Total Slab Exposed Length: " & allFloors.SlabFloors.TotalSlabEdge.toStringWithUnits(measureTemplate_Length) & "<br />")
            sb.AppendLine("</div>")
        End If

        If allFloors.ExteriorPartitions.Count > 0 Then
            sb.AppendLine("<h2>Partition Floors</h2>")
            sb.Append(Worksheets.ConvertTabToTable(building.AllRooms.AllFloors.UniqueConstructions.ReviewStepValues_Part(season), "<table class='constrtable'>"))
            sb.AppendLine("<br />")
            sb.AppendLine("<div class='bold'>") 'Totals
            sb.AppendLine("Total Partition Area: " & allFloors.ExteriorPartitions.TotalArea.toStringWithUnits(measureTemplate_Area) & "<br />")
            sb.AppendLine("</div>")
        End If

        sb.AppendLine(stepLink("SETTINGS|CONSTRUCTIONSETTINGS", "(Edit)"))

        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Writes the unique door constructions table and then one totals row: total area, winter heat
    ''' loss, and the heat gain of the chosen season. A season other than Fall or Summer leaves the
    ''' cooling cell empty.
    ''' </summary>
    Public Shared Function DoorHTML(building As JBuilding, season As CoolingSeason) As String
        Dim sb As New Text.StringBuilder
        Dim allDoors As New JDoorCollection

        allDoors = building.AllRooms.AllDoors

        sb.AppendLine("<h2>Doors</h2>")
        sb.AppendLine("<div class='content'>")


        ' There is no empty-collection check here, unlike the skylight section, so the table and
        ' totals row are written whatever the number of doors.
        sb.Append(Worksheets.ConvertTabToTable(building.AllRooms.AllDoors.UniqueConstructions.ReviewStepValues(season), "<table class='constrtable'>"))
        sb.AppendLine("<br />")
        sb.AppendLine("<table class='fieldtbl bold'><tr><td>")
        sb.AppendLine("Total Area: " & allDoors.TotalArea.toStringWithUnits(measureTemplate_Area))
        sb.AppendLine("</td><td>")
        sb.AppendLine("Heating: " & allDoors.Load.Winter.Heatloss.toStringWithUnits(measureTemplate_PowerExact))
        sb.AppendLine("</td><td>")
        Select Case season
            Case CoolingSeason.Fall
                sb.AppendLine("Cooling: " & allDoors.Load.Fall.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
            Case CoolingSeason.Summer
                sb.AppendLine("Cooling: " & allDoors.Load.Summer.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
        End Select
        sb.AppendLine("</td></tr></table>")

        sb.AppendLine(stepLink("SETTINGS|CONSTRUCTIONSETTINGS", "(Edit)"))

        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Only the unique ceiling constructions table and the edit link are written. This section has
    ''' no totals row.
    ''' </summary>
    Public Shared Function RoofHTML(building As JBuilding, season As CoolingSeason) As String
        Dim sb As New Text.StringBuilder
        Dim allCeilings As New JCeilingCollection
        allCeilings = building.AllRooms.AllCeilings

        sb.AppendLine("<h2>Roof/Ceiling</h2>")
        sb.AppendLine("<div class='content'>")

        sb.Append(Worksheets.ConvertTabToTable(building.AllRooms.AllCeilings.UniqueConstructions.ReviewStepValues(season), "<table class='constrtable'>"))

        sb.AppendLine(stepLink("SETTINGS|CONSTRUCTIONSETTINGS", "(Edit)"))

        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Table rows are read from the windows reached through AllRooms.AllWalls, while the totals row
    ''' uses AllRooms.AllWindows. The edit link goes to the glazing step instead of the construction
    ''' settings.
    ''' </summary>
    Public Shared Function WindowHTML(building As JBuilding, season As CoolingSeason) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<h2>Windows</h2>")
        sb.AppendLine("<div class='content'>")

        Dim allWindows As JWindowCollection = building.AllRooms.AllWindows

        sb.Append(Worksheets.ConvertTabToTable(building.AllRooms.AllWalls.AllWindows.UniqueConstructions.ReviewStepValues(season), "<table class='constrtable'>"))
        sb.AppendLine("<br />")
        sb.AppendLine("<table class='fieldtbl bold'><tr><td>")
        sb.AppendLine("Total Area: " & allWindows.TotalArea.toStringWithUnits(measureTemplate_Area))
        sb.AppendLine("</td><td>")
        sb.AppendLine("Heating: " & allWindows.Load.Winter.Heatloss.toStringWithUnits(measureTemplate_PowerExact))
        sb.AppendLine("</td><td>")
        Select Case season
            Case CoolingSeason.Fall
                sb.AppendLine("Cooling: " & allWindows.Load.Fall.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
            Case CoolingSeason.Summer
                sb.AppendLine("Cooling: " & allWindows.Load.Summer.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
        End Select
        sb.AppendLine("</td></tr></table>")

        sb.AppendLine(stepLink("MJGLAZING", "(Edit)"))

        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' The heading and the 500 by 300 chart follow the season argument. The four statistics below
    ''' the chart are read from PeakCoolingSeasonLoad.AED, so they reflect the peak cooling season.
    ''' </summary>
    Private Shared Function GlazingHTML(jbuilding As JBuilding, season As CoolingSeason) As String
        Dim sb As New Text.StringBuilder()

        Select Case season
            Case CoolingSeason.Fall
                sb.AppendLine("<h2>Hourly Glazing Load (" & EnumHelper.EnumHelper.GetDescription(CoolingSeason.Fall) & ")</h2>")
            Case CoolingSeason.Summer
                sb.AppendLine("<h2>Hourly Glazing Load (" & EnumHelper.EnumHelper.GetDescription(CoolingSeason.Summer) & ")</h2>")
        End Select
        sb.AppendLine("<div class='content'>")
        sb.AppendLine("<table><tr><td>")
        Select Case season
            Case CoolingSeason.Fall
                ' The chart's second argument is "AED" here and "RM" plus a running number for the
                ' room charts, so every chart on the page receives a different one.
                sb.Append(JAEDChartHTML.GenerateAEDChartHTML(jbuilding.ZoneLoad.Fall.AED, "AED", 500, 300))
            Case CoolingSeason.Summer
                sb.Append(JAEDChartHTML.GenerateAEDChartHTML(jbuilding.ZoneLoad.Summer.AED, "AED", 500, 300))
        End Select
        sb.AppendLine("</td></tr>")
        sb.AppendLine("</table>")
        sb.AppendLine("<br /><table class='fieldtbl bold'><tr>")
        sb.AppendLine("<td>Average Load: " & measureTemplate_PowerExact.ValueUnitsText(jbuilding.ZoneLoad.PeakCoolingSeasonLoad.AED.AverageLoad) & "</td>")
        sb.AppendLine("<td>Peak Load: " & measureTemplate_PowerExact.ValueUnitsText(jbuilding.ZoneLoad.PeakCoolingSeasonLoad.AED.PeakLoad) & "</td></tr>")
        sb.AppendLine("<tr><td>Excursion Limit: " & measureTemplate_PowerExact.ValueUnitsText(jbuilding.ZoneLoad.PeakCoolingSeasonLoad.AED.ExcursionLimit) & "</td>")
        sb.AppendLine("<td>AED Load: " & measureTemplate_PowerExact.ValueUnitsText(jbuilding.ZoneLoad.PeakCoolingSeasonLoad.AED.ExcursionAdjustmentLoad) & "</td>")
        sb.AppendLine("</tr></table>")
        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Draws a grid of per-room glazing charts, three per row. A room gets a chart only if it is
    ''' cooled and has at least one window or skylight. Nothing at all is written when no room is
    ''' cooled.
    ''' </summary>
    Private Shared Function RoomGlazingHTML(jbuilding As JBuilding, season As CoolingSeason) As String
        Dim sb As New Text.StringBuilder()
        Dim chartCount As Integer

        If jbuilding.AllRooms.CooledRooms.Count > 0 Then
            Select Case season
                Case CoolingSeason.Fall
                    sb.AppendLine("<h2>Room Hourly Glazing Loads (" & EnumHelper.EnumHelper.GetDescription(CoolingSeason.Fall) & ")</h2>")
                Case CoolingSeason.Summer
                    sb.AppendLine("<h2>Room Hourly Glazing Loads (" & EnumHelper.EnumHelper.GetDescription(CoolingSeason.Summer) & ")</h2>")
            End Select
            sb.AppendLine("<table>")
            For Each room As JRoom In jbuilding.AllRooms
                ' A row is opened before a room whenever the chart count is a multiple of 3, and
                ' closed after the room when the count has reached the next multiple. Trace:
                ' counts 0→1→2→3 open a row at 0 and close it after the third chart, and the next
                ' chart opens a new row.
                If chartCount Mod 3 = 0 Then
                    sb.AppendLine("<tr>")
                End If
                If room.IsCooled AndAlso (room.Windows.Count > 0 Or room.Ceilings.AllSkylights.Count > 0) Then
                    sb.AppendLine("<td align='center'>")
                    Select Case season
                        Case CoolingSeason.Fall
                            ' The running chart count doubles as the chart name suffix, giving
                            ' "RM0", "RM1" and so on.
                            sb.Append(JAEDChartHTML.GenerateAEDChartHTML(room.ZoneLoad.Fall.AED, "RM" & chartCount.ToString, 300, 200))
                        Case CoolingSeason.Summer
                            sb.Append(JAEDChartHTML.GenerateAEDChartHTML(room.ZoneLoad.Summer.AED, "RM" & chartCount.ToString, 300, 200))
                    End Select
                    sb.AppendLine("<br>" & room.Name & "</td>")
                    chartCount += 1
                End If
                If chartCount Mod 3 = 0 Then
                    sb.AppendLine("</tr>")
                End If
            Next
            ' Closes a row that was left partly filled. With 7 charts, 7 Mod 3 = 1 and a closing
            ' tag is added; with 6 charts the last row was already closed inside the loop.
            If chartCount Mod 3 <> 0 Then
                sb.AppendLine("</tr>")
            End If
            sb.AppendLine("</table>")
        End If

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Builds a two-row table of a header row with exposure descriptions and a row with window
    ''' counts taken from FilterByExposure on the given collection.
    ''' </summary>
    Private Shared Function ExposureSummaryHTML(windowcollection As JWindowCollection) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<table>")
        sb.AppendLine("<td width=30px>" & EnumHelper.EnumHelper.GetDescription(Exposure.N) & "</td>")
        sb.AppendLine("<td width=30px>" & EnumHelper.EnumHelper.GetDescription(Exposure.NE) & "</td>")
        sb.AppendLine("<td width=30px>" & EnumHelper.EnumHelper.GetDescription(Exposure.E) & "</td>")
        sb.AppendLine("<td width=30px>" & EnumHelper.EnumHelper.GetDescription(Exposure.SE) & "</td>")
        sb.AppendLine("<td width=30px>" & EnumHelper.EnumHelper.GetDescription(Exposure.S) & "</td>")
        sb.AppendLine("<td width=30px>" & EnumHelper.EnumHelper.GetDescription(Exposure.SW) & "</td>")
        sb.AppendLine("<td width=30px>" & EnumHelper.EnumHelper.GetDescription(Exposure.E) & "</td>")
        sb.AppendLine("<td width=30px>" & EnumHelper.EnumHelper.GetDescription(Exposure.Skylight) & "</td>")
        sb.AppendLine("</tr><tr>")
        sb.AppendLine("<td>" & windowcollection.FilterByExposure(Exposure.N).Count & "</td>")
        sb.AppendLine("<td>" & windowcollection.FilterByExposure(Exposure.NE).Count & "</td>")
        sb.AppendLine("<td>" & windowcollection.FilterByExposure(Exposure.E).Count & "</td>")
        sb.AppendLine("<td>" & windowcollection.FilterByExposure(Exposure.SE).Count & "</td>")
        sb.AppendLine("<td>" & windowcollection.FilterByExposure(Exposure.S).Count & "</td>")
        sb.AppendLine("<td>" & windowcollection.FilterByExposure(Exposure.SW).Count & "</td>")
        sb.AppendLine("<td>" & windowcollection.FilterByExposure(Exposure.W).Count & "</td>")
        sb.AppendLine("<td>" & windowcollection.FilterByExposure(Exposure.NE).Count & "</td>")
        sb.AppendLine("</table>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' With no skylights only a short notice is written. Otherwise the unique constructions table
    ''' is written followed by a totals row for area, winter heat loss and seasonal heat gain. The
    ''' glazing edit link is written in both cases.
    ''' </summary>
    Public Shared Function SkylightHTML(building As JBuilding, season As CoolingSeason) As String
        Dim sb As New Text.StringBuilder
        Dim allSkylights As JSkylightCollection

        sb.AppendLine("<h2>Skylights</h2>")
        sb.AppendLine("<div class='content'>")

        allSkylights = building.AllRooms.AllSkylights

        If allSkylights.Count = 0 Then
            sb.AppendLine("There are no skylights.")
            sb.AppendLine("<br />")
        Else
            Dim totalSkylights As JSkylightCollection = building.AllRooms.AllSkylights
            sb.Append(Worksheets.ConvertTabToTable(building.AllRooms.AllSkylights.UniqueConstructions.ReviewStepValues(season), "<table class='constrtable'>"))
            sb.AppendLine("<br />")
            sb.AppendLine("<table class='fieldtbl bold'><tr><td>")
            sb.AppendLine("Total Area: " & totalSkylights.TotalArea.toStringWithUnits(measureTemplate_Area))
            sb.AppendLine("</td><td>")
            sb.AppendLine("Heating: " & totalSkylights.Load.Winter.Heatloss.toStringWithUnits(measureTemplate_PowerExact))
            sb.AppendLine("</td><td>")
            Select Case season
                Case CoolingSeason.Fall
                    sb.AppendLine("Cooling: " & totalSkylights.Load.Fall.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
                Case CoolingSeason.Summer
                    sb.AppendLine("Cooling: " & totalSkylights.Load.Summer.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
            End Select
            sb.AppendLine("</td></tr></table>")
        End If

        sb.AppendLine(stepLink("MJGLAZING", "(Edit)"))

        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' An empty duct system collection is reported as all ducts being in conditioned space.
    ''' Otherwise the location and sealing texts are shown, along with the heating and cooling
    ''' factors and the latent gain for the season.
    ''' </summary>
    Private Shared Function DuctLoadHTML(jbuilding As JBuilding, coolingSeason As CoolingSeason) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<h2>Duct Loads</h2>")
        sb.AppendLine("<div class='content'>")
        If jbuilding.DuctSystems.Count = 0 Then
            sb.AppendLine("All ducts are located in conditioned space.")
            sb.AppendLine("<br />")
        Else
            sb.AppendLine("Some of the duct system is located in unconditioned space.<br />")
            sb.AppendLine("Duct Location: " & jbuilding.DuctSystems.DuctLocationText & "<br />")
            sb.AppendLine("Sealing: " & jbuilding.DuctSystems.DuctSealingText & "<br />")
            ' The factors are fractions shown as percentages with one decimal, so 0.125 prints as
            ' "12.5%".
            sb.AppendLine("Heating Factor: " & (jbuilding.DuctSystems.HeatLossFactor * 100).ToString("0.0") & "%<br />")
            ' Only Summer selects the summer factor and latent gain; any other season value uses
            ' the fall ones.
            If coolingSeason = CoolingSeason.Summer Then
                sb.AppendLine("Cooling Factor: " & (jbuilding.DuctSystems.SummerSensibleFactor * 100).ToString("0.0") & "%<br />")
            Else
                sb.AppendLine("Cooling Factor: " & (jbuilding.DuctSystems.FallSensibleFactor * 100).ToString("0.0") & "%<br />")
            End If
            If coolingSeason = CoolingSeason.Summer Then
                sb.AppendLine("Latent Gain: " & jbuilding.DuctSystems.SummerLatentGain.toStringWithUnits(measureTemplate_PowerExact) & "<br />")
            Else
                sb.AppendLine("Latent Gain: " & jbuilding.DuctSystems.FallLatentGain.toStringWithUnits(measureTemplate_PowerExact) & "<br />")
            End If
        End If
        sb.AppendLine(stepLink("SETTINGS|MJDUCTLOADS", "(Edit)"))
        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' An empty pipe collection is reported as all pipes in conditioned spaces. Otherwise the pipe
    ''' table is followed by a sentence giving the exposed length in feet.
    ''' </summary>
    Private Shared Function HotWaterPipeHTML(jbuilding As JBuilding) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<h2>Hot Water Pipes</h2>")
        sb.AppendLine("<div class='content'>")
        If jbuilding.HotWaterPipes.Count = 0 Then
            sb.AppendLine("All hot water pipes are located in conditioned spaces" & "<br />")
        Else
            sb.Append(Worksheets.ConvertTabToTable(jbuilding.HotWaterPipes.ReviewStepValues, "<table class='constrtable'>"))
            sb.AppendLine("<br />")
            sb.AppendLine(jbuilding.HotWaterPipes.ExposedLength.toStringWithUnits(measureTemplate_Length) & " of hot water pipes are located in unconditioned spaces." & "<br />")
        End If

        sb.AppendLine(stepLink("SETTINGS|MJHOTWATERPIPES", "(Edit)"))

        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Block mode writes a single building-wide table. Any other mode is treated as room mode and
    ''' writes one table per room with internal load. Every value in this section is formatted with
    ''' the add-on's heat-loss input template, so HTML's reset of the shared power template does not
    ''' affect it.
    ''' </summary>
    Private Shared Function InternalHTML(jbuilding As JBuilding) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<h2>Internal Gains</h2>")
        sb.AppendLine("<div class='content'>")

        If jbuilding.InternalLoadsMode = JLoadScope.Block Then
            sb.AppendLine("<h2>Block Mode</h2>")
            sb.AppendLine("<table class='internaltable'>")
            sb.AppendLine("<tr><th class='nametd'>Description</th><th>Sensible</th><th>Latent</th></tr>")
            sb.AppendLine("<tr>")
            ' The scenario row shows the scenario's sensible load with a literal 0 in the latent
            ' column.
            sb.AppendLine("<td class='nametd'>" & EnumHelper.EnumHelper.GetDescription(jbuilding.InternalLoadsBlock.Scenario) & "</td>")
            sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(jbuilding.InternalLoadsBlock.ScenarioLoad) & "</td>")
            sb.AppendLine("<td>0</td>")
            sb.AppendLine("</tr>")

            'Occupants
            sb.AppendLine("<tr>")
            sb.AppendLine("<td class='nametd'>Occupants: " & jbuilding.InternalLoadsBlock.NumOccupants.ToString & "</td>")
            sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(jbuilding.InternalLoadsBlock.OccupantSensible) & "</td>")
            sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(jbuilding.InternalLoadsBlock.OccupantLatent) & "</td>")
            sb.AppendLine("</tr>")

            'Plants
            If jbuilding.InternalLoadsBlock.TotalPlantLatent > UnitPower.Zero Then
                sb.AppendLine("<tr>")
                sb.AppendLine("<td class='nametd'>Plants</td>")
                sb.AppendLine("<td>0</td>")
                sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(jbuilding.InternalLoadsBlock.TotalPlantLatent) & "</td>")
                sb.AppendLine("</tr>")
            End If

            'Custom Items
            For Each item As JInternalLoadItem In jbuilding.InternalLoadsBlock.Loads
                sb.AppendLine("<tr>")
                sb.AppendLine("<td class='nametd'>" & item.Text & "</td>")
                sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(item.TotalSensible) & "</td>")
                sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(item.TotalLatent) & "</td>")
                sb.AppendLine("</tr>")
            Next

            'Total
            sb.AppendLine("<tr>")
            sb.AppendLine("<td class='bold nametd'>Total</td>")
            sb.AppendLine("<td class='bold'>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(jbuilding.InternalLoadsBlock.TotalSensible) & "</td>")
            sb.AppendLine("<td class='bold'>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(jbuilding.InternalLoadsBlock.TotalLatent) & "</td>")
            sb.AppendLine("</tr>")

            sb.AppendLine("</table>")
        Else
            'Room Mode
            sb.AppendLine("<h2>Room Mode</h2>")
            ' Rooms whose total internal load is zero or below get no table. Within a room table,
            ' the occupants row appears only when the occupant count is positive.
            For Each room As JRoom In jbuilding.AllRooms
                If room.InternalLoads.TotalLoad > UnitPower.Zero Then
                    sb.AppendLine("<table class='internaltable'>")
                    'Room Name
                    sb.AppendLine("<tr>")
                    sb.AppendLine("<th class='nametd'>" & room.Name & "</th><th>Sensible</th><th>Latent</th>")
                    sb.AppendLine("</tr>")

                    'Occupants
                    If room.InternalLoads.NumOccupants > 0 Then
                        sb.AppendLine("<tr>")
                        sb.AppendLine("<td class='nametd'>Occupants: " & room.InternalLoads.NumOccupants & "</td>")
                        sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(room.InternalLoads.OccupantSensible) & "</td>")
                        sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(room.InternalLoads.OccupantLatent) & "</td>")
                        sb.AppendLine("</tr>")
                    End If

                    'Plants
                    If room.InternalLoads.TotalPlantLatent > UnitPower.Zero Then
                        sb.AppendLine("<tr>")
                        sb.AppendLine("<td class='nametd'>Plants</td>")
                        sb.AppendLine("<td>0</td>")
                        sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(room.InternalLoads.TotalPlantLatent) & "</td>")
                        sb.AppendLine("</tr>")
                    End If

                    'Custom Items
                    For Each item As JInternalLoadItem In room.InternalLoads.Loads
                        sb.AppendLine("<tr>")
                        sb.AppendLine("<td class='nametd'>" & item.Text & "</td>")
                        sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(item.TotalSensible) & "</td>")
                        sb.AppendLine("<td>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(item.TotalLatent) & "</td>")
                        sb.AppendLine("</tr>")
                    Next

                    'Room Total
                    sb.AppendLine("<tr>")
                    sb.AppendLine("<td class='bold nametd'>Room Total</td>")
                    sb.AppendLine("<td class='bold'>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(room.InternalLoads.TotalSensible) & "</td>")
                    sb.AppendLine("<td class='bold'>" & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueText(room.InternalLoads.TotalLatent) & "</td>")
                    sb.AppendLine("</tr>")
                    sb.AppendLine("</table>")
                End If
            Next
        End If

        sb.AppendLine(stepLink("SETTINGS|MJInternalLoads", "(Edit)"))
        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Writes the above-grade and below-grade walls as separate subsections, each only when its
    ''' collection is non-empty. The area shown is the gross area, and the loads come from each
    ''' collection's TotalLoad.
    ''' </summary>
    Public Shared Function WallHTML(jbuilding As JBuilding, coolingSeason As CoolingSeason) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<h2>Walls</h2>")
        sb.AppendLine("<div class='content'>")

        Dim aboveGradeWalls As JWallCollection = jbuilding.AllRooms.AllWalls
        Dim belowGradeWalls As JWallBelowGradeCollection = jbuilding.AllRooms.BelowGradeWalls

        If aboveGradeWalls.Count > 0 Then
            sb.AppendLine("<h2>Above Grade Walls</h2>")
            sb.Append(Worksheets.ConvertTabToTable(jbuilding.AllRooms.AllWalls.UniqueConstructions.ReviewStepValues(coolingSeason), "<table class='constrtable'>"))
            sb.AppendLine("<br />")
            sb.AppendLine("<table class='fieldtbl bold'><tr><td>")
            sb.AppendLine("Total Area: " & aboveGradeWalls.TotalGrossArea.toStringWithUnits(measureTemplate_Area))
            sb.AppendLine("</td><td>")
            sb.AppendLine("Heating: " & aboveGradeWalls.TotalLoad.Winter.Heatloss.toStringWithUnits(measureTemplate_PowerExact))
            sb.AppendLine("</td><td>")
            Select Case coolingSeason
                Case CoolingSeason.Fall
                    sb.AppendLine("Cooling: " & aboveGradeWalls.TotalLoad.Fall.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
                Case CoolingSeason.Summer
                    sb.AppendLine("Cooling: " & aboveGradeWalls.TotalLoad.Summer.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
            End Select
            ' A second totals row gives the exposed length and average height, and a padding cell
            ' keeps it three cells wide to match the row above.
            sb.AppendLine("</td></tr><tr><td>")
            sb.AppendLine("Total Exposed Length: " & aboveGradeWalls.TotalExposedLength.toStringWithUnits(measureTemplate_Length))
            sb.AppendLine("</td><td>")
            sb.AppendLine("Average Height: " & aboveGradeWalls.AverageHeight.toStringWithUnits(measureTemplate_Length))
            sb.AppendLine("</td><td>&nbsp</td></tr>")
            sb.AppendLine("</table>")
        End If

        If belowGradeWalls.Count > 0 Then
            sb.AppendLine("<h2>Below Grade Walls</h2>")
            sb.Append(Worksheets.ConvertTabToTable(jbuilding.AllRooms.BelowGradeWalls.UniqueConstructions.ReviewStepValues(coolingSeason), "<table class='constrtable'>"))
            sb.AppendLine("<br />")
            sb.AppendLine("<table class='fieldtbl bold'><tr><td>")
            sb.AppendLine("Total Area: " & belowGradeWalls.TotalGrossArea.toStringWithUnits(measureTemplate_Area))
            sb.AppendLine("</td><td>")
            sb.AppendLine("Heating: " & belowGradeWalls.TotalLoad.Winter.Heatloss.toStringWithUnits(measureTemplate_PowerExact))
            sb.AppendLine("</td><td>")
            Select Case coolingSeason
                Case CoolingSeason.Fall
                    sb.AppendLine("Cooling: " & belowGradeWalls.TotalLoad.Fall.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
                Case CoolingSeason.Summer
                    sb.AppendLine("Cooling: " & belowGradeWalls.TotalLoad.Summer.HeatGain.toStringWithUnits(measureTemplate_PowerExact))
            End Select
            sb.AppendLine("</td></tr><tr><td>")
            sb.AppendLine("Total Exposed Length:" & belowGradeWalls.TotalExposedLength.toStringWithUnits(measureTemplate_Length))
            sb.AppendLine("</td><td>")
            ' The below-grade "Average Depth Below Grade" figure is the collection's AverageHeight
            ' value.
            sb.AppendLine("Average Depth Below Grade:" & belowGradeWalls.AverageHeight.toStringWithUnits(measureTemplate_Length))
            sb.AppendLine("</td><td>&nbsp</td></tr>")
            sb.AppendLine("</table>")
        End If

        sb.AppendLine(stepLink("SETTINGS|CONSTRUCTIONSETTINGS", "(Edit)"))

        sb.AppendLine("</div>")


        Return sb.ToString
    End Function

    ''' <summary>
    ''' When humidification is off, only a notice is written. When it is on, the water flow is shown
    ''' in US gallons per day with one decimal, followed by the humidity load in Btu/h.
    ''' </summary>
    Private Shared Function WinterHumidificationHTML(jbuilding As JBuilding) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<h2>Winter Humidification</h2>")
        sb.AppendLine("<div class='content'>")
        If jbuilding.HeatingSystem.IncludeHumidification = False Then
            sb.AppendLine("Winter humidification not included in load." & "<br />")
        Else
            sb.AppendLine("Winter humidification included. (" & jbuilding.HeatingSystem.HumidityWaterFlow.ToString(UnitVolumetricFlowRate.GallonsUS_Per_Day, "0.0") & " Gal/Day)" & "<br />")
            sb.AppendLine("Humidity Load: " & jbuilding.HeatingSystem.HumidityLoad.toStringWithUnits(measureTemplate_PowerExact) & "<br />")
        End If
        sb.AppendLine(stepLink("SETTINGS|DESIGNSETTINGS", "(Edit)"))

        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    Private Shared Function BlowerLoadHTML(jbuilding As JBuilding) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<h2>Blower Load</h2>")
        sb.AppendLine("<div class='content'>")
        ' The blower power is rendered through the measure's own ToString in watts, not through
        ' one of the shared templates.
        If jbuilding.CoolingSystem.IncludeBlowerPower Then
            sb.AppendLine("Additional " & jbuilding.CoolingSystem.BlowerPower.ToString(UnitPower.Watts) & " has been added for blower load." & "<br />")
        Else
            sb.AppendLine("Blower Load Not Included." & "<br />")
        End If
        sb.AppendLine(stepLink("SETTINGS|DESIGNSETTINGS", "(Edit)"))
        sb.AppendLine("</div>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Writes fixed notes text from Worksheets inside an 'info' block instead of 'content'. This is
    ''' the only section builder here that adds no edit link.
    ''' </summary>
    Private Shared Function MoistureMigrationHTML(jbuilding As JBuilding) As String
        Dim sb As New Text.StringBuilder()

        sb.AppendLine("<h2>Moisture Migration</h2>")
        sb.AppendLine("<div class='info'>")
        sb.AppendLine(Worksheets.MoistureMigrationNotesText)

        sb.AppendLine("</div>")

        Return sb.ToString
    End Function


End Class
