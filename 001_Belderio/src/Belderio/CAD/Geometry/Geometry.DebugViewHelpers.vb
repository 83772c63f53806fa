Namespace Belderio.CAD.Geometry

    ' Helpers the debug drawing view uses: a point mirrored across a line, a polygon rounded to a
    ' grid, and a polyline cut into short pieces.
    Partial Public Class Vector

        ''' <summary>The mirror image of p across the line through the vector (in the plane).</summary>
        Public Function GetMirrorPoint2D(ByVal p As PointG) As PointG
            Dim foot = PointPerpendicularToPoint(p)
            Return New PointG(2 * foot.X - p.X, 2 * foot.Y - p.Y, p.Z)
        End Function

    End Class

    Partial Public Class Polygon

        ''' <summary>Rounds every corner to a multiple of accuracy (in place) and drops the corners that then repeat.</summary>
        Public Sub Normalize(ByVal accuracy As Double)
            For Each p As PointG In Points
                p.Normalize(accuracy)
            Next
            RemoveDuplicatePoints()
        End Sub

    End Class

    Partial Public Class Polyline

        ''' <summary>
        ''' A new polyline along the same runs with points added so that no piece is longer than
        ''' maxPieceLength (each run cut into equal pieces); a copy when maxPieceLength is not positive.
        ''' </summary>
        Public Function Tesselate(ByVal maxPieceLength As Double) As Polyline
            Dim result As New Polyline
            If Points.Count = 0 Then Return result
            result.Points.Add(Points(0).Clone())
            For i As Integer = 1 To Points.Count - 1
                Dim a = Points(i - 1), b = Points(i)
                Dim n As Integer = If(maxPieceLength > 0, Math.Max(1, CInt(Math.Ceiling(a.DistancePointToPoint3D(b) / maxPieceLength - 0.000000001))), 1)
                For k As Integer = 1 To n
                    Dim t = k / n
                    result.Points.Add(New PointG(a.X + t * (b.X - a.X), a.Y + t * (b.Y - a.Y), a.Z + t * (b.Z - a.Z)))
                Next
            Next
            Return result
        End Function

    End Class

End Namespace
