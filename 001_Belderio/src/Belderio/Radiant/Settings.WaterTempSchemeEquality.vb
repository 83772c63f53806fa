Namespace Belderio.Radiant

    Partial Public Class WaterTempControlSchemeSettings

        ''' <summary>True when other is the same scheme (same ID and name); False for Nothing.</summary>
        Public Function IsEqualTo(ByVal other As WaterTempControlSchemeSettings) As Boolean
            If other Is Nothing Then Return False
            Return String.Equals(SchemeID, other.SchemeID, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(SchemeName, other.SchemeName)
        End Function

    End Class

End Namespace
