' Fills a Manual J conditions summary for one building: the constructor stores the building, and
' each time the Detail1 section formats, the code writes the heating, sensible and latent totals
' into labels. It then builds an outdoor and an indoor conditions table and hands their generated
' reports to two subreports. Any exception in that work is caught and ignored, so a failure
' partway leaves the later labels or subreports unset.
Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.Heatloss.UI
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.MeasureTemplates
Imports Belderio.Reports
Imports Belderio.Units
Imports Belderio.Utility

Partial Public Class MJOutdoorIndoorConditionsReport

   Public Sub New(building As JBuilding)
      ' This call is required by Windows Form Designer.
      InitializeComponent()
      ' The building must be supplied here because every value read in Detail1_Format comes from
      ' it.
      _jbuilding = building
   End Sub


   Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
      Try
         ' Heating comes from the winter sensible load, while both cooling totals below come from
         ' the peak cooling season load.
         lbltotalheating.Text = "Total Heating: " & AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(_jbuilding.ZoneLoad.Winter.TotalSensibleLoad)
         lbltotalsensible.Text = "Total Sensible: " & AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(_jbuilding.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad)
         lbltotallatent.Text = "Total Latent: " & AW.MeasureDisplayTemplates.HeatlossTemplate.ValueUnitsText(_jbuilding.ZoneLoad.PeakCoolingSeasonLoad.TotalLatentLoad)

         Dim outdoorCon As New ItemTableReport(0.9F, 1.5F, 1.5F)
         Dim indoorCon As New ItemTableReport(1.4F, 0.8F, 0.8F)


         Dim template = MeasureInputTemplates.GenericLengthTemplate
         ' A format string of "0" makes the elevation print with no decimal places.
         template.MeasureTemplate.FormatString = "0"

         'Outdoor Conditions
         With outdoorCon

            ' Rows with "<SPAN>" in the middle cell give one value, placed in the last cell,
            ' instead of separate heating and cooling values.
            .ReportItems.AddNew("Location:", "<SPAN>", _jbuilding.LocationData.Name)
            .ReportItems.AddNew("Elevation:", "<SPAN>", template.ValueUnitsText(_jbuilding.LocationData.Elevation))
            .ReportItems.AddNew("Latitude:", "<SPAN>", _jbuilding.LocationData.Latitude)

            .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
            .ReportItems.AddNew("Dry Bulb:", AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_jbuilding.LocationData.HeatingDryBulb), AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_jbuilding.LocationData.CoolingDryBulb))
            .ReportItems.AddNew("Daily Range:", "<SPAN>", EnumHelper.EnumHelper.GetDescription(_jbuilding.LocationData.DailyRange))
            .ReportItems.AddNew("Wet Bulb:", "<SPAN>", AW.MeasureDisplayTemplates.TemperatureTemplate.ValueUnitsText(_jbuilding.LocationData.WebBulb))

            ' The Units column is right-aligned in both tables.
            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
         End With

         ''Indoor Conditions
         With indoorCon

            .ReportItems.AddNew("<SPAN>", "<b>Heating</b>", "<b>Cooling</b>")
            ' Units are appended only when the range text is non-empty, so a missing range gives a
            ' blank cell. IIf evaluates both branches, so RangeText runs even when its result is
            ' discarded.
            .ReportItems.AddNew("Room Temp:",
                                IIf(Not String.IsNullOrEmpty(_jbuilding.AllRooms.IndoorHeatingTempRange.RangeText(MeasureInputTemplates.RoomHeatingTemperatureInputTemplate)),
                                    _jbuilding.AllRooms.IndoorHeatingTempRange.RangeText(MeasureInputTemplates.RoomHeatingTemperatureInputTemplate) & " " & AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText, ""),
                                IIf(Not String.IsNullOrEmpty(_jbuilding.AllRooms.IndoorCoolingTempRange.RangeText(MeasureInputTemplates.RoomCoolingTemperatureInputTemplate)),
                                    _jbuilding.AllRooms.IndoorCoolingTempRange.RangeText(MeasureInputTemplates.RoomCoolingTemperatureInputTemplate) & " " & AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText, ""))
            .ReportItems.AddNew("Design Temp Diff:", AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_jbuilding.HTD), AW.MeasureDisplayTemplates.TemperatureDiffTemplate.ValueUnitsText(_jbuilding.CTD))
            .ReportItems.AddNew("Humidity:", _jbuilding.HeatingHumidity_Per, _jbuilding.CoolingHumidity_Per)
            ' The grains difference is formatted with one decimal place, for example 23.456
            ' becomes "23.5".
            .ReportItems.AddNew("Moisture Diff (Grains):", "<SPAN>", _jbuilding.CoolingGrainsDifference_Summer.ToString("0.0"))
            .Columns("Units").Alignment = DataDynamics.ActiveReports.TextAlignment.Right
         End With

         ' Fonts are set before GenerateReport is called.
         outdoorCon.DefaultCellFont = New Font("Arial", 8.0F, FontStyle.Regular)
         indoorCon.DefaultCellFont = New Font("Arial", 8.0F, FontStyle.Regular)
         OutdoorConSubReport.Report = outdoorCon.GenerateReport
         IndoorConSubReport.Report = indoorCon.GenerateReport
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' Set once in the constructor and read on every Detail1 format pass.
   ''' </summary>
   Private _jbuilding As JBuilding
End Class
