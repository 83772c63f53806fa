' Checks the loop layout patterns against one fixed room built by MakeEntry: a 240 by 180 in
' outline with a 40 in entry centred on the south wall at x = 120, 12 in spacing and 6 in wall
' offset. Each test fetches a pattern from LoopPatternCollection, generates circuits or estimates
' from the entry and its layout settings, then checks endpoints, containment, tube length, fill
' side or circuit count. RoomLength strips the two leads so only tube inside the loop outline is
' measured. The last tests cover the pattern lists' fallback lookup and the corner smoothing
' helper.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Units

Namespace LoopCAD

    ''' <summary>
    ''' The circuit layout patterns on a 20 ft by 15 ft room entered from the middle of its south
    ''' wall: circuits start and end on the entry, stay in the room, share the tube evenly and fill
    ''' the room at the spacing; the number of circuits follows the target length.
    ''' </summary>
    Public Class LoopLayoutTests

        ''' <summary>
        ''' The outline is in inches, so 240 x 180 is the 20 ft by 15 ft room, and the entry vector
        ''' runs from x = 100 to x = 140 along y = 0. The circuit count goes on both the entry and
        ''' the room's layout settings.
        ''' </summary>
        Private Shared Function MakeEntry(numCircuits As Integer, patternID As String) As CircuitEntry
            Dim outline As New Polygon({New PointG(0, 0), New PointG(240, 0), New PointG(240, 180), New PointG(0, 180)})
            Dim room As New Room("Living", outline)
            Dim entry As New CircuitEntry With {.Room = room, .Vector = New Vector(100, 0, 140, 0), .NumCircuits = numCircuits}
            With room.LayoutSettings
                .LayoutPatternID = patternID
                .Spacing = 12 * UnitLength.Inches
                .OffsetFromWalls = 6 * UnitLength.Inches
                .NumCircuits = numCircuits
            End With
            Return entry
        End Function

        ''' <summary>
        ''' Needs at least two points. The first and last segments are taken as the leads from the
        ''' entry into the loop outline.
        ''' </summary>
        Private Shared Function RoomLength(path As Polyline) As Double
            ' The tube inside the loop outline: the path less its two leads.
            Dim total = path.Length
            total -= path.Points(0).DistancePointToPoint(path.Points(1))
            total -= path.Points(path.Points.Count - 2).DistancePointToPoint(path.Points(path.Points.Count - 1))
            Return total
        End Function

        <Theory>
        <InlineData(DoubleSerpentinePattern.PatternID)>
        <InlineData(SpiralPattern.PatternID)>
        Public Sub Circuits_StartAndEndOnTheEntryStayInsideAndShareTheTube(patternID As String)
            Dim entry = MakeEntry(2, patternID)
            Dim pattern = LoopPatternCollection.EmbeddedPatterns.SafeGetItem(patternID)
            Assert.Equal(patternID, pattern.ID)
            Dim progress As New List(Of Integer)
            ' Collects every reported progress value so the test can check that generation
            ' finishes at 100.
            Dim handler As CircuitLayoutBase.ProgressEventHandler = Sub(s, e) progress.Add(e.Progress)
            AddHandler pattern.Progress, handler
            Dim circuits = pattern.GenerateCircuitPolylines(entry, entry.LayoutSettings)
            ' Detaches the handler so that later generations with this collection's pattern do not
            ' keep writing into this list.
            RemoveHandler pattern.Progress, handler

            Assert.Equal(2, circuits.Count)
            Assert.Equal(100, progress.Last())
            Dim entryPoints = entry.GetEntryPoints()
            ' Circuit 0 must run from entry point 0 to entry point 1, and circuit 1 from point 2
            ' to point 3, each within 0.01 in.
            Assert.True(circuits(0).StartPoint.DistancePointToPoint(entryPoints(0)) < 0.01)
            Assert.True(circuits(0).EndPoint.DistancePointToPoint(entryPoints(1)) < 0.01)
            Assert.True(circuits(1).StartPoint.DistancePointToPoint(entryPoints(2)) < 0.01)
            Assert.True(circuits(1).EndPoint.DistancePointToPoint(entryPoints(3)) < 0.01)

            ' The room inset by the 6 in offset, widened by 0.1 in for rounding: 6 - 0.1 = 5.9 and
            ' 240 - 6 + 0.1 = 234.1.
            Dim loopOutline As New Polygon({New PointG(5.9, 5.9), New PointG(234.1, 5.9), New PointG(234.1, 174.1), New PointG(5.9, 174.1)})
            For Each c In circuits
                ' The first and last points lie on the entry at the wall, outside this outline, so
                ' only the points in between are tested.
                For i = 1 To c.Points.Count - 2
                    Assert.True(loopOutline.IsPointInside(c.Points(i)), $"{patternID}: point {i} at {c.Points(i).X},{c.Points(i).Y} outside")
                Next
            Next

            ' The loop outline is 228 x 168; at 12 in spacing about 228 * 168 / 12 in of tube.
            Dim inRoom = circuits.Sum(Function(c) RoomLength(c))
            ' 228 * 168 / 12 = 3192 in, so the combined tube may run from about 2554 to 3990 in.
            Assert.InRange(inRoom, 0.8 * 228 * 168 / 12, 1.25 * 228 * 168 / 12)
            Dim a = RoomLength(circuits(0)), b = RoomLength(circuits(1))
            ' Neither circuit may be more than 25% longer than the other.
            Assert.InRange(a / b, 0.8, 1.25)
        End Sub

        <Fact>
        Public Sub ReversedFillTakesTheStripsFromTheOtherSide()
            Dim entry = MakeEntry(2, DoubleSerpentinePattern.PatternID)
            Dim pattern = LoopPatternCollection.EmbeddedPatterns.SafeGetItem(DoubleSerpentinePattern.PatternID)
            Dim plain = pattern.GenerateCircuitPolylines(entry, entry.LayoutSettings)
            entry.LayoutSettings.RotateFillDirection()
            Dim reversed = pattern.GenerateCircuitPolylines(entry, entry.LayoutSettings)
            ' Points 1 and 2 bound circuit 0's first run inside the room. Its midpoint lies west
            ' of the room centre (x = 120) in the plain fill and east of it once the fill
            ' direction is rotated.
            Assert.True((plain(0).Points(1).X + plain(0).Points(2).X) / 2 < 120)
            Assert.True((reversed(0).Points(1).X + reversed(0).Points(2).X) / 2 > 120)
        End Sub

        <Fact>
        Public Sub EstimateNumCircuits_KeepsEachCircuitWithinTheTargetLength()
            Dim entry = MakeEntry(1, DoubleSerpentinePattern.PatternID)
            Dim pattern = LoopPatternCollection.EmbeddedPatterns.SafeGetItem(DoubleSerpentinePattern.PatternID)
            Dim settings = entry.LayoutSettings
            ' 228 x 168 in at 12 in: 3192 in of tube; leads twice the 90 in to the middle.
            settings.UserTargetLength = 1800 * UnitLength.Inches
            ' Each circuit is about 3192 / n + 180 in. With one circuit that is 3372 > 1800, and
            ' with two it is 1776, so two fit.
            Assert.Equal(2, pattern.EstimateNumCircuits(entry, settings))
            settings.UserTargetLength = 1000 * UnitLength.Inches
            ' Three circuits give 1064 + 180 = 1244 > 1000, and four give 798 + 180 = 978, so four
            ' fit.
            Assert.Equal(4, pattern.EstimateNumCircuits(entry, settings))
            settings.NumCircuits = 4
            ' The estimated length follows settings.NumCircuits: 3192 / 4 + 180 = 978 in, checked
            ' to one decimal place.
            Assert.Equal(3192 / 4 + 180, pattern.EstimateCircuitLength(entry, settings).ConvertTo(UnitLength.Inches), 1)
        End Sub

        <Fact>
        Public Sub SafeGetItem_FallsBackToTheFirstPatternAndTheListsHoldTheirKinds()
            ' An unknown ID falls back to the first pattern of the list, and so does Nothing in
            ' the in-joist list.
            Assert.Equal(DoubleSerpentinePattern.PatternID, LoopPatternCollection.EmbeddedPatterns.SafeGetItem("GONE").ID)
            Assert.Equal(JoistPattern.PatternID, LoopPatternCollection.InJoistPatterns.SafeGetItem(Nothing).ID)
            Assert.True(LoopPatternCollection.InJoistPatterns.Contains(JoistPattern3Lines.PatternID))
            Assert.Equal(4, LoopPatternCollection.AllPatterns.Count)
        End Sub

        <Fact>
        Public Sub SmoothPolygon_DropsStraightCornersAndCutsTheOthersButNotAtTheEntry()
            ' A 100 in square with a collinear extra vertex at (50,0), which the smoothing should
            ' drop.
            Dim square As New GeneralPolygon(New Polygon({New PointG(0, 0), New PointG(50, 0), New PointG(100, 0), New PointG(100, 100), New PointG(0, 100)}))
            Dim smooth = CircuitLayout.SmoothPolygon(square, 10, 5, New PointG(0, 0))
            ' (50,0) is straight on and goes; (0,0) is at the entry and stays; three corners become two points each.
            Assert.Equal(7, smooth.OuterPolygon.Points.Count)
            Assert.Contains(smooth.OuterPolygon.Points, Function(p) p.X = 0 AndAlso p.Y = 0)
            ' The (100,100) corner is replaced by its two cut points, so the original vertex is
            ' gone.
            Assert.DoesNotContain(smooth.OuterPolygon.Points, Function(p) p.X = 100 AndAlso p.Y = 100)
        End Sub

    End Class

End Namespace
