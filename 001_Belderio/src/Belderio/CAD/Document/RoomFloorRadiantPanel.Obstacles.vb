Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ' The obstacles circuits of the panel's area keep out of.
    Partial Public Class RoomFloorRadiantPanel

        ''' <summary>
        ''' The outlines circuits of the area must keep out of: each room object of the area's
        ''' drawing that lies in the area (its middle inside the area's outline) and does not allow
        ''' circuits below, grown by its circuit offset.
        ''' </summary>
        Public Function GetCircuitObstacles() As PolygonCollection
            Dim result As New PolygonCollection
            Dim owner = OwnerEntity
            Dim outline = OwnerPolygon
            If owner Is Nothing OrElse owner.Floorplan Is Nothing OrElse outline Is Nothing Then Return result
            For Each obstacle As RoomObject In owner.Floorplan.RoomObjects
                If obstacle.AllowCircuitsBelow OrElse obstacle.Polygon Is Nothing OrElse obstacle.Polygon.Points.Count < 3 Then Continue For
                If Not outline.IsPointInside(obstacle.Polygon.Centroid) Then Continue For
                result.Add(obstacle.OffsetPolygon)
            Next
            Return result
        End Function

    End Class

End Namespace
