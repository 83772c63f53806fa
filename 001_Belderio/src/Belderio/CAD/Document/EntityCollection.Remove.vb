Namespace Belderio.CAD.Document

    Partial Public Class EntityCollection

        ''' <summary>Takes each of the entities out of the list (those not in it are passed over).</summary>
        Public Overloads Sub Remove(ByVal entities As EntityCollection)
            If entities Is Nothing Then Exit Sub
            For Each e In entities.ToList()
                MyBase.Remove(e)
            Next
        End Sub

    End Class

End Namespace
