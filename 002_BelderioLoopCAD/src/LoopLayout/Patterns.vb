Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry

Namespace LoopLayout

    ''' <summary>
    ''' Double serpentine: each circuit runs out along every other tube run of its strip, turning
    ''' at the ends, and comes back along the runs in between, so supply and return lie side by
    ''' side over the whole strip.
    ''' </summary>
    Public Class DoubleSerpentinePattern
        Inherits CircuitLayoutBase

        ''' <summary>The pattern's key.</summary>
        Public Const PatternID As String = "Double Serpentine With Fill"

        Public Overrides ReadOnly Property ID As String
            Get
                Return PatternID
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Double Serpentine"
            End Get
        End Property

        ''' <summary>The circuits, one per strip, strips taken from the far side when the fill is reversed.</summary>
        Protected Overrides Function LayOut(region As GeneralPolygon, entry As CircuitEntry, settings As CircuitLayoutSettings) As PolylineCollection
            Dim result As New PolylineCollection
            Dim frame As New LayoutFrame(region, entry, settings)
            Dim runs = ScanRuns(region, frame, SpacingOf(settings))
            If runs.Count = 0 Then Return result
            Dim n = Math.Max(1, settings.NumCircuits)
            Dim bounds = StripBounds(runs, n)
            Dim entries = EntryPoints(entry, frame, n, settings)
            For k = 0 To n - 1
                Dim strip = If(settings.IsFillReversed, n - 1 - k, k)
                Dim lines = RunsInStrip(runs, bounds(strip), bounds(strip + 1))
                If lines.Count > 0 Then result.Add(Serpentine(lines, frame, entries(2 * strip), entries(2 * strip + 1)))
                OnProgress(k + 1, n)
            Next
            Return result
        End Function

        ''' <summary>Out along runs 0, 2, 4 ... and back along the odd ones from the far end, turning at alternate ends.</summary>
        Friend Shared Function Serpentine(lines As List(Of Run), frame As LayoutFrame, supply As PointG, returnPoint As PointG) As Polyline
            Dim order As New List(Of Integer)
            For i = 0 To lines.Count - 1 Step 2
                order.Add(i)
            Next
            Dim lastOdd = If(lines.Count Mod 2 = 0, lines.Count - 1, lines.Count - 2)
            For i = lastOdd To 1 Step -2
                order.Add(i)
            Next
            Dim path As New Polyline
            path.AddPoint(supply.Clone())
            Dim forward = True
            For Each i In order
                Dim r = lines(i)
                If forward Then
                    path.AddPoint(frame.ToWorld(r.S1, r.T))
                    path.AddPoint(frame.ToWorld(r.S2, r.T))
                Else
                    path.AddPoint(frame.ToWorld(r.S2, r.T))
                    path.AddPoint(frame.ToWorld(r.S1, r.T))
                End If
                forward = Not forward
            Next
            path.AddPoint(returnPoint.Clone())
            Return path
        End Function
    End Class

    ''' <summary>
    ''' Counterflow spiral: each circuit spirals in around every other ring of its strip (rings a
    ''' tube spacing apart) and back out around the rings in between, turning as the layout
    ''' settings' angular direction says.
    ''' </summary>
    Public Class SpiralPattern
        Inherits CircuitLayoutBase

        ''' <summary>The pattern's key.</summary>
        Public Const PatternID As String = "SPIRAL"

        Public Overrides ReadOnly Property ID As String
            Get
                Return PatternID
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Counterflow Spiral"
            End Get
        End Property

        Protected Overrides Function LayOut(region As GeneralPolygon, entry As CircuitEntry, settings As CircuitLayoutSettings) As PolylineCollection
            Dim result As New PolylineCollection
            Dim spacing = SpacingOf(settings)
            Dim frame As New LayoutFrame(region, entry, settings)
            Dim runs = ScanRuns(region, frame, spacing)
            If runs.Count = 0 Then Return result
            Dim n = Math.Max(1, settings.NumCircuits)
            Dim bounds = StripBounds(runs, n)
            Dim entries = EntryPoints(entry, frame, n, settings)
            Dim pts = region.OuterPolygon.Points
            Dim tMin = pts.Min(Function(p) frame.T(p)) - spacing, tMax = pts.Max(Function(p) frame.T(p)) + spacing
            For k = 0 To n - 1
                Dim strip = If(settings.IsFillReversed, n - 1 - k, k)
                Dim band As New Polygon({frame.ToWorld(bounds(strip), tMin), frame.ToWorld(bounds(strip + 1), tMin), frame.ToWorld(bounds(strip + 1), tMax), frame.ToWorld(bounds(strip), tMax)})
                Dim pieces = If(n = 1, New PolygonCollection From {region.OuterPolygon}, region.OuterPolygon.GetIntersectingRegion(band))
                If pieces.Count > 0 Then
                    Dim area = pieces.OrderByDescending(Function(p) p.Area).First()
                    Dim path = Spiral(area, spacing, settings.AngularDirection = CircuitAngularDirection.Clockwise, entries(2 * strip), entries(2 * strip + 1))
                    If path IsNot Nothing Then
                        result.Add(path)
                    Else
                        Dim lines = RunsInStrip(runs, bounds(strip), bounds(strip + 1))
                        If lines.Count > 0 Then result.Add(DoubleSerpentinePattern.Serpentine(lines, frame, entries(2 * strip), entries(2 * strip + 1)))
                    End If
                End If
                OnProgress(k + 1, n)
            Next
            Return result
        End Function

        ''' <summary>
        ''' In around rings 0, 2, 4 ... and out around the odd ones; Nothing when not even one ring
        ''' fits. Each ring starts at its point nearest to where the tube is.
        ''' </summary>
        Private Shared Function Spiral(area As Polygon, spacing As Double, clockwise As Boolean, supply As PointG, returnPoint As PointG) As Polyline
            Dim rings As New List(Of Polygon)
            Dim ring = area
            While ring IsNot Nothing AndAlso ring.Points.Count > 2 AndAlso ring.Area > spacing * spacing
                rings.Add(ring)
                If rings.Count > 500 Then Exit While
                ring = ring.ShrinkPolygon(spacing)
            End While
            If rings.Count = 0 Then Return Nothing
            Dim order As New List(Of Integer)
            For i = 0 To rings.Count - 1 Step 2
                order.Add(i)
            Next
            Dim lastOdd = If(rings.Count Mod 2 = 0, rings.Count - 1, rings.Count - 2)
            For i = lastOdd To 1 Step -2
                order.Add(i)
            Next
            Dim path As New Polyline
            path.AddPoint(supply.Clone())
            Dim inward = True
            For Each i In order
                If inward AndAlso i Mod 2 = 1 Then inward = False
                Dim ringPoints = rings(i).Points.ToList()
                ' Signed area above zero: the points run counter-clockwise.
                Dim runsClockwise = rings(i).AreaSigned < 0
                If runsClockwise <> (clockwise = inward) Then ringPoints.Reverse()
                Dim here = path.EndPoint
                Dim start = Enumerable.Range(0, ringPoints.Count).OrderBy(Function(j) ringPoints(j).DistancePointToPoint(here)).First()
                For j = 0 To ringPoints.Count - 1
                    path.AddPoint(ringPoints((start + j) Mod ringPoints.Count).Clone())
                Next
            Next
            path.AddPoint(returnPoint.Clone())
            Return path
        End Function
    End Class

    ''' <summary>In-joist layout with two tube runs in each joist bay: a double serpentine along the joists.</summary>
    Public Class JoistPattern
        Inherits DoubleSerpentinePattern

        ''' <summary>The pattern's key.</summary>
        Public Shadows Const PatternID As String = "JOIST"

        Public Overrides ReadOnly Property ID As String
            Get
                Return PatternID
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "In Joist, 2 Runs per Bay"
            End Get
        End Property
    End Class

    ''' <summary>In-joist layout with three tube runs in each joist bay.</summary>
    Public Class JoistPattern3Lines
        Inherits DoubleSerpentinePattern

        ''' <summary>The pattern's key.</summary>
        Public Shadows Const PatternID As String = "JOIST3"

        Public Overrides ReadOnly Property ID As String
            Get
                Return PatternID
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "In Joist, 3 Runs per Bay"
            End Get
        End Property
    End Class

    ''' <summary>Layout patterns by ID: the embedded ones, the in-joist ones, and all of them.</summary>
    Public Class LoopPatternCollection
        Inherits ObjectModel.KeyedCollection(Of String, CircuitLayoutBase)

        Private Shared s_Embedded As LoopPatternCollection
        Private Shared s_InJoist As LoopPatternCollection
        Private Shared s_All As LoopPatternCollection

        Protected Overrides Function GetKeyForItem(item As CircuitLayoutBase) As String
            Return item.ID
        End Function

        ''' <summary>The pattern with id, else the first pattern (Nothing when there is none).</summary>
        Public Function SafeGetItem(id As String) As CircuitLayoutBase
            If id IsNot Nothing AndAlso Contains(id) Then Return Me(id)
            If Count > 0 Then Return Me(0)
            Return Nothing
        End Function

        ''' <summary>Patterns for tubes embedded in a slab or panel.</summary>
        Public Shared ReadOnly Property EmbeddedPatterns As LoopPatternCollection
            Get
                If s_Embedded Is Nothing Then s_Embedded = New LoopPatternCollection From {New DoubleSerpentinePattern, New SpiralPattern}
                Return s_Embedded
            End Get
        End Property

        ''' <summary>Patterns for tubes hung in the joist spaces.</summary>
        Public Shared ReadOnly Property InJoistPatterns As LoopPatternCollection
            Get
                If s_InJoist Is Nothing Then s_InJoist = New LoopPatternCollection From {New JoistPattern, New JoistPattern3Lines}
                Return s_InJoist
            End Get
        End Property

        ''' <summary>Every pattern.</summary>
        Public Shared ReadOnly Property AllPatterns As LoopPatternCollection
            Get
                If s_All Is Nothing Then
                    Dim all As New LoopPatternCollection
                    For Each p In EmbeddedPatterns
                        all.Add(p)
                    Next
                    For Each p In InJoistPatterns
                        all.Add(p)
                    Next
                    s_All = all
                End If
                Return s_All
            End Get
        End Property
    End Class

End Namespace
