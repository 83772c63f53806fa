' Fills a report section with three small tables describing a building's heat-loss inputs:
' location, outdoor design conditions and infiltration. The building is handed to the constructor
' and kept in a field, and the tables are built only when the detail section formats. Each table
' gets its rows, then a shared font, then its generated report is attached to a subreport control.
' Which infiltration rows appear depends on the infiltration method. The cooling half of the net
' air change and net flow figures comes from the summer result when the peak cooling season is
' summer, and from the fall result otherwise.
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units
Imports Belderio.Reports
Imports Belderio.CAD.Application
Imports Belderio.EnumHelper


Public Class ColumnBlockLeft


    ''' <summary>
    ''' Read only during detail formatting, so it must be set through the constructor before the
    ''' report runs.
    ''' </summary>
    Dim _building As JBuilding
    Sub New(building As JBuilding)
        InitializeComponent()
        ' Assigned after InitializeComponent, which creates the subreport controls that the format
        ' handler fills.
        _building = building
    End Sub

    Private Sub Detail1_Format(sender As Object, e As System.EventArgs) Handles Detail1.Format

        ' One size shared by all three tables, so changing it resizes them together.
        Dim _fontsize As Single = 7


        Dim lengthFormat As MeasureInputTemplate(Of UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.GenericLengthTemplate
        ' The "0" numeric format rounds to a whole number with no decimals, so an elevation of
        ' 1234.6 displays as 1235.
        lengthFormat.MeasureTemplate.FormatString = "0"


        Dim locationReport As New ItemTableReport(0.5, 0.05, 1.85)
        With locationReport
            ' The location name sits in the third cell, and the "<SPAN>" marker takes the place of
            ' the middle cell's text.
            .ReportItems.AddNew("Location:", "<SPAN>", _building.LocationData.Name)
            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        End With
        locationReport.DefaultCellFont = New System.Drawing.Font("Arial", _fontsize, FontStyle.Regular)
        ' The table is fully configured before GenerateReport runs and its output is attached to
        ' the subreport control.
        LocationSubReport.Report = locationReport.GenerateReport

        Dim outdoorConditionsReport As New ItemTableReport(0.5, 0.95, 0.95)
        With outdoorConditionsReport
            .ReportItems.AddNew("Elevation:", "<SPAN>", lengthFormat.ValueUnitsText(_building.LocationData.Elevation))
            .ReportItems.AddNew("Latitude:", "<SPAN>", CStr(_building.LocationData.Latitude))

            ' Header row whose bold labels title the two value cells of the dry bulb row below it.
            .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
            ' The only row here with separate heating and cooling values; the other rows carry one
            ' value beside a "<SPAN>" marker.
            .ReportItems.AddNew("Dry Bulb:", CAD.Application.App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_building.LocationData.HeatingDryBulb), CAD.Application.App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_building.LocationData.CoolingDryBulb))
            .ReportItems.AddNew("Daily Range:", "<SPAN>", _building.LocationData.DailyRange.GetDescription)
            .ReportItems.AddNew("Wet Bulb:", "<SPAN>", CAD.Application.App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_building.LocationData.WebBulb))

            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        End With
        outdoorConditionsReport.DefaultCellFont = New System.Drawing.Font("Arial", _fontsize, FontStyle.Regular)
        OutdoorConSubReport.Report = outdoorConditionsReport.GenerateReport

        ' Rows are added conditionally, so the table's length varies with the infiltration method
        ' and peak cooling season.
        Dim infiltrationReport As New ItemTableReport(1.1, 1.3, 0.05)
        With infiltrationReport
            .ReportItems.AddNew("Method:", _building.Infiltration.InfiltrationMethod.GetDescription, "<SPAN>")
            ' The storey count is passed as is, without a measure template.
            .ReportItems.AddNew("Stories:", _building.Infiltration.Storeys, "<SPAN>")
            If _building.Infiltration.InfiltrationMethod = InfiltrationMethod.ManualJ Then
                ' Construction category appears only for the ManualJ method.
                .ReportItems.AddNew("Construction:", _building.Infiltration.ConstructionCategory.GetDescription, "<SPAN>")
            End If
            .ReportItems.AddNew("Exposure Category:", _building.Infiltration.ExposureCategory.GetDescription, "<SPAN>")
            If _building.Infiltration.InfiltrationMethod = InfiltrationMethod.ManualJ Then

                ' With zero fireplaces the category is omitted and "None" is shown; with 2 the
                ' text reads "2 (" plus the category description and ")".
                If _building.Infiltration.NumFirePlaces = 0 Then
                    .ReportItems.AddNew("Num Fireplaces:", "None", "<SPAN>")
                Else
                    .ReportItems.AddNew("Num Fireplaces:", _building.Infiltration.NumFirePlaces & " (" & _building.Infiltration.FireplaceCategory.GetDescription & ")", "<SPAN>")
                End If
            ElseIf _building.Infiltration.InfiltrationMethod = InfiltrationMethod.BlowerDoor Then
                ' The BlowerDoor and ACH50 methods both show wind shielding, and each adds its own
                ' test value row.
                .ReportItems.AddNew("Wind Shielding: ", _building.Infiltration.WindShielding.GetDescription, "<SPAN>")
                ' C and n are joined with a slash, so C 0.1 and n 0.65 read "0.1/0.65".
                .ReportItems.AddNew("Test Values (C/n):", _building.Infiltration.BlowerDoorData.Test_C_Value & "/" & _building.Infiltration.BlowerDoorData.Test_n_Value, "<SPAN>")

            ElseIf _building.Infiltration.InfiltrationMethod = InfiltrationMethod.ACH50 Then
                .ReportItems.AddNew("Wind Shielding: ", _building.Infiltration.WindShielding.GetDescription, "<SPAN>")
                ' ValueText is used here, so the maximum shows without units, unlike the
                ' ValueUnitsText rows.
                .ReportItems.AddNew("Max ACH50:", LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(_building.Infiltration.MaxACH50), "<SPAN>")
            End If
            'Infiltration x And y values
            If _building.ZoneLoad.PeakCoolingSeason = Fenestration.CoolingSeason.Summer Then
                'Net Air Changes
                .ReportItems.AddNew("Net Air Changes (H/C):", LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(_building.InfiltrationWinter.NetAirChanges) & "/" & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(_building.InfiltrationSummer.NetAirChanges), "<SPAN>")
                'WinterNet flow and summer net flow
                .ReportItems.AddNew("Net Flow (H/C):", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_building.InfiltrationWinter.NetFlow) & "/" & LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_building.InfiltrationSummer.NetFlow), "<SPAN>")

            Else
                'Net Air Changes
                .ReportItems.AddNew("Net Air Changes (H/C):", LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(_building.InfiltrationWinter.NetAirChanges) & "/" & LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate.ValueText(_building.InfiltrationFall.NetAirChanges), "<SPAN>")
                'WinterNet flow and fall net flow
                .ReportItems.AddNew("Net Flow (H/C):", LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_building.InfiltrationWinter.NetFlow) & "/" & LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_building.InfiltrationFall.NetFlow), "<SPAN>")
            End If

        End With
        infiltrationReport.DefaultCellFont = New System.Drawing.Font("Arial", _fontsize, FontStyle.Regular)
        InfiltrationSubReport.Report = infiltrationReport.GenerateReport

    End Sub

    Private Sub ColumnBlockLeft_ReportStart(sender As Object, e As System.EventArgs) Handles MyBase.ReportStart

    End Sub
End Class
