Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' The per-area figures the snow melt reports print.
    Partial Public Class SnowMeltArea

        ''' <summary>The heat lost downward per area of slab: back loss over area (zero with no area).</summary>
        Public ReadOnly Property UnitBackloss As Measure(Of UnitPowerFlux)
            Get
                If Area Is Nothing OrElse Area.RawValue <= 0 Then Return UnitPowerFlux.Zero
                Return Backloss / Area
            End Get
        End Property

    End Class

End Namespace
