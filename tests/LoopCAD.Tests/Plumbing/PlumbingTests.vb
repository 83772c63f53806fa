' Plumbing and radiant layout rules, each checked on objects built in the test itself, mostly in a
' fresh CADDocument with a "Main" floorplan, with no window or mouse involved. Each test builds
' its entities, lets the code under test derive a value (circuit counts and areas, joined snow
' melt edges, a split pipe, a source's head loss, a snapped turn, a wall's facing) and asserts it
' with worked numbers. Being in the "Workspace" collection, these tests run one after another with
' the other workspace tests, never alongside them.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports Belderio.Units

Namespace Plumbing

    ''' <summary>
    ''' Quick panel circuit layout, snow melt edges joined and their sides, a pipe split at a point,
    ''' the building source's largest run head loss, and the rotate operation's snapped turn.
    ''' </summary>
    <Collection("Workspace")>
    Public Class PlumbingTests

        <Fact>
        Public Sub QuickPanelCircuitsFollowTargetLengthSharesAndKeepACustomLayoutOfTheSameCount()
            ' 400 ft² at 12 in is 400 ft of tube; 300 ft target less two 10 ft leaders leaves 280 ft a circuit.
            Assert.Equal(2, QuickCircuitsCollection.CircuitsForTargetLength(300 * UnitLength.Feet, 400 * UnitArea.Feet2, 12 * UnitLength.Inches, 10 * UnitLength.Feet))
            ' A 15 ft target leaves nothing once the two 10 ft leaders are taken off, yet one
            ' circuit is still expected, so the count never drops below one here.
            Assert.Equal(1, QuickCircuitsCollection.CircuitsForTargetLength(15 * UnitLength.Feet, 400 * UnitArea.Feet2, 12 * UnitLength.Inches, 10 * UnitLength.Feet))

            Dim circuits As New QuickCircuitsCollection
            circuits.SetupPanel(2, 400 * UnitArea.Feet2, 100 * UnitArea.Feet2, 12 * UnitLength.Inches, 6 * UnitLength.Inches, 10 * UnitLength.Feet)
            ' 50 ft² at 12 in spacing is 50 ft of tube; 150 ft² at 6 in is twice its area, 300 ft.
            Assert.Equal(50, circuits(1).Area1.ConvertTo(UnitArea.Feet2), 6)
            Assert.Equal(150, circuits(1).Area2.ConvertTo(UnitArea.Feet2), 6)
            ' 50 ft + 300 ft in the panel and 2 x 10 ft of leader.
            Assert.Equal(370, circuits.MaxLength.ConvertTo(UnitLength.Feet), 6)
            ' The two areas have different spacings, 12 in and 6 in.
            Assert.True(circuits.IsMultiSpacing)

            Dim area As New QuickDesignArea With {.Area = 300 * UnitArea.Feet2}
            Dim panel = area.FloorHeatingPanel
            panel.Spacing = 12 * UnitLength.Inches
            panel.LeaderLength = 5 * UnitLength.Feet
            ' The count is set last, after area, spacing and leader, and the three circuits follow
            ' from it.
            panel.NumCircuits = 3
            Assert.Equal(3, panel.Circuits.Count)
            ' 300 ft² shared by three circuits is 100 ft² each.
            Assert.Equal(100, panel.Circuits(0).Area1.ConvertTo(UnitArea.Feet2), 6)
            Assert.Same(panel, panel.Circuits(0).RadiantArea)
            ' Each circuit's leader comes from the panel's 5 ft.
            Assert.Equal(5, panel.Circuits.LeaderLengthList(0).ConvertTo(UnitLength.Feet), 6)
            Dim custom = panel.Circuits(0)
            custom.Area1 = 120 * UnitArea.Feet2
            ' Setting the count it already has keeps the existing circuit objects, so the
            ' hand-edited 120 ft² circuit survives.
            panel.NumCircuits = 3
            Assert.Same(custom, panel.Circuits(0))
        End Sub

        <Fact>
        Public Sub SnowMeltEdgesAreJoinedWhereTheyMeetAndKnowTheirAreas()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim square As New Polygon({New PointG(0, 0), New PointG(100, 0), New PointG(100, 100), New PointG(0, 100)})
            For Each v As Vector In square.EdgeVectors
                fp.AddSnowMeltEdge(New EdgeBase(v.Clone()))
            Next
            Dim area As New SnowMeltArea(square)
            fp.Entities.Add(area)
            ' A wall-to-wall edge across the middle cuts the two sides it ends on.
            fp.AddSnowMeltEdge(New EdgeBase(New Vector(0, 50, 100, 50)))
            ' Four sides, two of them cut in two by the middle line, give six pieces, plus the
            ' middle line itself: seven.
            Assert.Equal(7, fp.SnowMeltEdges.Count)
            Assert.Equal(7, area.BoundingEdges.Count)
            ' The bottom side, at y 0, is not touched by the cut and stays whole.
            Dim bottom = fp.SnowMeltEdges.First(Function(e) e.Vector.Y1 = 0 AndAlso e.Vector.Y2 = 0)
            Assert.True(bottom.IsExposed)
            Assert.Same(area, bottom.LeftArea)
            Assert.Equal(0, bottom.ExposedVector.X1, 6)
            ' Adding the same line again adds nothing.
            fp.AddSnowMeltEdge(New EdgeBase(New Vector(100, 50, 0, 50)))
            ' The line was given reversed, from x 100 to x 0, and still counts as the one already
            ' at y 50.
            Assert.Equal(7, fp.SnowMeltEdges.Count)
        End Sub

        <Fact>
        Public Sub SplittingAPipeMovesTheFittingsPastThePointAndPutsANodeThere()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim pipe As New Pipe(New Polyline({New PointG(0, 0), New PointG(100, 0)}))
            fp.Entities.Add(pipe)
            Dim valve As New InlineFitting("BALLVAVLE") With {.Position = fp.ConvertFromWorld(80)}
            pipe.InlineFittings.Add(valve)
            ' The point is half a unit off the pipe, yet the cut lands on it at x 40.
            Dim second = InsertPipeNodeOperation.SplitPipe(pipe, New PointG(40, 0.5), True)
            Assert.Equal(40, pipe.Path.EndPoint.X, 6)
            Assert.Equal(40, second.Path.StartPoint.X, 6)
            Assert.Equal(100, second.Path.EndPoint.X, 6)
            Assert.Empty(pipe.InlineFittings)
            ' The valve, past the cut, moves to the second pipe and stays at x 40, its distance
            ' from that pipe's start.
            Assert.Equal(40, fp.ConvertToWorld(second.InlineFittings.Single().Position), 6)
            Dim node = fp.Entities.OfType(Of PipeNetworkNodeEntity)().Single()
            Assert.True(node.IsUserAdded)
            ' The node joins the two halves, so two pipes meet at it.
            Assert.Equal(2, node.Degree)
            ' A split at the pipe's own start point gives no second pipe.
            Assert.Null(InsertPipeNodeOperation.SplitPipe(pipe, New PointG(0, 0), False))
        End Sub

        <Fact>
        Public Sub BuildingSourceHeadlossIsTheLargestRunFromIt()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim source As New PlumbingHydronicSourceEntity
            fp.Entities.Add(source)
            Dim a As New Pipe(New Polyline({New PointG(0, 0), New PointG(100, 0)})) With {.PipeHeadloss = 1 * UnitPressure.Psi}
            ' Drawn from 200 to 100, so b meets a and c at (100, 0).
            Dim b As New Pipe(New Polyline({New PointG(200, 0), New PointG(100, 0)})) With {.PipeHeadloss = 2 * UnitPressure.Psi}
            Dim c As New Pipe(New Polyline({New PointG(100, 0), New PointG(100, 100)})) With {.PipeHeadloss = 0.5 * UnitPressure.Psi}
            For Each p In {a, b, c}
                fp.Entities.Add(p)
            Next
            ' The largest run wins: a then b is 1 + 2 = 3 psi, more than a then c at 1.5 psi.
            Assert.Equal(3, source.MaxHeadloss.ConvertTo(UnitPressure.Psi), 6)
        End Sub

        <Fact>
        Public Sub RotationSnapsToTheNearestDirectionFromTheReference()
            Dim directions As New VectorCollection
            directions.Add(New Vector(0, 0, 0, 1))
            ' The reference points up, at 90 degrees; the snap directions are every 45 degrees.
            directions.Add(SnapCalculator.CreateSnapVectors(45))
            Dim op As New RotateEntitySingleClickOperation(New PlumbingManifold, New PointG(0, 0), directions, True)
            ' 140 degrees snaps to 135: a turn of 45 from the reference at 90.
            Dim p As New PointG(Math.Cos(140 * Math.PI / 180), Math.Sin(140 * Math.PI / 180))
            Assert.Equal(Math.PI / 4, op.RotationTo(p), 9)
            ' 20 degrees is too far from 0 and 45 to snap.
            Dim q As New PointG(Math.Cos(20 * Math.PI / 180), Math.Sin(20 * Math.PI / 180))
            ' Unsnapped, the turn is the pointer's angle less the reference's: 20 − 90 = −70
            ' degrees.
            Assert.Equal(-70 * Math.PI / 180, op.RotationTo(q), 9)
        End Sub

        <Fact>
        Public Sub AWallFacesTheWayOfItsOutsideNormal()
            ' The outside lies to the right of the wall's direction with y up: east-going faces S,
            ' north-going faces E, south-west-going faces NW.
            Assert.Equal(Belderio.HeatLoss.ManualJ.Fenestration.Exposure.S, New Wall(New Vector(0, 0, 10, 0)).Exposure)
            Assert.Equal(Belderio.HeatLoss.ManualJ.Fenestration.Exposure.E, New Wall(New Vector(0, 0, 0, 10)).Exposure)
            Assert.Equal(Belderio.HeatLoss.ManualJ.Fenestration.Exposure.NW, New Wall(New Vector(0, 0, -10, -10)).Exposure)
        End Sub

    End Class

End Namespace
