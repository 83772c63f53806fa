Namespace Belderio.CAD.Document

    ' The part of the manifold list that is made from a list of entities.
    Partial Public Class ManifoldCollection

        ''' <summary>An empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A list of the manifolds among entities, in their order; other entities are left out.</summary>
        Public Sub New(ByVal entities As IEnumerable)
            For Each entity In entities
                Dim m = TryCast(entity, DrawingEntities.Manifold)
                If m IsNot Nothing Then Add(m)
            Next
        End Sub

    End Class

End Namespace
