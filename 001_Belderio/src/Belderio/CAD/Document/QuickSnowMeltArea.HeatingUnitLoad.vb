Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The unit load a quick snow melt area is designed for, as its grid row shows it.
    Partial Public Class QuickSnowMeltArea

        ''' <summary>
        ''' The load per area the area is designed for: the unit load typed in when its load is manual,
        ''' else its snow melt unit load (the user's, or the one the snow melt method gave).
        ''' </summary>
        Public ReadOnly Property HeatingUnitLoad As Measure(Of UnitPowerFlux)
            Get
                If IsManualHeatloss AndAlso ManualUnitHeatLoss IsNot Nothing Then Return ManualUnitHeatLoss
                Return If(UnitLoad, UnitPowerFlux.Zero)
            End Get
        End Property

    End Class

End Namespace
