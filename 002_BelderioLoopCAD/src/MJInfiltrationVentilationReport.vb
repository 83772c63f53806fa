' Fills the infiltration and ventilation section of a Manual J report for the building passed to
' the constructor. When Detail1 formats, the handler fills three ItemTableReport tables with label
' and value rows read from that building. The first holds infiltration inputs and results, the
' second heating ventilation and the third cooling ventilation. Which rows appear depends on the
' infiltration method, the peak cooling season and each system's ventilation type. Each finished
' table is then rendered into its own subreport control.
Imports Belderio.Reports

Public Class MJInfiltrationVentilationReport

    ''' <summary>
    ''' Set once by the constructor and only read by Detail1_Format, so it must hold a building
    ''' before the section formats.
    ''' </summary>
    Private jbuilding As HeatLoss.ManualJ.JBuilding

    Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding)
        ' This call is required by the ActiveReports Designer
        InitializeComponent()
        ' The building is stored after InitializeComponent, so the designer controls already exist
        ' when the format handler later uses this field.
        jbuilding = building
    End Sub

    ''' <summary>
    ''' Runs each time the detail section formats and rebuilds all three tables from the current
    ''' building values before assigning them to the subreports.
    ''' </summary>
    Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' Any exception raised while building the rows is swallowed, and the handler simply
        ' returns. If it is thrown before the last three assignments, none of the subreports is
        ' replaced.
        Try
            Dim tr As New ItemTableReport(1.5!, 2.4!, 0.1!)
            ' The heating and cooling tables are built with identical constructor arguments, while
            ' the infiltration table uses different ones.
            Dim tr_h As New ItemTableReport(1.1!, 1.0!, 0.1!)
            Dim tc_c As New ItemTableReport(1.1!, 1.0!, 0.1!)

            With tr
                ' Every row here passes "<SPAN>" as its third argument. The heading rows further
                ' down also pass it as the first argument.
                .ReportItems.AddNew("Method:", EnumHelper.EnumHelper.GetDescription(jbuilding.Infiltration.InfiltrationMethod), "<SPAN>")
                .ReportItems.AddNew("Stories:", jbuilding.Infiltration.Storeys, "<SPAN>")
                ' Only Method0 shows the construction category and the fireplace row. Method2 and
                ' AshraeFundementals2017 show wind shielding instead, and any other method shows
                ' only the common rows.
                If (jbuilding.Infiltration.InfiltrationMethod = HeatLoss.ManualJ.InfiltrationMethod.Method0) Then
                    .ReportItems.AddNew("Construction:", EnumHelper.EnumHelper.GetDescription(jbuilding.Infiltration.ConstructionCategory), "<SPAN>")
                End If
                .ReportItems.AddNew("Exposure Category:", EnumHelper.EnumHelper.GetDescription(jbuilding.Infiltration.ExposureCategory), "<SPAN>")
                If (jbuilding.Infiltration.InfiltrationMethod = HeatLoss.ManualJ.InfiltrationMethod.Method0) Then
                    ' A count of zero prints "None". Any other count prints the number followed by
                    ' the fireplace category in brackets, so 2 fireplaces gives "2 (category
                    ' description)".
                    If jbuilding.Infiltration.NumFirePlaces = 0 Then
                        .ReportItems.AddNew("Num Fireplaces:", "None", "<SPAN>")
                    Else
                        .ReportItems.AddNew("Num Fireplaces:", jbuilding.Infiltration.NumFirePlaces & " (" & EnumHelper.EnumHelper.GetDescription(jbuilding.Infiltration.FireplaceCategory) & ")", "<SPAN>")
                    End If
                ElseIf jbuilding.Infiltration.InfiltrationMethod = HeatLoss.ManualJ.InfiltrationMethod.Method2 Then
                    .ReportItems.AddNew("Wind Shielding: ", EnumHelper.EnumHelper.GetDescription(jbuilding.Infiltration.WindShielding), "<SPAN>")
                    ' The blower door C and n test values are joined with a slash, so C = 1.2 and
                    ' n = 0.65 print as "1.2/0.65".
                    .ReportItems.AddNew("Test Values (C/n):", jbuilding.Infiltration.BlowerDoorData.Test_C_Value & "/" & jbuilding.Infiltration.BlowerDoorData.Test_n_Value, "<SPAN>")
                ElseIf jbuilding.Infiltration.InfiltrationMethod = HeatLoss.ManualJ.InfiltrationMethod.AshraeFundementals2017 Then
                    .ReportItems.AddNew("Wind Shielding: ", EnumHelper.EnumHelper.GetDescription(jbuilding.Infiltration.WindShielding), "<SPAN>")
                    ' The 2017 method reports the maximum ACH50 through the same air changes
                    ' template used for the net air change rows below.
                    .ReportItems.AddNew("Max ACH50:", LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(jbuilding.Infiltration.MaxACH50), "<SPAN>")
                End If
                ' The heating figure always comes from InfiltrationWinter. The cooling figure
                ' comes from InfiltrationSummer when summer is the peak cooling season and from
                ' InfiltrationFall otherwise.
                If jbuilding.ZoneLoad.PeakCoolingSeason = HeatLoss.ManualJ.Fenestration.CoolingSeason.Summer Then
                    .ReportItems.AddNew("Net Air Changes (Heat/Cool):", LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(jbuilding.InfiltrationWinter.NetAirChanges) & " / " & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(jbuilding.InfiltrationSummer.NetAirChanges), "<SPAN>")
                    .ReportItems.AddNew("Net Flow (Heat/Cool):", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.InfiltrationWinter.NetFlow) & " / " & LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.InfiltrationSummer.NetFlow), "<SPAN>")
                Else
                    .ReportItems.AddNew("Net Air Changes (Heat/Cool):", LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(jbuilding.InfiltrationWinter.NetAirChanges) & " / " & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(jbuilding.InfiltrationFall.NetAirChanges), "<SPAN>")
                    .ReportItems.AddNew("Net Flow (Heat/Cool):", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.InfiltrationWinter.NetFlow) & " / " & LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.InfiltrationFall.NetFlow), "<SPAN>")
                End If
            End With

            With tr_h
                ' The occupant count is listed first, above the bold Heating heading row.
                .ReportItems.AddNew("Num Occupants:", jbuilding.NumOccupants, "<SPAN>")
                .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<SPAN>")
                .ReportItems.AddNew("Type:", EnumHelper.EnumHelper.GetDescription(jbuilding.HeatingSystem.Ventilation.VentilationType), "<SPAN>")
                ' The ACH row needs at least one heated room and a nonzero above-grade volume,
                ' which keeps the division below from dividing by zero.
                If jbuilding.AllRooms.HeatedRooms.Count > 0 AndAlso jbuilding.AllRooms.HeatedRooms.TotalVolumeAboveGrade.Value <> 0 Then
                    ' ACH is the total outdoor air rate divided by the heated above-grade volume,
                    ' shown per hour with two decimals. For example, 150 cubic feet per minute is
                    ' 9000 per hour, and over 18000 cubic feet that gives 0.50.
                    .ReportItems.AddNew("ACH:", (jbuilding.HeatingSystem.Ventilation.TotalOutdoorAirRate / jbuilding.AllRooms.HeatedRooms.TotalVolumeAboveGrade).ToString(Units.UnitRate.PerHour, "0.00"), "<SPAN>")
                End If
                ' Exhaust lists outside air and other exhaust. HRV adds the ventilator rate and
                ' exit temperature, and ERV lists outside air and sensible efficiency. Any other
                ' type shows only the type and ACH rows.
                Select Case jbuilding.HeatingSystem.Ventilation.VentilationType
                    Case HeatLoss.ManualJ.HeatingVentilationType.Exhaust
                        .ReportItems.AddNew("Outside Air:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.HeatingSystem.Ventilation.Rate), "<SPAN>")
                        .ReportItems.AddNew("Other Exhaust:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.HeatingSystem.Ventilation.Exhaust), "<SPAN>")
                    Case HeatLoss.ManualJ.HeatingVentilationType.HRV
                        .ReportItems.AddNew("Outside Air:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.HeatingSystem.Ventilation.Rate), "<SPAN>")
                        .ReportItems.AddNew("Other Exhaust:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.HeatingSystem.Ventilation.Exhaust), "<SPAN>")
                        .ReportItems.AddNew("Ventilation:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.HeatingSystem.Ventilation.VentilatorRate), "<SPAN>")
                        ' The exit temperature is formatted with the outdoor heating design
                        ' temperature template from the application's measure templates.
                        .ReportItems.AddNew("Exit Temp:", CAD.Application.App.AW.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate.ValueUnitsText(jbuilding.HeatingSystem.Ventilation.VentExitTemp), "<SPAN>")
                    Case HeatLoss.ManualJ.HeatingVentilationType.ERV
                        .ReportItems.AddNew("Outside Air:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.HeatingSystem.Ventilation.Rate), "<SPAN>")
                        ' SER_Percent is concatenated as-is, with a literal percent sign after it.
                        .ReportItems.AddNew("Sensible Eff:", jbuilding.HeatingSystem.Ventilation.SER_Percent & " %", "<SPAN>")
                End Select
                ' Centering is applied after all rows are added, and it covers the column named
                ' "Units".
                .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center

            End With

            With tc_c
                ' Only the cooling table starts with a blank row, ahead of its bold Cooling
                ' heading.
                .ReportItems.AddBlankRow()
                .ReportItems.AddNew("<SPAN>", "<b>Cooling</b>", "<SPAN>")
                .ReportItems.AddNew("Type:", EnumHelper.EnumHelper.GetDescription(jbuilding.CoolingSystem.Ventilation.VentilationType), "<SPAN>")
                ' The cooling ACH row is skipped when no rooms are cooled or none is above grade,
                ' so there is no volume to divide by.
                If jbuilding.AllRooms.CooledRooms.Count > 0 AndAlso jbuilding.AllRooms.CooledRooms.TotalVolumeAboveGrade.Value <> 0 Then
                    .ReportItems.AddNew("ACH:", (jbuilding.CoolingSystem.Ventilation.TotalOutdoorAirRate / jbuilding.AllRooms.CooledRooms().TotalVolumeAboveGrade()).ToString(Units.UnitRate.PerHour, "0.00"), "<SPAN>")
                End If
                ' Cooling has one more case than heating. SensAndLat reports both sensible and
                ' latent efficiency, and HRV also reports exit grains.
                Select Case jbuilding.CoolingSystem.Ventilation.VentilationType
                    Case HeatLoss.ManualJ.CoolingVentilationType.Exhaust
                        .ReportItems.AddNew("Outside Air:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.CoolingSystem.Ventilation.Rate), "<SPAN>")
                        .ReportItems.AddNew("Other Exhaust:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.CoolingSystem.Ventilation.Exhaust), "<SPAN>")
                    Case HeatLoss.ManualJ.CoolingVentilationType.HRV
                        .ReportItems.AddNew("Outside Air:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.CoolingSystem.Ventilation.Rate), "<SPAN>")
                        .ReportItems.AddNew("Other Exhaust:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.CoolingSystem.Ventilation.Exhaust), "<SPAN>")
                        .ReportItems.AddNew("Ventilation:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.CoolingSystem.Ventilation.VentilatorRate), "<SPAN>")
                        .ReportItems.AddNew("Exit Temp:", CAD.Application.App.AW.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate.ValueUnitsText(jbuilding.CoolingSystem.Ventilation.VentExitTemp), "<SPAN>")
                        ' ExitGrains is passed straight through, with no unit template applied.
                        .ReportItems.AddNew("Exit Grains:", jbuilding.CoolingSystem.Ventilation.ExitGrains, "<SPAN>")
                    Case HeatLoss.ManualJ.CoolingVentilationType.ERV
                        .ReportItems.AddNew("Outside Air:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.CoolingSystem.Ventilation.Rate), "<SPAN>")
                        .ReportItems.AddNew("Sensible Eff:", jbuilding.CoolingSystem.Ventilation.SER_Percent & " %", "<SPAN>")
                    Case HeatLoss.ManualJ.CoolingVentilationType.SensAndLat
                        .ReportItems.AddNew("Outside Air:", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(jbuilding.CoolingSystem.Ventilation.Rate), "<SPAN>")
                        .ReportItems.AddNew("Sensible Eff:", jbuilding.CoolingSystem.Ventilation.SER_Percent & " %", "<SPAN>")
                        .ReportItems.AddNew("Latent Eff:", jbuilding.CoolingSystem.Ventilation.LER_Percent & " %", "<SPAN>")
                End Select
                .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center

            End With
            ' Each table gets the same 8-point regular Arial cell font before it is rendered.
            tr.DefaultCellFont = New Font("Arial", 8.0!, FontStyle.Regular)
            tr_h.DefaultCellFont = New Font("Arial", 8.0!, FontStyle.Regular)
            tc_c.DefaultCellFont = New Font("Arial", 8.0!, FontStyle.Regular)

            ' GenerateReport turns each filled table into a report, which is assigned to its
            ' matching subreport control: infiltration, heating, then cooling.
            InfiltrationSubReport.Report = tr.GenerateReport
            VentHeatSubReport.Report = tr_h.GenerateReport
            VentCoolSubReport.Report = tc_c.GenerateReport
        Catch
        End Try

    End Sub

End Class
