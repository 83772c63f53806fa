' Builds the design-conditions page of a CSA heat-loss report for one building. When the detail
' section formats, it fills three summary labels with total heating, total cooling and the latent
' multiplier. It then builds two item tables, one for outdoor site conditions and one for indoor
' temperatures, and hands each generated report to its subreport control. Cooling rows appear only
' when the building's total sensible heat gain is above zero, so a heating-only design gets a
' shorter layout. The building must be passed to the constructor, because formatting reads it
' throughout.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Reports
Imports Belderio.Units

Public Class CSAOutdoorIndoorConditionsReport
    ''' <summary>
    ''' The building is stored after InitializeComponent has created the designer controls, and it
    ''' is read later when Detail1 formats.
    ''' </summary>
    Public Sub New(building As CSABuilding)
        ' This call is required by the Active Report designer.
        InitializeComponent()

        _building = building
    End Sub

    ''' <summary>
    ''' Each format pass rebuilds both tables from the building's current values, so changes made to
    ''' the building between runs appear in the output.
    ''' </summary>
    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format

        Try
            ' Both totals use the heat-loss display template, so gain and loss are shown in the
            ' same units.
            lbltotalheating.Text = "Total Heating: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(_building.HeatLoss.TotalLoad)
            lbltotalcooling.Text = "Total Cooling: " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(_building.HeatGain.TotalLoad)
            lbllatentfactor.Text = "Latent Factor: " & CStr(_building.LatentGainMultiplier)

            Dim HOReportOutdoor As New Belderio.Reports.ItemTableReport(1.2F, 2.7F, 0.1F)
            Dim HOReportIndoor As New Belderio.Reports.ItemTableReport(1.5F, 1.25F, 1.25F)

            Dim LenFmt = LoopCADAddOnBase.MeasureInputTemplates.GenericLengthTemplate
            ' Elevation is shown with no decimal places, so an altitude of 312.6 in the template's
            ' length unit prints as 313.
            LenFmt.MeasureTemplate.FormatString = "0"

            With HOReportOutdoor
                .ReportItems.AddNew("Location:", _building.DesignLocation.Name & ", " & _building.DesignLocation.ProvState, "<SPAN>")
                ' When altitude is not set, the elevation row is left out entirely instead of
                ' printing blank.
                If _building.DesignLocation.Altitude IsNot Nothing Then .ReportItems.AddNew("Elevation:",
                                                                                                LenFmt.ValueUnitsText(_building.DesignLocation.Altitude), "<SPAN>")
                .ReportItems.AddNew("Latitude:", CStr(_building.DesignLocation.Latitude), "<SPAN>")
                .ReportItems.AddNew("Soil Temp:", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_building.DesignLocation.MeanSoilTemp), "<SPAN>")
                ' A sensible gain of zero or less means there is no cooling load, so only the
                ' heating design temperature is listed. Otherwise both heating and cooling rows
                ' follow.
                If _building.HeatGain.TotalSensible <= UnitPower.Zero Then
                    .ReportItems.AddNew("Heating Design Temp:", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_building.DesignLocation.OutdoorHeatingDesignTemp), "<SPAN>")
                Else
                    .ReportItems.AddNew("Heating Design Temp:", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_building.DesignLocation.OutdoorHeatingDesignTemp), "<SPAN>")
                    .ReportItems.AddNew("Cooling Design Temp:", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_building.DesignLocation.OutdoorCoolingDesignTemp), "<SPAN>")
                End If
                ' The front door row appears only when a front door wall is assigned, and its
                ' exposure is printed through ToString.
                If _building.FrontDoorWall IsNot Nothing Then .ReportItems.AddNew("Front Door Faces:", _building.FrontDoorWall?.Exposure.ToString(), "<SPAN>")

                .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
            End With
            With HOReportIndoor
                ' This uses the same test as the outdoor table so the two tables agree.
                ' Heating-only gives two rows; otherwise a Heating/Cooling header row comes first,
                ' then room temperature and design temperature difference side by side.
                If _building.HeatGain.TotalSensible <= UnitPower.Zero Then
                    ' When the formatted heating temperature is empty, an empty string is used in
                    ' its place.
                    .ReportItems.AddNew("Heating Room Temp:", "<SPAN>", CStr(IIf(Not String.IsNullOrEmpty(_building.IndoorHeatingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)), _building.IndoorHeatingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate), "")))
                    .ReportItems.AddNew("Heating Design ΔT:", "<SPAN>", App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_building.DHTD))
                Else
                    .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
                    .ReportItems.AddNew("Room Temp:",
                                        IIf(Not String.IsNullOrEmpty(_building.IndoorHeatingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)), _building.IndoorHeatingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate), ""),
                                        IIf(Not String.IsNullOrEmpty(_building.IndoorCoolingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)), _building.IndoorCoolingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate), ""))
                    .ReportItems.AddNew("Design ΔT:",
                                        App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_building.DHTD),
                                        App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_building.DCTD))
                End If
                .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
            End With

            ' Arial 8 regular is set as the default cell font before generation, so it applies to
            ' both produced reports.
            HOReportOutdoor.DefaultCellFont = New System.Drawing.Font("Arial", 8, FontStyle.Regular)
            HOReportIndoor.DefaultCellFont = New System.Drawing.Font("Arial", 8, FontStyle.Regular)

            ' Generation comes last, after every row, alignment and font has been set on the
            ' tables.
            OutdoorConSubReport.Report = HOReportOutdoor.GenerateReport
            IndoorConSubReport.Report = HOReportIndoor.GenerateReport

        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' The building is set once in the constructor and only read during formatting.
    ''' </summary>
    Private _building As CSABuilding
End Class
