Namespace Belderio.Radiant

    Partial Public Class CoilMappingSettings

        ''' <summary>True when other holds the same coils (in the same order), the same per-floorplan choice and the same override.</summary>
        Public Function IsEqualTo(ByVal other As CoilMappingSettings) As Boolean
            If other Is Nothing Then Return False
            Return PreferedCoilIDs.SequenceEqual(other.PreferedCoilIDs) AndAlso
                   NotAllowedCoilIDs.SequenceEqual(other.NotAllowedCoilIDs) AndAlso
                   MapFloorplansIndividually = other.MapFloorplansIndividually AndAlso
                   Nullable.Equals(OptimizationLevelOverride, other.OptimizationLevelOverride)
        End Function

    End Class

End Namespace
