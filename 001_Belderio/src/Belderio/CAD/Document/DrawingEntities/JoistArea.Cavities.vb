Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>The joist cavities inside an area circuits are laid in.</summary>
    Partial Public Class JoistArea

        ''' <summary>
        ''' The joists cut to the parts inside the area: inside its outer outline and outside its
        ''' holes.
        ''' </summary>
        Public ReadOnly Property JoistCavityVectors(ByVal area As GeneralPolygon) As VectorCollection
            Get
                Dim result As New VectorCollection
                If area Is Nothing OrElse area.OuterPolygon Is Nothing Then Return result
                Dim pieces As New List(Of Vector)(JoistsInside(area.OuterPolygon).Cast(Of Vector)())
                For Each hole As Polygon In area.Holes
                    Dim kept As New List(Of Vector)
                    For Each v In pieces
                        ' the joist cut where it crosses the hole's edges; the pieces outside stay
                        For Each pv As Vector In New VectorCollection From {v}.CutVectors(hole.EdgeVectors)
                            If Not pv.IsZeroLength AndAlso Not hole.IsPointInside(pv.GetMidPoint) Then kept.Add(pv)
                        Next
                    Next
                    pieces = kept
                Next
                For Each v In pieces
                    result.Add(v)
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace
