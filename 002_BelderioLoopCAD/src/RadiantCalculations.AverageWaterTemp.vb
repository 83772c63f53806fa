Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

''' <summary>The room water temperature the debug command tabulates against the floor's output.</summary>
Partial Public Class RadiantCalculations

    ''' <summary>
    ''' The average (mean) water temperature the room's floor panel needs to give the unit output:
    ''' the surface temperature for that output, then the mean water temperature under it for the
    ''' panel's structure, tube, spacing and floor covering.
    ''' </summary>
    Public Function CalculateAverageWaterTemp(ByVal room As Room, ByVal unitOutput As Measure(Of UnitPowerFlux)) As Measure(Of UnitTemperature)
        Return CalculateRoomDesignWaterTemp(room, unitOutput)
    End Function

End Class
