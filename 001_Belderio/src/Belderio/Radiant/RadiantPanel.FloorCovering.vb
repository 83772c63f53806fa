Namespace Belderio.Radiant

    Partial Public Class RadiantPanel

        ''' <summary>The floor covering (carpet, tile ...) over panels of this kind, as the settings set it; Nothing for none chosen.</summary>
        Public Property DefaultFloorCovering As Global.Belderio.HeatLoss.BuildingConstruction

    End Class

End Namespace
