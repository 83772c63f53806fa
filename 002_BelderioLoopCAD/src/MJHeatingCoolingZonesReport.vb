' Decides which Manual J heating and cooling subreports appear for the building given to the
' constructor. When the detail band formats, heating zone and room reports are attached only if
' the winter total sensible load is above zero. Cooling ones are attached only if the peak
' cooling-season load is above zero and at least one room is cooled.
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units

Public Class MJHeatingCoolingZonesReport

    Dim building As JBuilding

    Sub New(building As JBuilding)

        ' This call is required by the Windows Forms Designer.
        InitializeComponent()

        Me.building = building
    End Sub

    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        Try
            If building.ZoneLoad.Winter.TotalSensibleLoad > UnitPower.Zero Then
                HeatingZonesSubReport.Report = New MJHeatingZonesReport(building)
                HeatingRoomsSubReport.Report = New MJHeatingRoomsReport(building)
            Else
                ' A skipped section gets zero height and is hidden, so it leaves no empty space in
                ' the layout.
                HeatingZonesSubReport.Height = 0
                HeatingRoomsSubReport.Height = 0
                HeatingZonesSubReport.Visible = False
                HeatingRoomsSubReport.Visible = False
            End If

            ' And does not short-circuit, so both conditions are evaluated even when the load is
            ' zero.
            If building.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad > UnitPower.Zero And building.AllRooms.CooledRooms.Count > 0 Then
                CoolingZonesSubReport.Report = New MJCoolingZonesTableFromBuilding(building)
                CoolingRoomsSubReport.Report = New MJCoolingRoomsTableFromBuilding(building)
            Else
                CoolingZonesSubReport.Height = 0
                CoolingRoomsSubReport.Height = 0
                CoolingZonesSubReport.Visible = False
                CoolingRoomsSubReport.Visible = False
            End If

        Catch
            Throw
        End Try
    End Sub
End Class
