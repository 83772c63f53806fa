' Exercises the geometry library on shapes whose answers can be checked by hand: polygon measures
' and orientation, containment, offsets, segment intersection, overlay, clipping, routing, fillets
' and arcs. Two helpers build the shared inputs: an L made of three unit squares, and axis-aligned
' squares taken from RectangleG. Each test builds its own shapes, so no state passes between
' tests. ReverseOrientation and Fillet change their shape in place, and the asserts that follow
' them rely on that.
Imports Belderio.CAD.Geometry

Namespace Geometry

    ''' <summary>Areas, containment, offsets and intersections on shapes whose answers are known.</summary>
    Public Class GeometryTests

        Private Const Tol As Double = 0.000001

        ''' <summary>An L: the 2 x 2 square with its upper-right 1 x 1 quarter taken away (counter-clockwise).</summary>
        Private Shared Function LShape() As Polygon
            Dim pg As New Polygon
            pg.Points.AddNew(0, 0)
            pg.Points.AddNew(2, 0)
            pg.Points.AddNew(2, 1)
            pg.Points.AddNew(1, 1)
            pg.Points.AddNew(1, 2)
            pg.Points.AddNew(0, 2)
            Return pg
        End Function

        ''' <summary>
        ''' An axis-aligned square with corner (x, y) and side size. For example, Square(5, 5, 10)
        ''' spans 5 to 15 on both axes.
        ''' </summary>
        Private Shared Function Square(x As Double, y As Double, size As Double) As Polygon
            Return New RectangleG(x, y, size, size).Polygon
        End Function

        <Fact>
        Public Sub LShapeAreaPerimeterCentroidAndOrientation()
            Dim l As Polygon = LShape()
            ' Area is 4 - 1 = 3. The perimeter walks the six edges: 2 + 1 + 1 + 1 + 1 + 2 = 8.
            Assert.Equal(3.0, l.Area, 6)
            Assert.Equal(8.0, l.Permimeter, 6)
            ' Two unit squares at (0.5, 0.5), (1.5, 0.5) and (0.5, 1.5): centroid (5/6, 5/6).
            Assert.Equal(5.0 / 6.0, l.Centroid.X, 6)
            Assert.Equal(5.0 / 6.0, l.Centroid.Y, 6)
            Assert.Equal(Polygon.avLCPolygonOrientation.AntiClockwise, l.Orientation)
            l.ReverseOrientation()
            ' Reversing the point order flips the sign of AreaSigned to -3, while Area stays 3 as
            ' its magnitude.
            Assert.Equal(-3.0, l.AreaSigned, 6)
            Assert.Equal(3.0, l.Area, 6)
            Assert.Equal(Polygon.avLCPolygonOrientation.Clockwise, l.Orientation)
        End Sub

        <Fact>
        Public Sub PointInPolygonHandlesTheNotchAndEdges()
            Dim l As Polygon = LShape()
            Assert.True(l.IsPointInside(New PointG(0.5, 1.5)))
            Assert.False(l.IsPointInside(New PointG(1.5, 1.5)))      ' in the notch
            Assert.False(l.IsPointInside(New PointG(3, 0.5)))
            ' The second argument decides whether a point lying on an edge counts as inside. (1,
            ' 1.5) sits on the edge from (1, 1) to (1, 2).
            Assert.True(l.IsPointInside(New PointG(1, 1.5), True))   ' on the notch edge
            Assert.False(l.IsPointInside(New PointG(1, 1.5), False))
            ' The label point of the L falls inside it.
            Assert.True(l.IsPointInside(l.LabelPoint, False))
            ' A 10 x 10 square with a hole from (4, 4) to (6, 6) has area 100 - 4 = 96. The point
            ' (5, 5) lies in the hole, so it is outside.
            Dim holed As New GeneralPolygon(Square(0, 0, 10), New PolygonCollection From {Square(4, 4, 2)})
            Assert.Equal(96.0, holed.Area, 6)
            Assert.False(holed.IsPointInside(New PointG(5, 5)))
            Assert.True(holed.IsPointInside(New PointG(1, 1)))
        End Sub

        <Fact>
        Public Sub OffsetsOfPolygonsAndPolylines()
            Dim sq As Polygon = Square(0, 0, 10)
            ' Moving each side in by 1 leaves an 8 x 8 square with area 64. Moving each side out
            ' by 1 gives 12 x 12, area 144, so the outer corners stay square rather than rounded.
            Assert.Equal(64.0, sq.ShrinkPolygon(1).Area, 6)
            Assert.Equal(144.0, sq.InflatePolygon(1).Area, 6)
            ' Growing works the same whichever way the points run.
            sq.ReverseOrientation()
            Assert.Equal(144.0, sq.InflatePolygon(1).Area, 6)
            ' The L shrunk by 0.25 keeps its shape: mitred inner corner at (0.75, 0.75).
            Dim inner As Polygon = LShape().ShrinkPolygon(0.25)
            Assert.True(inner.Points.Includes(New PointG(0.75, 0.75)))
            ' What remains is a 1.5 x 0.5 bar from (0.25, 0.25) to (1.75, 0.75), plus a 0.5 x 1.0
            ' bar from (0.25, 0.75) to (0.75, 1.75).
            Assert.Equal(1.5 * 0.5 + 0.5 * 1.0, inner.Area, 6)
            ' A path east then north, offset 1 to its left: (0,1) (9,1) (9,10).
            Dim path As New Polyline
            path.Points.AddNew(0, 0)
            path.Points.AddNew(10, 0)
            path.Points.AddNew(10, 10)
            ' The first leg heads east, so its left is +y. The second heads north, so its left is
            ' -x. The two offset lines meet at the inner corner (9, 1).
            Dim left As PointCollection = path.MiterPolylinePoints(1, Vector.avVectorSide.Left)
            Assert.True(left(0).IsEqualTo(New PointG(0, 1)))
            Assert.True(left(1).IsEqualTo(New PointG(9, 1)))
            Assert.True(left(2).IsEqualTo(New PointG(10 - 1, 10)))
            ' Positive MiterPolyline distances go right: the corner moves out to (11, -1).
            Assert.True(path.MiterPolyline(1).Points(1).IsEqualTo(New PointG(11, -1)))
            ' The outline 1 round the path: 12 x 2 + 2 x 10 (the upper leg above the corner square).
            Assert.Equal(24.0 + 20.0, path.PerimeterPolygon(1).Area, 6)
        End Sub

        <Fact>
        Public Sub SegmentIntersectionsAndSides()
            Dim a As New Vector(0, 0, 10, 10)
            Dim b As New Vector(0, 10, 10, 0)
            ' The two diagonals of the 10 x 10 square cross at their shared midpoint.
            Dim p As PointG = a.IntersectPoint(b)
            Assert.True(p.IsEqualTo(New PointG(5, 5)))
            ' Touching at an end counts only with includeEnds.
            Dim c As New Vector(10, 10, 20, 0)
            Assert.Null(a.IntersectPoint(c))
            Assert.True(a.IntersectPoint(c, True).IsEqualTo(New PointG(10, 10)))
            ' (-5, 5)-(0, 0) touches a only at a's start point, so this case also needs
            ' includeEnds.
            Assert.True(a.IntersectPoint(New Vector(-5, 5, 0, 0), True).IsEqualTo(PointG.Origin))
            ' Parallel segments never meet; short segments meet only on their lines.
            Assert.Null(a.IntersectPoint(New Vector(1, 0, 11, 10), True))
            Dim d As New Vector(0, 4, 1, 4)
            Assert.Null(a.IntersectPoint(d, True))
            ' LineIntersection extends both segments to full lines. y = x meets y = 4 at (4, 4),
            ' even though d stops at x = 1.
            Assert.True(a.LineIntersection(d).IsEqualTo(New PointG(4, 4)))
            ' The side is judged relative to a's direction from (0, 0) toward (10, 10). (0, 5)
            ' lies above y = x, so it is on the left.
            Assert.True(a.IsLeftTurn(New PointG(0, 5)))
            Assert.False(a.IsLeftTurn(New PointG(5, 0)))
            Assert.Equal(Math.Sqrt(50), a.DistancePerpendicularToPoint(New PointG(10, 0)), 6)
            ' (10, 0) is 10 / √2 = √50 from the line y = x. For (11, 11) the perpendicular foot
            ' falls past the segment's end, so the distance is measured to the endpoint (10, 10),
            ' which gives √2.
            Assert.Equal(Math.Sqrt(2), a.DistanceToPoint(New PointG(11, 11)), 6)
        End Sub

        <Fact>
        Public Sub OverlayOfOverlappingSquares()
            Dim a As Polygon = Square(0, 0, 10)
            Dim b As Polygon = Square(5, 5, 10)
            ' a minus the 5 x 5 overlap leaves 100 - 25 = 75, as a single L-shaped piece.
            Dim diff As PolygonCollection = a.SubtractPolygons(New PolygonCollection From {b})
            Assert.Equal(1, diff.Count)
            Assert.Equal(75.0, diff.Area, 6)
            Dim both As PolygonCollection = a.GetIntersectingRegion(b)
            Assert.Equal(1, both.Count)
            Assert.Equal(25.0, both.Area, 6)
            ' The union's area is 100 + 100 - 25 = 175.
            Dim union As PolygonCollection = New PolygonCollection From {a, b}.Consolidate
            Assert.Equal(1, union.Count)
            Assert.Equal(175.0, union.Area, 6)
            ' Squares sharing only a wall join into one rectangle.
            Dim joined As PolygonCollection = New PolygonCollection From {a, Square(10, 0, 10)}.Consolidate
            Assert.Equal(1, joined.Count)
            ' Four points means the vertices on the shared wall are dropped, leaving a 20 x 10
            ' rectangle.
            Assert.Equal(4, joined(0).Points.Count)
            ' Cut down the middle: two halves.
            Dim cut As New Polyline
            cut.Points.AddNew(5, -1)
            cut.Points.AddNew(5, 11)
            ' The cut runs from y -1 to 11, so it crosses the square completely and gives two 5 x
            ' 10 halves.
            Dim halves As PolygonCollection = a.Split(cut)
            Assert.Equal(2, halves.Count)
            Assert.All(halves, Sub(h) Assert.Equal(50.0, h.Area, 6))
            Assert.True(a.IsPolygonInside(Square(2, 2, 3)))
            ' Containment means the whole polygon: b overlaps a only in part, so it does not
            ' count.
            Assert.False(a.IsPolygonInside(b))
        End Sub

        <Fact>
        Public Sub PolylineClipAndRouteAlongANetwork()
            ' A zig-zag crossing the 10 x 10 square twice leaves two pieces inside.
            Dim zig As New Polyline
            zig.Points.AddNew(-5, 2)
            zig.Points.AddNew(15, 2)
            zig.Points.AddNew(15, 8)
            zig.Points.AddNew(-5, 8)
            ' Each horizontal leg crosses from x = 0 to x = 10, leaving a piece 10 long. The
            ' vertical leg at x = 15 lies wholly outside.
            Dim inside As PolylineCollection = zig.Clip(Square(0, 0, 10))
            Assert.Equal(2, inside.Count)
            Assert.All(inside, Sub(pl) Assert.Equal(10.0, pl.Length, 6))
            ' Route round a square ring from (0,0) to (10,10): 20 along the network.
            Dim ring As VectorCollection = Square(0, 0, 10).EdgeVectors
            Dim drawn As New Polyline
            drawn.Points.AddNew(-1, 0)
            drawn.Points.AddNew(0, 0)
            ' drawn ends at (0, 0), a corner of the ring. Going along two sides, 10 + 10, reaches
            ' the opposite corner.
            Dim route As Polyline = drawn.FindPathToPoint(ring, New PointG(10, 10), Vector.avVectorSide.None)
            Assert.Equal(20.0, route.Length, 6)
            Assert.True(route.EndPoint.IsEqualTo(New PointG(10, 10)))
            ' Unreachable: the network is two separate pieces.
            Dim apart As New VectorCollection From {New Vector(0, 0, 1, 0), New Vector(5, 5, 6, 5)}
            ' (6, 5) lies only on the second vector, which shares no point with the first one,
            ' where drawn ends, so no route exists and Nothing comes back.
            Assert.Null(drawn.FindPathToPoint(apart, New PointG(6, 5), Vector.avVectorSide.None))
        End Sub

        <Fact>
        Public Sub FilletRoundsCornersWithTheRadiusInThePointTag()
            Dim path As New Polyline
            path.Points.AddNew(0, 0)
            path.Points.AddNew(20, 0, "4")
            path.Points.AddNew(20, 20)
            path.Fillet()
            Assert.Single(path.FilletArcs)
            Dim arc As Arc = path.FilletArcs(0)
            Assert.Equal(4.0, arc.Radius, 6)
            Assert.Equal(90.0, arc.SweepAngleDegrees, 6)
            ' A radius-4 fillet at the right-angle corner (20, 0) touches the legs at (16, 0) and
            ' (20, 4), which puts its center at (16, 4).
            Assert.True(arc.Center.IsEqualTo(New PointG(16, 4)))
            ' Each leg keeps 20 - 4 = 16 of straight length, and the quarter circle of radius 4
            ' adds 2π.
            Assert.Equal(16.0 + 16.0 + 2 * Math.PI, path.FilletedLength, 6)
        End Sub

        <Fact>
        Public Sub ArcThroughThreePointsAndCircleTrim()
            Dim arc As New Arc
            ' All three points lie on the circle of radius 5 about the origin. Running from (5, 0)
            ' over the top to (-5, 0) makes a half circle.
            arc.Initialize3Points(New PointG(5, 0), New PointG(0, 5), New PointG(-5, 0))
            Assert.True(arc.Center.IsEqualTo(PointG.Origin))
            Assert.Equal(5.0, arc.Radius, 6)
            Assert.Equal(180.0, arc.SweepAngleDegrees, 6)
            Dim circle As New Circle(PointG.Origin, 2)
            Dim line As New Polyline
            line.Points.AddNew(0, 0)
            line.Points.AddNew(10, 0)
            ' Trimming removes the part of the line inside the radius-2 circle, so the result
            ' starts at (2, 0) and keeps 10 - 2 = 8.
            Dim trimmed As Polyline = circle.TrimPolyLineEnds(line)
            Assert.True(trimmed.StartPoint.IsEqualTo(New PointG(2, 0)))
            Assert.Equal(8.0, trimmed.Length, 6)
        End Sub

    End Class

End Namespace
