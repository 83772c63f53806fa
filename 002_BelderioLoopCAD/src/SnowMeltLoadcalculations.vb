Imports Belderio.CAD.Document
Imports Belderio.Units

''' <summary>
''' What the quick design's snow melt calculation needs of a snow melt load method: the radiant
''' part (bring the project's snow melt settings in line, the water temperature calculation) and
''' the unit load of a quick snow melt area. Every ISnowMeltMethod is one.
''' </summary>
Public Interface SnowMeltLoadcalculations
    Inherits IRadiantSnowMeltMethod

    ''' <summary>The snow melting load per area of the quick snow melt area.</summary>
    Function Load(snowmeltArea As QuickSnowMeltArea) As Measure(Of UnitPowerFlux)

End Interface
