Namespace Belderio.Units

    ''' <summary>
    ''' A list of temperatures, such as the water temperatures chosen for a group of manifolds.
    ''' </summary>
    Public Class TemperatureCollection
        Inherits ObjectModel.Collection(Of Measure(Of UnitTemperature))
    End Class

End Namespace
