Namespace Belderio.Radiant

    Partial Public Class WaterTempControlSchemeSettings

        ''' <summary>True when other names the same scheme (same ID and name).</summary>
        Public Function IsEqualTo(ByVal other As WaterTempControlSchemeSettings) As Boolean
            If other Is Nothing Then Return False
            Return SchemeID = other.SchemeID AndAlso SchemeName = other.SchemeName
        End Function

    End Class

End Namespace

Namespace Belderio.Radiant.GenericMaterials.MLFramework

    Partial Public Class MLManifoldCollection

        ''' <summary>Puts the manifolds in order of name (numbers in names counted as numbers).</summary>
        Public Sub SortByName()
            DirectCast(Items, List(Of MLManifold)).Sort(Function(a, b) Belderio.Library.AlphanumComparator.CompareStrings(a.Name, b.Name))
        End Sub

    End Class

End Namespace
