' Fills the outdoor and indoor condition subreports of a CSA summary page from the building passed
' to the constructor. Each time Detail1 is formatted, the handler builds two item tables and
' assigns the generated reports to OutdoorConSubReport and IndoorConSubReport. Both tables follow
' one rule: a total sensible heat gain of zero or less gives a heating-only layout. A positive
' gain adds cooling values.
Imports Belderio.CAD.Application


Partial Public Class CSASingleSummaryPage
    ''' <summary>
    ''' Set once in the constructor and read only by the Format handler. The handler does not check
    ''' it for Nothing.
    ''' </summary>
    Dim csabuilding As HeatLoss.CSA2012.CSABuilding

    Public Sub New(ByVal building As HeatLoss.CSA2012.CSABuilding)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.  
        csabuilding = building

    End Sub

    ''' <summary>
    ''' Both subreports are rebuilt from scratch on each Format event, so repeated formatting does
    ''' not add rows twice.
    ''' </summary>
    Private Sub _CSASinglePageLoadSummaryReport_FetchData(sender As Object, e As System.EventArgs) Handles Detail1.Format

        Dim fontsize As Single = 7

        Dim temp_template As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.GenericLengthTemplate
        ' The format string "0" makes the elevation show as a whole number of length units.
        temp_template.MeasureTemplate.FormatString = "0"


        Dim tempLoc As New Belderio.Reports.ItemTableReport(0.7, 0.8, 0.8)

        With tempLoc

            .ReportItems.AddNew("Location:", "<SPAN>", csabuilding.DesignLocation.Name & ", " & csabuilding.DesignLocation.ProvState)
            ' The elevation row is left out when the location has no altitude.
            If csabuilding.DesignLocation.Altitude IsNot Nothing Then
                .ReportItems.AddNew("Elevation:", "<SPAN>", temp_template.ValueUnitsText(csabuilding.DesignLocation.Altitude))
            End If
            .ReportItems.AddNew("Latitude:", "<SPAN>", csabuilding.DesignLocation.Latitude)
            .ReportItems.AddNew("Soil Temp:", "<SPAN>", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(csabuilding.DesignLocation.MeanSoilTemp))

            ' A gain of zero or less gives only the heating design temperature row. For example, a
            ' gain of 0 gives one row, and any positive gain adds the cooling row.
            If (csabuilding.HeatGain.TotalSensible <= Belderio.Units.UnitPower.Zero) Then
                .ReportItems.AddNew("Heating Design Temp:", "<SPAN>", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(csabuilding.DesignLocation.OutdoorHeatingDesignTemp))
            Else
                .ReportItems.AddNew("Heating Design Temp:", "<SPAN>", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(csabuilding.DesignLocation.OutdoorHeatingDesignTemp))
                .ReportItems.AddNew("Cooling Design Temp:", "<SPAN>", App.AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(csabuilding.DesignLocation.OutdoorCoolingDesignTemp))
            End If

            ' The front door row appears only when a front door wall is set.
            If (csabuilding.FrontDoorWall IsNot Nothing) Then
                .ReportItems.AddNew("Front Door Faces:", "<SPAN>", csabuilding.FrontDoorWall?.Exposure.ToString)
            End If

            ' The column named "Units" is centred after all rows are added.
            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center

        End With

        tempLoc.DefaultCellFont = New Font("Arial", fontsize, FontStyle.Regular)
        OutdoorConSubReport.Report = tempLoc.GenerateReport()


        Dim tempHeat As New Belderio.Reports.ItemTableReport(0.7, 0.8, 0.8)

        With tempHeat

            ' The same gain test as above picks the indoor layout. Heating-only uses label rows
            ' with "<SPAN>". Otherwise a Heating/Cooling header row comes first, then three-cell
            ' rows.
            If (csabuilding.HeatGain.TotalSensible <= Belderio.Units.UnitPower.Zero) Then
                ' IIf evaluates both branches, so toStringWithUnits runs twice. An empty result
                ' gives a blank cell, and a result such as "21" becomes "21" plus a space and the
                ' units text.
                .ReportItems.AddNew("Heating Room Temp:", "<SPAN>", IIf(Not String.IsNullOrEmpty(csabuilding.IndoorHeatingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)), String.Concat(csabuilding.IndoorHeatingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate), " ", App.AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText), ""))
                .ReportItems.AddNew("Heating Design ΔT:", "<SPAN>", App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(csabuilding.DHTD))
            Else
                .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
                .ReportItems.AddNew("Room Temp:", IIf(Not String.IsNullOrEmpty(csabuilding.IndoorHeatingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)), String.Concat(csabuilding.IndoorHeatingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate), " ", App.AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText), ""), IIf(Not String.IsNullOrEmpty(csabuilding.IndoorCoolingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)), String.Concat(csabuilding.IndoorCoolingTemp.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate), " ", App.AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText), ""))
                ' DHTD fills the heating column and DCTD fills the cooling column.
                .ReportItems.AddNew("Design ΔT:", App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(csabuilding.DHTD), App.AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(csabuilding.DCTD))
            End If

            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Center

        End With

        ' The 7-point Arial font is set before GenerateReport so the generated table uses it.
        tempHeat.DefaultCellFont = New Font("Arial", fontsize, FontStyle.Regular)
        IndoorConSubReport.Report = tempHeat.GenerateReport

    End Sub


End Class
