' Fills two subreports with a summary of the building's infiltration and ventilation settings when
' the detail section is formatted. The constructor stores the project and the building.
' Detail1_Format builds one ItemTableReport per subreport, adding rows as three cell values in
' column order, sets the font and assigns the generated report. The layout depends on whether
' total sensible heat gain is above zero. If it is not, only heating values appear. Otherwise
' cooling values are added, as an extra row in the infiltration table and as a third column in the
' ventilation table.
Imports Belderio.Reports
Imports System.Drawing
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units
Imports Belderio.EnumHelper

Partial Public Class SummaryCalculationSettingsReport

    Private csabuilding As Belderio.HeatLoss.CSA2012.CSABuilding
    Private project As CADDocument

    Sub New(ByVal project As Belderio.CAD.Document.CADDocument, ByVal building As CSABuilding)
        InitializeComponent()
        csabuilding = building
        Me.project = project

    End Sub


    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format

        ' Despite the name, this point size is applied as the cell font of both tables.
        Dim headerfont = 7.0F
        ' Every infiltration row puts its value in the third position, so that column gets most of
        ' the width.
        Dim infiltrationTable = New ItemTableReport(1.15, 0.05, 1.1)
        With infiltrationTable
            .ReportItems.AddNew("*See detailed load report for all settings*", "<SPAN>", "<SPAN>")
            .ReportItems.AddNew("Stories:", "<SPAN>", csabuilding.InfiltrationSettings.NumStories.GetDescription)
            .ReportItems.AddNew("Type:", "<SPAN>", csabuilding.InfiltrationSettings.ProjectBuildingType.GetDescription)
            .ReportItems.AddNew("Air Tightness:", "<SPAN>", csabuilding.InfiltrationSettings.BuildingAirTightness.GetDescription)

            ' Zero or negative total sensible gain gives five rows (note, stories, type, air
            ' tightness, heating air changes). A positive gain adds a sixth row for cooling air
            ' changes. The heating row is the same in both branches.
            If (csabuilding.HeatGain.TotalSensible() <= UnitPower.Zero) Then
                .ReportItems.AddNew("Heating Air Changes:", "<SPAN>", App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(csabuilding.InfiltrationHeatLoss.AirChanges))
            Else
                .ReportItems.AddNew("Heating Air Changes:", "<SPAN>", App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(csabuilding.InfiltrationHeatLoss.AirChanges))
                .ReportItems.AddNew("Cooling Air Changes:", "<SPAN>", App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(csabuilding.InfiltrationHeatGain.AirChanges))
            End If


            ' Alignment is set after all rows are added.
            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        End With

        With infiltrationTable
            .DefaultCellFont = New Font("Arial", headerfont, FontStyle.Regular)
        End With
        ' The report is generated only after the rows and the font are set.
        InfiltrationSubReport.Report = infiltrationTable.GenerateReport


        'Ventilation Table


        Dim MeasureTemplateDesiredVentHeatLoss As MeasureInputTemplate(Of UnitVolumetricFlowRate) = LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate


        Dim ventilationtable As ItemTableReport
        ' Uses the same test as the infiltration table. Heating-only rows fill only the first two
        ' positions, so the third column stays narrow. With cooling, the heating and cooling
        ' values share the space at 0.6 each.
        If (csabuilding.HeatGain.TotalSensible() <= UnitPower.Zero) Then
            ventilationtable = New ItemTableReport(1.1, 1.1, 0.1)
        Else
            ventilationtable = New ItemTableReport(1.1, 0.6, 0.6)
        End If

        With ventilationtable
            ' The occupant count row appears in both layouts, with the marker in the third
            ' position.
            .ReportItems.AddNew("Num Occupants:", csabuilding.NumOfPersons, "<SPAN>")
            If (csabuilding.HeatGain.TotalSensible() <= UnitPower.Zero) Then
                ' Bold markup in the cell text makes this a column heading row.
                .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<SPAN>")
                .ReportItems.AddNew("Air Changes:", App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(csabuilding.VentilationHeating.AirChanges), "<SPAN>")
                .ReportItems.AddNew("Flowrate:", csabuilding.VentilationHeating.HRVFlowRate.toStringWithUnits(MeasureTemplateDesiredVentHeatLoss), "<SPAN>")
                .ReportItems.AddNew("Effectiveness*:", csabuilding.VentilationHeating.HRVSensibleEffectiveness, "<SPAN>")
                ' In the heating-only layout, supply and exhaust rows appear only when the heating
                ' side has any.
                If csabuilding.VentilationHeating.HasAnySupplyOrExhaust Then
                    .ReportItems.AddNew("Other Supply:", csabuilding.VentilationHeating.SupplyOnly.toStringWithUnits(MeasureTemplateDesiredVentHeatLoss), "<SPAN>")
                    .ReportItems.AddNew("Other Exhaust:", csabuilding.VentilationHeating.ExhaustOnly.toStringWithUnits(MeasureTemplateDesiredVentHeatLoss), "<SPAN>")
                End If
            Else
                .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
                .ReportItems.AddNew("Air Changes:", App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(csabuilding.VentilationHeating.AirChanges), App.AW.MeasureInputTemplates.AirChangesInputTemplate.ValueUnitsText(csabuilding.VentilationCooling.AirChanges))
                ' The template is referenced directly here, the same one held in
                ' MeasureTemplateDesiredVentHeatLoss.
                .ReportItems.AddNew("Flowrate:", csabuilding.VentilationHeating.HRVFlowRate.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate), csabuilding.VentilationCooling.HRVFlowRate.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate))
                ' Cooling effectiveness comes from ATRE_Efficiency, while heating uses
                ' HRVSensibleEffectiveness.
                .ReportItems.AddNew("Effectiveness*:", csabuilding.VentilationHeating.HRVSensibleEffectiveness, csabuilding.VentilationCooling.ATRE_Efficiency)
                ' The non-short-circuit Or evaluates both sides. The rows are added if either
                ' season has supply or exhaust, and both columns are then filled.
                If csabuilding.VentilationHeating.HasAnySupplyOrExhaust Or csabuilding.VentilationCooling.HasAnySupplyOrExhaust Then
                    .ReportItems.AddNew("Other Supply:", csabuilding.VentilationHeating.SupplyOnly.toStringWithUnits(MeasureTemplateDesiredVentHeatLoss), csabuilding.VentilationCooling.SupplyOnly.toStringWithUnits(MeasureTemplateDesiredVentHeatLoss))
                    .ReportItems.AddNew("Other Exhaust:", csabuilding.VentilationHeating.ExhaustOnly.toStringWithUnits(MeasureTemplateDesiredVentHeatLoss), csabuilding.VentilationCooling.ExhaustOnly.toStringWithUnits(MeasureTemplateDesiredVentHeatLoss))

                End If
            End If

            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        End With

        With ventilationtable
            .DefaultCellFont = New Font("Arial", headerfont, FontStyle.Regular)
        End With
        ' The subreport receives the table only after both its rows and font are final.
        VentHeatSubReport.Report = ventilationtable.GenerateReport

    End Sub


End Class
