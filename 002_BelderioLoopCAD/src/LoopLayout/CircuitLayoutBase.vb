Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace LoopLayout

    ''' <summary>How far a circuit layout has come, in percent.</summary>
    Public Class LoopGenerationProgressEventArgs
        Inherits EventArgs

        Private ReadOnly m_Progress As Integer

        ''' <summary>Progress in percent (0 to 100).</summary>
        Public Sub New(progress As Integer)
            m_Progress = progress
        End Sub

        ''' <summary>Progress in percent (0 to 100).</summary>
        Public ReadOnly Property Progress As Integer
            Get
                Return m_Progress
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A circuit layout pattern: lays a room's circuits out in its outline (brought in from the
    ''' walls) from its circuit entry, one circuit per strip of equal tube length across the entry,
    ''' each circuit starting at its supply point on the entry and ending at its return point.
    ''' World units are inches.
    ''' </summary>
    Public MustInherit Class CircuitLayoutBase

        ''' <summary>Raised as each circuit is laid out.</summary>
        Public Event Progress(sender As Object, e As LoopGenerationProgressEventArgs)

        ''' <summary>The pattern's key, kept in the layout settings.</summary>
        Public MustOverride ReadOnly Property ID As String
        ''' <summary>The pattern's name, shown in the pattern lists.</summary>
        Public MustOverride ReadOnly Property Name As String

        ''' <summary>The name.</summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

#Region "Layout"
        ''' <summary>
        ''' The circuits of entry's room as polylines (supply point first, return point last), as
        ''' many as settings ask for; none without a room outline or tube runs inside it. Laid out
        ''' with the entry's own settings, the entry line is first sized to hold the circuits' ends
        ''' (see EntryPoints) from end to end, as CircuitEntry.GetEntryPoints takes them.
        ''' </summary>
        Public Function GenerateCircuitPolylines(entry As CircuitEntry, settings As CircuitLayoutSettings) As PolylineCollection
            If entry Is Nothing OrElse settings Is Nothing Then Return New PolylineCollection
            Dim region = CircuitLayout.GetLoopPolygon(entry.Room, entry)
            If region Is Nothing Then Return New PolylineCollection
            If settings Is entry.LayoutSettings AndAlso entry.Vector IsNot Nothing AndAlso entry.Vector.Length > 0 Then
                Dim ends = EntryPoints(entry, Nothing, Math.Max(1, settings.NumCircuits), settings)
                entry.Vector = New Vector(ends.First(), ends.Last())
            End If
            Return LayOut(region, entry, settings)
        End Function

        ''' <summary>The circuits of the pattern in region.</summary>
        Protected MustOverride Function LayOut(region As GeneralPolygon, entry As CircuitEntry, settings As CircuitLayoutSettings) As PolylineCollection

        ''' <summary>Raises Progress for done of total circuits.</summary>
        Protected Sub OnProgress(done As Integer, total As Integer)
            RaiseEvent Progress(Me, New LoopGenerationProgressEventArgs(CInt(100.0 * done / Math.Max(1, total))))
        End Sub
#End Region

#Region "Estimates"
        ''' <summary>
        ''' The fewest circuits that keep each circuit (its share of the tube in the room plus its
        ''' leads to and from the entry) within the target length; with no target, the settings'
        ''' number (at least one).
        ''' </summary>
        Public Overridable Function EstimateNumCircuits(entry As CircuitEntry, settings As CircuitLayoutSettings) As Integer
            Dim region = CircuitLayout.GetLoopPolygon(entry.Room, entry)
            Dim target = TargetLength(settings)
            If region Is Nothing OrElse target <= 0 Then Return Math.Max(1, settings.NumCircuits)
            Dim tube = region.Area / SpacingOf(settings)
            Dim lead = LeadLength(region, entry)
            Dim n = 1
            While tube / n + lead > target AndAlso n < 100
                n += 1
            End While
            Return n
        End Function

        ''' <summary>The length of each circuit: its share of the tube in the room plus its leads.</summary>
        Public Overridable Function EstimateCircuitLength(entry As CircuitEntry, settings As CircuitLayoutSettings) As Measure(Of UnitLength)
            Dim region = CircuitLayout.GetLoopPolygon(entry.Room, entry)
            If region Is Nothing Then Return 0 * UnitLength.Inches
            Dim n = Math.Max(1, settings.NumCircuits)
            Return (region.Area / SpacingOf(settings) / n + LeadLength(region, entry)) * UnitLength.Inches
        End Function

        ''' <summary>The tube spacing in inches (12 when none is set).</summary>
        Protected Shared Function SpacingOf(settings As CircuitLayoutSettings) As Double
            If settings.Spacing Is Nothing Then Return 12
            Dim s = settings.Spacing.ConvertTo(UnitLength.Inches)
            Return If(s > 0, s, 12)
        End Function

        ''' <summary>
        ''' The circuit length aimed at, in inches: the settings' own, else the provider's target
        ''' length of its default tube for residential projects; 0 when there is none.
        ''' </summary>
        Protected Shared Function TargetLength(settings As CircuitLayoutSettings) As Double
            If settings.UserTargetLength IsNot Nothing Then
                Dim user = settings.UserTargetLength.ConvertTo(UnitLength.Inches)
                If user > 0 Then Return user
            End If
            Dim provider = LoopCADAddOnBase.RadiantProvider
            If provider Is Nothing Then Return 0
            Dim limits = provider.MaxRecommendedCircuitLength(provider.SafeGetPanelStructure(Nothing), provider.SafeGetTubeType(Nothing), Belderio.Radiant.ProjectCategoryEnum.Residential)
            If limits Is Nothing OrElse limits.TargetLength Is Nothing Then Return 0
            Return limits.TargetLength.ConvertTo(UnitLength.Inches)
        End Function

        ''' <summary>Both leads of a circuit: twice the distance from the entry to the middle of the region.</summary>
        Private Shared Function LeadLength(region As GeneralPolygon, entry As CircuitEntry) As Double
            If entry.Vector Is Nothing Then Return 0
            Return 2 * entry.Vector.GetMidPoint().DistancePointToPoint(region.OuterPolygon.Centroid)
        End Function
#End Region

#Region "Runs and strips"
        ''' <summary>A straight tube run across the region at depth T, from S1 to S2 (S1 &lt; S2).</summary>
        Friend Class Run
            Public S1 As Double
            Public S2 As Double
            Public T As Double
            Public ReadOnly Property Length As Double
                Get
                    Return S2 - S1
                End Get
            End Property
        End Class

        ''' <summary>
        ''' The runs of tube across region at spacing: lines of constant depth (the first half a
        ''' spacing in) cut to the region's outline, in order of depth.
        ''' </summary>
        Friend Shared Function ScanRuns(region As GeneralPolygon, frame As LayoutFrame, spacing As Double) As List(Of Run)
            Dim result As New List(Of Run)
            Dim pts = region.OuterPolygon.Points
            Dim sMin = pts.Min(Function(p) frame.S(p)) - spacing, sMax = pts.Max(Function(p) frame.S(p)) + spacing
            Dim tMin = pts.Min(Function(p) frame.T(p)), tMax = pts.Max(Function(p) frame.T(p))
            Dim t = tMin + spacing / 2
            While t < tMax
                Dim line As New Polyline({frame.ToWorld(sMin, t), frame.ToWorld(sMax, t)})
                For Each piece In line.Clip(region.OuterPolygon)
                    Dim a = frame.S(piece.StartPoint), b = frame.S(piece.EndPoint)
                    If Math.Abs(b - a) > 0.001 Then result.Add(New Run With {.S1 = Math.Min(a, b), .S2 = Math.Max(a, b), .T = t})
                Next
                t += spacing
            End While
            Return result
        End Function

        ''' <summary>
        ''' The n + 1 bounds across the entry (in s) that split the runs into n strips of equal run
        ''' length.
        ''' </summary>
        Friend Shared Function StripBounds(runs As List(Of Run), n As Integer) As Double()
            Dim bounds(n) As Double
            bounds(0) = runs.Min(Function(r) r.S1)
            bounds(n) = runs.Max(Function(r) r.S2)
            Dim total = runs.Sum(Function(r) r.Length)
            For k = 1 To n - 1
                Dim goal = total * k / n
                Dim lo = bounds(0), hi = bounds(n)
                For i = 1 To 60
                    Dim mid = (lo + hi) / 2
                    If LengthBelow(runs, mid) < goal Then lo = mid Else hi = mid
                Next
                bounds(k) = (lo + hi) / 2
            Next
            Return bounds
        End Function

        Private Shared Function LengthBelow(runs As List(Of Run), s As Double) As Double
            Return runs.Sum(Function(r) Math.Max(0.0, Math.Min(r.S2, s) - r.S1))
        End Function

        ''' <summary>The longest part of the runs at each depth that lies between s1 and s2, in order of depth.</summary>
        Friend Shared Function RunsInStrip(runs As List(Of Run), s1 As Double, s2 As Double) As List(Of Run)
            Dim result As New List(Of Run)
            For Each group In runs.GroupBy(Function(r) r.T).OrderBy(Function(g) g.Key)
                Dim best As Run = Nothing
                For Each r In group
                    Dim a = Math.Max(r.S1, s1), b = Math.Min(r.S2, s2)
                    If b - a > 0.001 AndAlso (best Is Nothing OrElse b - a > best.Length) Then best = New Run With {.S1 = a, .S2 = b, .T = r.T}
                Next
                If best IsNot Nothing Then result.Add(best)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The supply and return points of n circuits on the entry, 2n points the settings' entry
        ''' spacing apart about the middle of the entry line (evenly from end to end without a
        ''' spacing), in order across the entry (along the line without a frame); all at the frame's
        ''' origin without an entry line.
        ''' </summary>
        Friend Shared Function EntryPoints(entry As CircuitEntry, frame As LayoutFrame, n As Integer, settings As CircuitLayoutSettings) As List(Of PointG)
            Dim result As New List(Of PointG)
            Dim v = entry.Vector
            Dim spacing = If(settings Is Nothing, 0, settings.EntrySpacing.ConvertTo(UnitLength.Inches))
            For i = 0 To 2 * n - 1
                If v Is Nothing Then
                    result.Add(frame.ToWorld(0, 0))
                ElseIf spacing > 0 AndAlso v.Length > 0 Then
                    result.Add(v.GetMidPoint().OffsetPolar((i - n + 0.5) * spacing, v.AngleRadians))
                Else
                    Dim f = i / (2 * n - 1)
                    result.Add(New PointG(v.X1 + f * v.DeltaX, v.Y1 + f * v.DeltaY))
                End If
            Next
            If frame Is Nothing Then Return result
            Return result.OrderBy(Function(p) frame.S(p)).ToList()
        End Function
#End Region

    End Class

End Namespace
