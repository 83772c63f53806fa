' Exercises SnapCalculator against SnapData holding points, vectors and a constraint, with the
' reach set in pixels by the workspace settings in the constructor. The first test walks the order
' of snap kinds: explicit points, then middles, crossings and the nearest point on a vector. It
' then covers reach, zoom and forced snapping. The second test covers angle steps while drawing,
' snapping a group of points, moving a vector onto others, and the count of angle vectors.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Geometry

Namespace Application

    <Collection("Workspace")>
    Public Class SnapTests

        ''' <summary>
        ''' xUnit runs the constructor before each fact, so the shared App.AW settings are reset
        ''' even after a test changes WorldUnitsPerPixel.
        ''' </summary>
        Public Sub New()
            ' Aperture of 10 pixels at 1 drawing unit per pixel: 10 units.
            App.AW.WorldUnitsPerPixel = 1.0
            App.AW.Settings.SnapSettings.SNAPAPERATURERADIUSPIXELS = 10
            App.AW.Settings.SnapSettings.AngleSnapIncrement = 45
            App.AW.Settings.SnapSettings.SnapToGrid = False
        End Sub

        <Fact>
        Public Sub Points_win_over_middles_crossings_and_vectors_within_the_aperture_only()
            Dim data As New SnapData
            data.SnapVectors.Add(New Vector(0, 0, 100, 0))
            data.SnapVectors.Add(New Vector(50, -50, 50, 50))
            ' (56,3) is about 4.12 units from the cursor (52,2), inside the 10 unit reach. The
            ' middle (50,0) is closer at about 2.83, yet the end point wins.
            data.SnapPoints.Add(New PointG(56, 3))

            Dim r = SnapCalculator.SnapPoint(data, New PointG(52, 2))
            Assert.Equal(avSnapPointType.EndPoint, r.SnapType)
            Assert.Equal(56.0, r.SnappedLocation.X)

            data.SnapPoints.Clear()
            r = SnapCalculator.SnapPoint(data, New PointG(52, 2))
            ' The middle of the first vector is (50, 0), also the crossing: middles come first.
            Assert.Equal(avSnapPointType.MidPoint, r.SnapType)
            ' With middles suppressed, the same spot (50,0) is found as the crossing of the two
            ' vectors.
            data.SuppressSnapToMidPoints = True
            r = SnapCalculator.SnapPoint(data, New PointG(52, 2))
            Assert.Equal(avSnapPointType.IntersectionPoint, r.SnapType)
            Assert.True(r.SnappedLocation.IsEqualTo(New PointG(50, 0)))

            ' (80,4) is about 30.3 from the crossing and 30 from the second vector, so only (80,0)
            ' on the first vector, 4 units away, is in reach.
            r = SnapCalculator.SnapPoint(data, New PointG(80, 4))
            Assert.Equal(avSnapPointType.NearestPoint, r.SnapType)
            Assert.True(r.SnappedLocation.IsEqualTo(New PointG(80, 0)))
            Assert.Equal(4.0, r.SnapOffset.Length, 6)

            ' Out of reach: stays, unless forced to the nearest vector; zooming out widens the reach.
            r = SnapCalculator.SnapPoint(data, New PointG(80, 30))
            Assert.False(r.IsSnapped)
            ' (80,30) is 30 units from both vectors. At 4 units per pixel the 10 pixel aperture
            ' covers 40 units, so the point now snaps.
            App.AW.WorldUnitsPerPixel = 4
            Assert.True(SnapCalculator.SnapPoint(data, New PointG(80, 30)).IsSnapped)
            App.AW.WorldUnitsPerPixel = 1
            ' Back at 10 units of reach, forcing still snaps to (80,0) on the nearest vector.
            data.ForceSnapToNearest = True
            Assert.True(SnapCalculator.SnapPoint(data, New PointG(80, 30)).SnappedLocation.IsEqualTo(New PointG(80, 0)))

            ' A constraint keeps the point on its line.
            data.Clear()
            ' The constraint runs along y = x, and (10,0) projects onto it at (5,5).
            data.ConstraintVector = New Vector(0, 0, 10, 10)
            r = SnapCalculator.SnapPoint(data, New PointG(10, 0))
            Assert.True(r.SnappedLocation.IsEqualTo(New PointG(5, 5)))
        End Sub

        <Fact>
        Public Sub Drawing_snaps_to_angle_steps_and_groups_snap_by_the_point_moving_least()
            Dim data As New SnapData
            ' The segment to (100,3) is about 1.7 degrees off the 0 degree step. The result lies
            ' on that step: Y is 0 and X is 100 to one decimal.
            Dim r = SnapCalculator.SnapPolylineDraw(data, New PointG(0, 0), New PointG(100, 3))
            Assert.Equal(avSnapPointType.AnglePoint, r.SnapType)
            Assert.Equal(0.0, r.SnappedLocation.Y, 6)
            Assert.Equal(100.0, r.SnappedLocation.X, 1)
            ' 30 degrees is 15 from each step: out of the 10 unit reach at this length.
            Dim raw = New PointG(0, 0).OffsetPolar(100, Math.PI / 6)
            Assert.False(SnapCalculator.SnapPolylineDraw(data, New PointG(0, 0), raw).IsSnapped)

            data.SnapPoints.Add(New PointG(10, 10))
            data.SnapPoints.Add(New PointG(100, 100))
            ' (13,10) is 3 units from (10,10) and (101,101) is about 1.41 from (100,100). The
            ' smaller move wins, so the offset is under 2 and the location's X is 100.
            Dim group As New PointCollection
            group.Add(New PointG(13, 10))
            group.Add(New PointG(101, 101))
            r = SnapCalculator.SnapMultiplePoints(data, group)
            Assert.True(r.SnapOffset.Length < 2)
            Assert.Equal(100.0, r.SnappedLocation.X)

            ' The grip ends at (3,0), on the horizontal line y = 0, even though the vertical line
            ' x = 0 is only 3 units from the grip.
            Dim moved = SnapCalculator.SnapVectorOnToVectors(New Vector(0, 5, 10, 5), New PointG(3, 5),
                                                             New VectorCollection From {New Vector(-50, 0, 50, 0), New Vector(0, 0, 0, 50)})
            Assert.True(moved.SnappedLocation.IsEqualTo(New PointG(3, 0)))
            ' A 45 degree increment gives 360 / 45 = 8 vectors.
            Assert.Equal(8, SnapCalculator.CreateSnapVectors(45).Count)
        End Sub

    End Class

End Namespace
