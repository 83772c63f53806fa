' Checks geometry helpers and circuit editing operations on small hand-built shapes whose results
' can be worked out by hand. Square builds an axis-aligned square from its lower-left corner, and
' Path turns a flat list of coordinates into a polyline. Only the gap test adds circuits to a
' floorplan, because it counts the floorplan's circuits after the split.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Editors

    ''' <summary>The geometry the circuit editors rely on: merging areas, cutting gaps, clipping circuits, trimming routes.</summary>
    Public Class EditorGeometryTests

        ''' <summary>
        ''' Corners run counter-clockwise from (x, y): Square(0, 0, 100) gives (0,0), (100,0),
        ''' (100,100), (0,100), with an area of 10000.
        ''' </summary>
        Private Shared Function Square(x As Double, y As Double, size As Double) As Polygon
            Return New Polygon({New PointG(x, y), New PointG(x + size, y), New PointG(x + size, y + size), New PointG(x, y + size)})
        End Function

        ''' <summary>
        ''' Reads xy as x, y pairs and needs an even count: Path(0, 0, 100, 0, 100, 50) gives three
        ''' points and two segments.
        ''' </summary>
        Private Shared Function Path(ParamArray xy As Double()) As Polyline
            Dim pts As New List(Of PointG)
            For i = 0 To xy.Length - 1 Step 2
                pts.Add(New PointG(xy(i), xy(i + 1)))
            Next
            Return New Polyline(pts)
        End Function

        <Fact>
        Public Sub MergeClosesGapsUpToTheGivenWidthOnly()
            ' Two 100 in rooms with a 4 in wall between them join into one 204 x 100 area.
            Dim merged = Clipper.TryMergePolygonsToSingle(New PolygonCollection From {Square(0, 0, 100), Square(104, 0, 100)}, 6)
            Assert.NotNull(merged)
            ' 20400 = 204 x 100 shows that the 4-unit strip between the squares is filled, not
            ' just the two areas of 10000 added together.
            Assert.Equal(204 * 100, merged.Area, 0)
            ' 20 in apart they stay two regions: no single area.
            Assert.Null(Clipper.TryMergePolygonsToSingle(New PolygonCollection From {Square(0, 0, 100), Square(120, 0, 100)}, 6))
        End Sub

        <Fact>
        Public Sub GapSplitsTheCircuitAndReverseGapTurnsTheSecondPart()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim c As New Circuit With {.Polyline = Path(0, 0, 100, 0, 100, 50)}
            fp.Entities.Add(c)
            ' The gap's ends are given in either order and off the path; the nearest path points count.
            Dim parts = c.InsertGap(New Vector(New PointG(60, 2), New PointG(40, -2)))
            ' (60,2) and (40,-2) fall on the first segment at (60,0) and (40,0); c keeps 0..40,
            ' and a new circuit runs from 60 through (100,0) to (100,50).
            Assert.Equal(2, parts.Count)
            Assert.Same(c, parts(0))
            Assert.True(c.Polyline.EndPoint.IsEqualTo(New PointG(40, 0)))
            Assert.True(parts(1).Polyline.StartPoint.IsEqualTo(New PointG(60, 0)))
            Assert.True(parts(1).Polyline.EndPoint.IsEqualTo(New PointG(100, 50)))
            ' The new part goes into the same floorplan as c, so the floorplan now holds two
            ' circuits.
            Assert.Equal(2, fp.Circuits.Count)

            Dim d As New Circuit With {.Polyline = Path(0, 0, 100, 0)}
            fp.Entities.Add(d)
            ' With the reversed gap, the second part (the 60..100 stretch) comes back running from
            ' (100,0) to (60,0).
            Dim reversed = d.InsertReverseGap(New Vector(New PointG(40, 0), New PointG(60, 0)))
            Assert.True(reversed(1).Polyline.StartPoint.IsEqualTo(New PointG(100, 0)))
            Assert.True(reversed(1).Polyline.EndPoint.IsEqualTo(New PointG(60, 0)))
            ' A gap at the very end of the path cuts nothing.
            Assert.Empty(d.InsertGap(New Vector(New PointG(30, 0), New PointG(40, 0))))
        End Sub

        <Fact>
        Public Sub ClippingKeepsWholeCircuitsAndCutsCrossingOnes()
            Dim inside As New Circuit With {.Polyline = Path(10, 10, 50, 10)}
            Dim crossing As New Circuit With {.Polyline = Path(-50, 50, 150, 50)}
            Dim outside As New Circuit With {.Polyline = Path(200, 0, 300, 0)}
            Dim list As New CircuitsCollection From {inside, crossing, outside}
            ' In the 0..100 square, inside is returned as the same object, crossing is cut to a
            ' new circuit from (0,50) to (100,50) with length 100, and outside is dropped.
            Dim clipped = list.ClippedCircuitsInsidePolygon(Square(0, 0, 100))
            Assert.Equal(2, clipped.Count)
            Assert.Same(inside, clipped(0))
            Assert.NotSame(crossing, clipped(1))
            Assert.Equal(100, clipped(1).Polyline.Length, 6)
            Assert.True(clipped(1).Polyline.StartPoint.IsEqualTo(New PointG(0, 50)))
        End Sub

        <Fact>
        Public Sub TrimmingLeavesTakesOffDeadEndsButKeepsLoops()
            ' The square's four sides plus two vectors that hang a tail off corner (10,10) and end
            ' at the dead end (30,20) give six edges and six nodes.
            Dim edges = Square(0, 0, 10).EdgeVectors
            edges.Add(New Vector(New PointG(10, 10), New PointG(20, 20)))
            edges.Add(New Vector(New PointG(20, 20), New PointG(30, 20)))
            Dim network As New PointNodeCollection(edges)
            ' TrimLeaves removes the tail edge by edge back to the corner, leaving only the loop:
            ' 4 edges and 4 nodes.
            network.TrimLeaves()
            Assert.Equal(4, network.EdgeVectors.Count)
            Assert.Equal(4, network.Count)
        End Sub

        <Fact>
        Public Sub PolygonsAreEqualFromAnyCornerInEitherDirection()
            Dim a = Square(0, 0, 10)
            ' b lists the same corners starting at (10,10) and running clockwise, yet it equals a;
            ' a square one unit larger does not.
            Dim b As New Polygon({New PointG(10, 10), New PointG(10, 0), New PointG(0, 0), New PointG(0, 10)})
            Assert.True(a.IsEqualTo(b))
            Assert.False(a.IsEqualTo(Square(0, 0, 11)))
        End Sub

        <Fact>
        Public Sub JogStepsTheRestOfTheEdgeToTheSideOfTheSecondPoint()
            Dim area As New CircuitArea(Square(0, 0, 100))
            ' Edge 0 runs from (0,0) to (100,0); from (40,0) the rest of the edge steps down to y
            ' = -10, which adds (40,-10) and (100,-10) and a 60 x 10 strip: 10000 + 600.
            Dim outline = Belderio.LoopCAD.InsertCircuitAreaJogOperation.JoggedOutline(area, 0, New PointG(40, 0), New PointG(60, -10))
            Assert.Equal(6, outline.Points.Count)
            Assert.True(outline.Points(2).IsEqualTo(New PointG(40, -10)))
            Assert.True(outline.Points(3).IsEqualTo(New PointG(100, -10)))
            Assert.Equal(100 * 100 + 60 * 10, outline.Area, 6)
            ' A second point on the edge's own line makes no step.
            Assert.Null(Belderio.LoopCAD.InsertCircuitAreaJogOperation.JoggedOutline(area, 0, New PointG(40, 0), New PointG(70, 0)))
        End Sub

    End Class

End Namespace
