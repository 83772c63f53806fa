Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' Where the circuits of a room enter it: a line on the room's edge, the room, and the circuits
    ''' laid out from it.
    ''' </summary>
    <Serializable()>
    Public Class CircuitEntry
        Inherits CADEntity

        Private m_Vector As Vector
        Private m_Room As ICircuitLayoutArea
        Private m_NumCircuits As Integer = 1
        Private m_GeneratedCircuits As New CircuitsCollection

        ''' <summary>The colour index of the entry's circuits (see RenderingSettings.GetNextCircuitColorIndex).</summary>
        Public Property ColorIndex As Integer

        ''' <summary>The tube spacing of the layout from this entry, or Nothing to use the area's settings.</summary>
        Public Property LayoutSpacing As Units.Measure(Of Units.UnitLength)

        ''' <summary>The ID of the manifold the entry's circuits are meant for before any is drawn, or Nothing.</summary>
        Public Property VirtualManifoldID As Guid?

        ''' <summary>True when any of the entry's circuits has a leader run to its manifold.</summary>
        Public ReadOnly Property HasLeaders As Boolean
            Get
                Return GetAttachedCircuits().Any(Function(c) c.LeaderLength > 0)
            End Get
        End Property

        ''' <summary>The manifold of the entry's floorplan nearest the middle of the entry line, or Nothing.</summary>
        Public Function GetNearestManifold() As Manifold
            If Floorplan Is Nothing OrElse m_Vector Is Nothing Then Return Nothing
            Dim mid As New PointG((m_Vector.X1 + m_Vector.X2) / 2, (m_Vector.Y1 + m_Vector.Y2) / 2)
            Return Floorplan.Manifolds.OrderBy(Function(m) m.Point.DistancePointToPoint(mid)).FirstOrDefault()
        End Function

        ''' <summary>The straight distance from the middle of the entry line to the nearest manifold, or Nothing with no manifold.</summary>
        Public Function EstimatedDistanceToManifold() As Units.Measure(Of Units.UnitLength)
            Dim m = GetNearestManifold()
            If m Is Nothing Then Return Nothing
            Dim mid As New PointG((m_Vector.X1 + m_Vector.X2) / 2, (m_Vector.Y1 + m_Vector.Y2) / 2)
            Return Floorplan.ConvertFromWorld(mid.DistancePointToPoint(m.Point))
        End Function

        ''' <summary>
        ''' The entry on the area's drawing whose room is the area, or Nothing: the link is kept on
        ''' the entry's side (its Room) and an area's CircuitEntry is found from it.
        ''' </summary>
        Public Shared Function FindEntryOf(ByVal area As ICircuitLayoutArea) As CircuitEntry
            If area Is Nothing OrElse area.ParentDrawing Is Nothing Then Return Nothing
            Return area.ParentDrawing.Entities.OfType(Of CircuitEntry)().FirstOrDefault(Function(e) e.Room Is area)
        End Function

        ''' <summary>Makes the entry the area's entry: the area's former entry loses its room, the new one gets the area.</summary>
        Public Shared Sub SetEntryOf(ByVal area As ICircuitLayoutArea, ByVal entry As CircuitEntry)
            Dim old = FindEntryOf(area)
            If old IsNot Nothing AndAlso old IsNot entry Then old.Room = Nothing
            If entry IsNot Nothing Then entry.Room = area
        End Sub

        ''' <summary>The area circuits are laid out in at the point: a circuit area first, else a room or snow melt area; Nothing when none.</summary>
        Public Shared Function FindCircuitArea(ByVal floorplan As FloorplanDrawing, ByVal p As PointG) As ICircuitLayoutArea
            Dim area = floorplan.CircuitAreaEntities.FindAreaAtPoint(p)
            If area IsNot Nothing Then Return area
            Return floorplan.CircuitLayoutAreas.FindAreaAtPoint(p)
        End Function

        ''' <summary>
        ''' Makes an entry with no room and a line 12 in long centred on the origin, where a new
        ''' entity is made (the palette drags it from there to the click).
        ''' </summary>
        Public Sub New()
            m_Vector = New Vector(-6, 0, 6, 0)
        End Sub

        ''' <summary>The entry line, in world coordinates.</summary>
        Public Property Vector As Vector
            Get
                Return m_Vector
            End Get
            Set(value As Vector)
                m_Vector = value
            End Set
        End Property

        ''' <summary>The room the circuits enter.</summary>
        Public Property Room As ICircuitLayoutArea
            Get
                Return m_Room
            End Get
            Set(value As ICircuitLayoutArea)
                m_Room = value
            End Set
        End Property

        ''' <summary>How many circuits enter through this entry: its room's layout settings' number when it has a room.</summary>
        Public Property NumCircuits As Integer
            Get
                If LayoutSettings IsNot Nothing Then Return LayoutSettings.NumCircuits
                Return m_NumCircuits
            End Get
            Set(value As Integer)
                m_NumCircuits = value
                If LayoutSettings IsNot Nothing Then LayoutSettings.NumCircuits = value
            End Set
        End Property

        ''' <summary>The circuits laid out from this entry: those added here and those of its floorplan generated by it (GeneratedByID).</summary>
        Public ReadOnly Property GeneratedCircuits As CircuitsCollection
            Get
                If Floorplan Is Nothing Then Return m_GeneratedCircuits
                Dim result As New CircuitsCollection
                result.AddRange(m_GeneratedCircuits)
                For Each c In Floorplan.Circuits
                    If c.GeneratedByID = ID AndAlso Not result.Contains(c) Then result.Add(c)
                Next
                Return result
            End Get
        End Property

        ''' <summary>True when circuits have been laid out from this entry.</summary>
        Public ReadOnly Property HasCircuits As Boolean
            Get
                Return GeneratedCircuits.Count > 0
            End Get
        End Property

        ''' <summary>
        ''' The spacing of the tubes where they enter: the distance between neighbouring entry points
        ''' (see GetEntryPoints), where the circuits' ends lie, so that leaders drawn that far apart
        ''' from an end of the line meet them. Laying the circuits out sizes the line to the layout
        ''' settings' entry spacing.
        ''' </summary>
        Public ReadOnly Property EntrySpacing As Units.Measure(Of Units.UnitLength)
            Get
                If m_Vector Is Nothing Then Return 0 * Units.UnitLength.Inches
                Return m_Vector.Length / Math.Max(1, 2 * NumCircuits - 1) * Units.UnitLength.Inches
            End Get
        End Property

        ''' <summary>The room of the entry's floorplan that holds the middle of the entry line (or touches it), or Nothing.</summary>
        Public Function FindRoom() As Room
            If Floorplan Is Nothing OrElse m_Vector Is Nothing Then Return Nothing
            Dim mid As New PointG((m_Vector.X1 + m_Vector.X2) / 2, (m_Vector.Y1 + m_Vector.Y2) / 2)
            Return Floorplan.Rooms.FindRoomAtPoint(mid)
        End Function

        ''' <summary>Makes the entry's room (or circuit area) the one its line is in now.</summary>
        Public Sub UpdateRoomRef()
            m_Room = If(Floorplan Is Nothing OrElse m_Vector Is Nothing, Nothing, FindCircuitArea(Floorplan, m_Vector.GetMidPoint()))
        End Sub

        ''' <summary>How circuits are laid out from this entry: its room's settings.</summary>
        Public ReadOnly Property LayoutSettings As CircuitLayoutSettings
            Get
                If m_Room Is Nothing Then Return Nothing
                Return m_Room.LayoutSettings
            End Get
        End Property

        ''' <summary>The circuits laid out from this entry that are still on the drawing.</summary>
        Public Function GetAttachedCircuits() As CircuitsCollection
            Dim result As New CircuitsCollection
            For Each c In GeneratedCircuits
                If c.ParentDrawing IsNot Nothing Then result.Add(c)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Takes the leaders off the entry's circuits: each loses its manifold, and the runs of its
        ''' path beyond its first and last entry point (to the manifold) are cut off as circuits of
        ''' their own, each from its entry point on. Returns those leaders, in the order of their
        ''' entry points (as laying the circuits out again reconnects them).
        ''' </summary>
        Public Function DisconnectLeaders() As CircuitsCollection
            Dim entryPoints = GetEntryPoints()
            Dim leaders As New List(Of Circuit)
            For Each c In GetAttachedCircuits()
                c.OpenForWrite()
                c.LeaderLength = 0
                c.DisconnectManifold()
                Dim pts = c.Polyline.Points.ToList()
                Dim atEntry = Enumerable.Range(0, pts.Count).Where(Function(i) entryPoints.Any(Function(e) e.IsEqualTo(pts(i)))).ToList()
                If atEntry.Count = 0 Then Continue For
                Dim first = atEntry.First(), last = atEntry.Last()
                If first > 0 Then leaders.Add(New Circuit(pts.Take(first + 1).Reverse().Select(Function(p) p.Clone())) With {.Color = c.Color})
                If last < pts.Count - 1 AndAlso last > first Then leaders.Add(New Circuit(pts.Skip(last).Select(Function(p) p.Clone())) With {.Color = c.Color})
                c.Polyline = New Polyline(pts.Skip(first).Take(If(last > first, last - first + 1, pts.Count)))
            Next
            For Each l In leaders
                Floorplan.Entities.Add(l)
            Next
            Return New CircuitsCollection(leaders.OrderBy(Function(l) Enumerable.Range(0, entryPoints.Count).First(Function(i) entryPoints(i).IsEqualTo(l.Polyline.StartPoint))))
        End Function

        ''' <summary>Takes the leaders off the entry's circuits and deletes them (see <see cref="DisconnectLeaders"/>).</summary>
        Public Sub DeleteLeaders()
            For Each l In DisconnectLeaders()
                l.Delete()
            Next
        End Sub

        ''' <summary>
        ''' Connects the entry's circuits not yet on the manifold to it as circuits not drawn to it
        ''' (see Circuit.SetVirtualManifold, which numbers them after its circuits); each gets a leader
        ''' as long as the straight run from the middle of the entry line to the manifold, and the
        ''' entry keeps the manifold (VirtualManifoldID) for the circuits laid out again.
        ''' </summary>
        Public Sub ConnectToManifold(ByVal manifold As Manifold)
            OpenForWrite()
            VirtualManifoldID = If(manifold Is Nothing, Nothing, CType(manifold.ID, Guid?))
            Dim leader = GetLeaderLength(manifold)
            For Each c In GetAttachedCircuits()
                If c.Manifold Is manifold Then Continue For
                c.SetVirtualManifold(manifold)
                c.LeaderLength = leader
            Next
        End Sub

        ''' <summary>
        ''' The leader of the entry's circuits not drawn to the manifold: the straight run from the
        ''' middle of the entry line to it (0 without either).
        ''' </summary>
        Public Function GetLeaderLength(ByVal manifold As Manifold) As Double
            If m_Vector Is Nothing OrElse manifold Is Nothing Then Return 0
            Return New PointG((m_Vector.X1 + m_Vector.X2) / 2, (m_Vector.Y1 + m_Vector.Y2) / 2).DistancePointToPoint(manifold.Point)
        End Function

        ''' <summary>Deletes the circuits laid out from this entry.</summary>
        Public Sub ClearMyCircuits()
            For Each c In GeneratedCircuits.ToList()
                c.Delete()
            Next
            m_GeneratedCircuits.Clear()
        End Sub

        ''' <summary>
        ''' The points where the circuits enter: supply and return of each circuit, spaced evenly along
        ''' the entry line (2 x NumCircuits points, the first and last at the line's ends, where laying
        ''' the circuits out puts the line again).
        ''' </summary>
        Public Function GetEntryPoints() As PointCollection
            Dim result As New PointCollection
            If m_Vector Is Nothing OrElse NumCircuits <= 0 Then Return result
            Dim n = 2 * NumCircuits
            For i = 0 To n - 1
                Dim t = i / (n - 1)
                result.Add(New PointG(m_Vector.X1 + t * m_Vector.DeltaX, m_Vector.Y1 + t * m_Vector.DeltaY))
            Next
            Return result
        End Function

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return If(m_Vector Is Nothing, New PointG() {}, New PointG() {m_Vector.Point1, m_Vector.Point2})
        End Function

    End Class

End Namespace
