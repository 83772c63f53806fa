' Builds the heating and cooling ventilation summary for a report block from a building's data,
' compiled only when LoopCADMain is defined. The constructor stores the building, and the Detail1
' Format handler reads it each time the section formats. The handler fills two ItemTableReport
' tables with label and value rows, one for heating and one for cooling, and assigns each
' generated report to its own subreport. The ventilation type of each system chooses which extra
' rows appear.
#If LoopCADMain Then
Imports Belderio.Heatloss.ManualJ
Imports Belderio.Reports
Partial Public Class ColumnBlockBottomRight
    Inherits DataDynamics.ActiveReports.ActiveReport
    ''' <summary>
    ''' Building set by the constructor and read only by the format handler; if Nothing is passed,
    ''' the handler throws a NullReferenceException on its first member access.
    ''' </summary>
    Private _jBuilding As JBuilding
    Public Sub New(ByVal building As JBuilding)
        MyBase.New()

        'This call is required by the ActiveReports Designer
        InitializeComponent()
        ' Stored after InitializeComponent, so the designer setup runs before the building is
        ' available; the handler reads it later.
        _jBuilding = building

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If

        MyBase.Dispose(disposing)
    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' One font size is shared by both tables' default cell font, so the heating and cooling
        ' subreports match.
        Dim fontSize As Single = 7
        Dim tableReport = New ItemTableReport(1, 1.1, 0.1)

        With tableReport
            .ReportItems.AddNew("Num Occupants:", _jBuilding.NumOccupants)
            ' Heading row for the heating section, passing the "<SPAN>" label and bold markup as
            ' the row's two values.
            .ReportItems.AddNew("<SPAN>", "<b>Heating</b>")
            .ReportItems.AddNew("Type:", _jBuilding.HeatingSystem.Ventilation.VentilationType.GetDescription)
            ' ACH divides total outdoor air by the above-grade volume of the heated rooms. It is
            ' shown only when heated rooms exist. For example, 400 over 12000 in matching units
            ' gives 0.0333, which prints as 0.03 with the "0.00" format.
            If _jBuilding.AllRooms.HeatedRooms.Count > 0 Then
                .ReportItems.AddNew("ACH:", (_jBuilding.HeatingSystem.Ventilation.TotalOutdoorAirRate / _jBuilding.AllRooms.HeatedRooms.TotalVolumeAboveGrade).ToString(Units.UnitRate.PerHour, "0.00"))
            End If
            ' Isolated and Recovery add two rows each and Integrated adds four; any other type
            ' stops after the Type and ACH rows.
            Select Case _jBuilding.HeatingSystem.Ventilation.VentilationType
                Case HeatingVentilationType.IsolatedSystem
                    .ReportItems.AddNew("Outside Air:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.HeatingSystem.Ventilation.Rate))
                    .ReportItems.AddNew("Other Exhaust:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.HeatingSystem.Ventilation.Exhaust))
                Case HeatingVentilationType.Integrated
                    .ReportItems.AddNew("Outside Air:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.HeatingSystem.Ventilation.Rate))
                    .ReportItems.AddNew("Other Exhaust:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.HeatingSystem.Ventilation.Exhaust))
                    .ReportItems.AddNew("Ventilation:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.HeatingSystem.Ventilation.VentilatorRate))
                    ' The exit temperature is formatted with the outdoor heating design
                    ' temperature template, not the ventilation template.
                    .ReportItems.AddNew("Exit Temp:", App.AW.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate.ValueUnitsText(_jBuilding.HeatingSystem.Ventilation.VentExitTemp))
                Case HeatingVentilationType.Recovery
                    .ReportItems.AddNew("Outside Air:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.HeatingSystem.Ventilation.Rate))
                    .ReportItems.AddNew("Sensible Eff:", CStr(_jBuilding.HeatingSystem.Ventilation.SER_Percent) & " %")
            End Select
            ' Centering is applied after all rows are added and before the report is generated.
            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        End With
        ' Font is set before GenerateReport builds the subreport from the table.
        tableReport.DefaultCellFont = New Drawing.Font("Arial", fontSize, Drawing.FontStyle.Regular)
        VentHeatSubReport.Report = tableReport.GenerateReport
        '***********Cooling************
        tableReport = New ItemTableReport(1, 1)
        With tableReport
            ' The cooling table starts with a blank row, then its bold heading.
            .ReportItems.AddBlankRow()
            .ReportItems.AddNew("<SPAN>", "<b>Cooling</b>")
            .ReportItems.AddNew("Type:", _jBuilding.CoolingSystem.Ventilation.VentilationType.GetDescription)
            ' Same ACH rule as heating, but over cooled rooms: the row is shown only when cooled
            ' rooms exist.
            If _jBuilding.AllRooms.CooledRooms.Count > 0 Then
                .ReportItems.AddNew("ACH:", (_jBuilding.CoolingSystem.Ventilation.TotalOutdoorAirRate / _jBuilding.AllRooms.CooledRooms.TotalVolumeAboveGrade).ToString(Units.UnitRate.PerHour, "0.00"))
            End If
            Select Case _jBuilding.CoolingSystem.Ventilation.VentilationType
                Case CoolingVentilationType.IsolatedSystem
                    .ReportItems.AddNew("Outside Air:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.CoolingSystem.Ventilation.Rate))
                    .ReportItems.AddNew("Other Exhaust:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.CoolingSystem.Ventilation.Exhaust))
                Case CoolingVentilationType.Integrated
                    .ReportItems.AddNew("Outside Air:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.CoolingSystem.Ventilation.Rate))
                    .ReportItems.AddNew("Other Exhaust:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.CoolingSystem.Ventilation.Exhaust))
                    .ReportItems.AddNew("Ventilation:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.CoolingSystem.Ventilation.VentilatorRate))
                    .ReportItems.AddNew("Exit Temp:", App.AW.MeasureInputTemplates.OutdoorHeatingDesignTemperatureInputTemplate.ValueUnitsText(_jBuilding.CoolingSystem.Ventilation.VentExitTemp))
                    ' Exit Grains appears only for Integrated cooling and is added raw, without a
                    ' units template.
                    .ReportItems.AddNew("Exit Grains:", _jBuilding.CoolingSystem.Ventilation.ExitGrains)
                Case CoolingVentilationType.Recovery
                    .ReportItems.AddNew("Outside Air:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.CoolingSystem.Ventilation.Rate))
                    .ReportItems.AddNew("Sensible Eff:", CStr(_jBuilding.CoolingSystem.Ventilation.SER_Percent) & " %")
                ' Total recovery repeats the Recovery rows and adds latent efficiency, giving
                ' three rows.
                Case CoolingVentilationType.TotalRecovery
                    .ReportItems.AddNew("Outside Air:", MeasureInputTemplates.VentilationTemplate.ValueUnitsText(_jBuilding.CoolingSystem.Ventilation.Rate))
                    .ReportItems.AddNew("Sensible Eff:", CStr(_jBuilding.CoolingSystem.Ventilation.SER_Percent) & " %")
                    .ReportItems.AddNew("Latent Eff:", CStr(_jBuilding.CoolingSystem.Ventilation.LER_Percent) & " %")

            End Select
            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center
        End With
        tableReport.DefaultCellFont = New Drawing.Font("Arial", fontSize, Drawing.FontStyle.Regular)
        ' The heating and cooling tables go to two separate subreports, VentHeatSubReport and
        ' VentCoolSubReport.
        VentCoolSubReport.Report = tableReport.GenerateReport
    End Sub
End Class
#End If
