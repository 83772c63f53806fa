Namespace Belderio.Radiant.GenericMaterials.MLFramework

    Partial Public Class MLManifoldCollection

        ''' <summary>Puts the manifolds in order of their names (ignoring case, numbers in names compared as numbers).</summary>
        Public Sub SortByName()
            Dim list = DirectCast(Items, List(Of MLManifold))
            list.Sort(Function(a, b) CompareNames(a.Name, b.Name))
        End Sub

        ''' <summary>Compares two names piece by piece: runs of digits by their value, other text ignoring case.</summary>
        Private Shared Function CompareNames(ByVal a As String, ByVal b As String) As Integer
            Dim pa = Text.RegularExpressions.Regex.Split(If(a, ""), "(\d+)")
            Dim pb = Text.RegularExpressions.Regex.Split(If(b, ""), "(\d+)")
            For i = 0 To Math.Min(pa.Length, pb.Length) - 1
                Dim na, nb As Long
                Dim c As Integer
                If Long.TryParse(pa(i), na) AndAlso Long.TryParse(pb(i), nb) Then
                    c = na.CompareTo(nb)
                Else
                    c = String.Compare(pa(i), pb(i), StringComparison.OrdinalIgnoreCase)
                End If
                If c <> 0 Then Return c
            Next
            Return pa.Length.CompareTo(pb.Length)
        End Function

    End Class

End Namespace
