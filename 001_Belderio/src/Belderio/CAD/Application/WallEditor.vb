Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The dimensions shown while a point is placed among walls: from the point straight left,
    ''' right, up and down to the nearest wall, each with its length.
    ''' </summary>
    Public NotInheritable Class WallEditor

        Private Sub New()
        End Sub

        ''' <summary>Dimensions from the point to the nearest wall line in each of the four directions.</summary>
        Public Shared Function GetWallPointDimensionVectors(ByVal floorplan As FloorplanDrawing, ByVal point As PointG) As DragObjectsCollection
            If floorplan Is Nothing Then Return New DragObjectsCollection
            Return PointDimensions(floorplan, point, floorplan.Walls.Vectors())
        End Function

        ''' <summary>Dimensions from the point to the nearest wall face in each of the four directions (the faces of the room the point is in).</summary>
        Public Shared Function GetInteriorWallPointDimensionVectors(ByVal floorplan As FloorplanDrawing, ByVal point As PointG) As DragObjectsCollection
            If floorplan Is Nothing Then Return New DragObjectsCollection
            Return PointDimensions(floorplan, point, floorplan.Walls.EdgeVectors())
        End Function

        ''' <summary>
        ''' For each direction (right, up, left, down) the nearest crossing of a ray from point with
        ''' the lines gives a dimension line from point to it, with its length as text.
        ''' </summary>
        Private Shared Function PointDimensions(ByVal floorplan As FloorplanDrawing, ByVal point As PointG, ByVal lines As VectorCollection) As DragObjectsCollection
            Dim result As New DragObjectsCollection
            If point Is Nothing OrElse lines Is Nothing OrElse lines.Count = 0 Then Return result
            For Each d In {New PointG(1, 0), New PointG(0, 1), New PointG(-1, 0), New PointG(0, -1)}
                Dim nearest As PointG = Nothing, best = Double.MaxValue
                For Each line As Vector In lines
                    Dim hit = RayHit(point, d, line)
                    If hit Is Nothing Then Continue For
                    Dim dist = hit.DistancePointToPoint(point)
                    If dist > PointG.Tolerance AndAlso dist < best Then
                        best = dist
                        nearest = hit
                    End If
                Next
                If nearest Is Nothing Then Continue For
                Dim text = App.AW.MeasureDisplayTemplates.ShortLengthTemplate.ValueUnitsText(floorplan.ConvertFromWorld(best))
                result.Add(New DragDimension(New Vector(point.Clone(), nearest), text, d.Y >= 0))
            Next
            Return result
        End Function

        ' Where the ray from p in direction d (a unit vector) crosses the segment, or Nothing.
        Private Shared Function RayHit(ByVal p As PointG, ByVal d As PointG, ByVal segment As Vector) As PointG
            Dim ex = segment.X2 - segment.X1, ey = segment.Y2 - segment.Y1
            Dim den = d.X * ey - d.Y * ex
            If Math.Abs(den) < 0.000000001 Then Return Nothing
            Dim wx = segment.X1 - p.X, wy = segment.Y1 - p.Y
            Dim t = (wx * ey - wy * ex) / den
            Dim u = (wx * d.Y - wy * d.X) / den
            If t < 0 OrElse u < 0 OrElse u > 1 Then Return Nothing
            Return New PointG(p.X + t * d.X, p.Y + t * d.Y)
        End Function

    End Class

End Namespace
