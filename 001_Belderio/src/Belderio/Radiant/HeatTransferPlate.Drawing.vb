Imports Belderio.Units

Namespace Belderio.Radiant

    ' The width across the tube and the colour a heat transfer plate is drawn with.
    Partial Public Class HeatTransferPlate

        ''' <summary>Plate width across the tube.</summary>
        Public Property Width As Measure(Of UnitLength)

        ''' <summary>The colour the plate is drawn in (aluminium grey unless set).</summary>
        Public Property Color As Color = Color.Silver

    End Class

End Namespace
