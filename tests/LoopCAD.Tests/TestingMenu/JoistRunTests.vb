Imports Belderio.CAD.Geometry

Namespace TestingMenu

    ''' <summary>The runs of a loop outline that Test Joist SR takes as its root branch.</summary>
    Public Class JoistRunTests

        ''' <summary>
        ''' The L (2 x 2 with its upper-right quarter cut away) faces its bounding top edge with two
        ''' runs: the step at y = 1 and the top edge lying on the bounding line itself (a loop's
        ''' outline touches its bounding rectangle, so those edges are the ones it faces).
        ''' </summary>
        <Fact>
        Public Sub Edges_lying_on_the_bounding_line_face_it()
            Dim pg As New Polygon
            For Each p In {New PointG(0, 0), New PointG(2, 0), New PointG(2, 1), New PointG(1, 1), New PointG(1, 2), New PointG(0, 2)}
                pg.Points.Add(p)
            Next
            Dim runs = pg.PolylinesFacingBoundingVector(New Vector(2, 2, 0, 2))
            Assert.Equal(2, runs.Count)
            Assert.Equal({1.0, 1.0}, runs(0).Points.Cast(Of PointG)().Select(Function(p) p.Y))
            Assert.Equal({2.0, 2.0}, runs(1).Points.Cast(Of PointG)().Select(Function(p) p.Y))
        End Sub

    End Class

End Namespace
