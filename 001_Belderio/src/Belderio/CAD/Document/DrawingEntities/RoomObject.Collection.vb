Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class RoomObjectCollection

        ''' <summary>An empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>The room objects among entities, in order (other entities are left out).</summary>
        Public Sub New(ByVal entities As IEnumerable)
            If entities Is Nothing Then Return
            For Each e In entities
                Dim o = TryCast(e, RoomObject)
                If o IsNot Nothing Then Add(o)
            Next
        End Sub

        ''' <summary>Records the state of every object before a change.</summary>
        Public Sub OpenAllForWrite()
            For Each o As RoomObject In Me
                o.OpenForWrite()
            Next
        End Sub

        ''' <summary>The objects whose outline's centre lies inside polygon (on its edge included).</summary>
        Public Function ObjectsInPolygon(ByVal polygon As Polygon) As RoomObjectCollection
            Dim result As New RoomObjectCollection
            If polygon Is Nothing Then Return result
            For Each o As RoomObject In Me
                If o.Polygon IsNot Nothing AndAlso polygon.IsPointInside(o.Polygon.Centroid) Then result.Add(o)
            Next
            Return result
        End Function

    End Class

    Partial Public Class CADEntity

        ''' <summary>Draws the entity into renderList as it is drawn normally.</summary>
        Public Sub Render2D(ByVal renderList As EntityList2D)
            DoRender2D(renderList)
        End Sub

    End Class

End Namespace
