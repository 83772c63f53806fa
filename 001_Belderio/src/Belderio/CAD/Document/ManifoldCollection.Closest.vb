Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    Partial Public Class ManifoldCollection

        ''' <summary>The manifold whose point is nearest to point, or Nothing when the list is empty.</summary>
        Public Function ClosestManifold(ByVal point As PointG) As Manifold
            If point Is Nothing Then Return Nothing
            Return Me.Where(Function(m) m.Point IsNot Nothing).OrderBy(Function(m) m.Point.DistancePointToPoint(point)).FirstOrDefault()
        End Function

    End Class

End Namespace
