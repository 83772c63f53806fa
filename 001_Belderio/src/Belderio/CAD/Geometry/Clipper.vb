Namespace Belderio.CAD.Geometry

    ''' <summary>Joins polygons into regions.</summary>
    Public NotInheritable Class Clipper

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Joins the polygons into one region, closing gaps up to gap wide between them (walls
        ''' between rooms): each is grown by half the gap, the union is taken and shrunk back by
        ''' half the gap. Returns the region's outline, or Nothing when the polygons do not join
        ''' into a single region (or there are none).
        ''' </summary>
        Public Shared Function TryMergePolygonsToSingle(ByVal polygons As PolygonCollection, ByVal gap As Double) As Polygon
            If polygons Is Nothing Then Return Nothing
            Dim parts = polygons.Where(Function(p) p IsNot Nothing AndAlso p.Points.Count >= 3).ToList()
            If parts.Count = 0 Then Return Nothing
            Dim half As Double = Math.Max(0.0, gap / 2)
            Dim grown As New List(Of Polygon)
            For Each p In parts
                grown.Add(If(half > 0, p.InflatePolygon(half), p.Clone()))
            Next
            Dim merged As PolygonCollection
            Try
                merged = Union(grown)
            Catch
                Return Nothing
            End Try
            If merged.Count <> 1 Then Return Nothing
            Dim result As Polygon = merged(0)
            If half > 0 Then result = result.ShrinkPolygon(half)
            If result Is Nothing OrElse result.Points.Count < 3 Then Return Nothing
            Return result
        End Function

        ''' <summary>The outlines of the regions any of the polygons covers.</summary>
        Public Shared Function Union(ByVal polygons As IEnumerable(Of Polygon)) As PolygonCollection
            Dim list = polygons.ToList()
            Dim edges As New VectorCollection
            For Each p In list
                edges.Add(p.EdgeVectors)
            Next
            Return Polygon.Overlay(edges, Function(pt) list.Any(Function(p) p.IsPointInside(pt, False)))
        End Function

    End Class

End Namespace
