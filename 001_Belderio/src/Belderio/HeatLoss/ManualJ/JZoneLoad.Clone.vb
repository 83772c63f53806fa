Namespace Belderio.HeatLoss.ManualJ

    ' A copy of a zone load, so its load method can be switched without changing the zone's own.
    Partial Public Class JZoneLoad

        ''' <summary>A copy sharing the rooms and season loads; its load method can be set on its own.</summary>
        Public Function Clone() As JZoneLoad
            Return DirectCast(MemberwiseClone(), JZoneLoad)
        End Function

    End Class

End Namespace
