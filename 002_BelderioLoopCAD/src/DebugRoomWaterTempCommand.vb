' For a single selected room, builds a tab-delimited table that pairs each heat flux from 0 up to
' just under 20 Btu/h·ft² with the average water temperature and the radiant panel surface
' temperature computed by the add-on's radiant calculations. The finished table is copied to the
' clipboard in one call, and a message then confirms it. Each row holds flux in Btu/h·ft², water
' temperature in °F and surface temperature in °F.
Imports Belderio.CAD
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.Units

Public Class DebugRoomWaterTempCommand : Inherits CommandBase
    Public Overrides ReadOnly Property Text As String
        Get
            Return "Debug Room Water Temp"
        End Get
    End Property
    Public Overrides Sub Execute()
        ' Runs only when exactly one object is selected and it is a Room. Otherwise nothing
        ' happens.
        If Not App.AW.CurrentDocument Is Nothing AndAlso App.AW.CurrentDocument.SelectedObjects.Count = 1 AndAlso TypeOf App.AW.CurrentDocument.SelectedObjects(0) Is Room Then
            Dim oRoom As Room = DirectCast(App.AW.CurrentDocument.SelectedObjects(0), Room)
            Dim fluxMeasure As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero
            Dim str As String = String.Empty
            fluxMeasure = 0.0 * UnitPowerFlux.Btu_per_Hour_per_ft2
            ' Steps the flux upward from 0 in 0.1 Btu/h·ft² increments while it stays below
            ' 20.
            While fluxMeasure < (20 * UnitPowerFlux.Btu_per_Hour_per_ft2)
                ' Water temperature depends on both the room and the current flux.
                Dim waterTemp As Measure(Of UnitTemperature) = LoopCADAddOnBase.RadiantCalculations.CalculateAverageWaterTemp(oRoom, fluxMeasure)
                ' Surface temperature uses only the flux and the room's heating design
                ' temperature, not the room's other properties.
                Dim surfaceTemp As Measure(Of UnitTemperature) = LoopCADAddOnBase.RadiantCalculations.CalculateRadiantPanelSurfaceTemperature(fluxMeasure, oRoom.HeatingDesignTemperature)

                ' log into a tab delimited string
                str &= CStr(fluxMeasure.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2)) & vbTab & CStr(waterTemp.ConvertTo(UnitTemperature.Fahernheit)) & _
                vbTab & _
                CStr(surfaceTemp.ConvertTo(UnitTemperature.Fahernheit)) & vbNewLine
                ' With 0.1 steps from 0, the loop produces roughly 200 rows (0, 0.1, … 19.9).
                fluxMeasure += 0.1 * UnitPowerFlux.Btu_per_Hour_per_ft2
            End While
            ' The clipboard is written once, after every row has been appended.
            Clipboard.SetText(str)
            MsgBox("Data copied to clipboard")
        End If
    End Sub
End Class
