Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ' What the circuit editors ask of a list of circuits.
    Partial Public Class CircuitsCollection

#Region "Editing"
        ''' <summary>
        ''' The circuits cut to the polygon: a circuit wholly inside is returned as it is; of one
        ''' crossing the edge, each run of its path inside becomes a copy (same properties, new ID,
        ''' on no drawing) holding that run. Circuits wholly outside are left out.
        ''' </summary>
        Public Function ClippedCircuitsInsidePolygon(ByVal polygon As Polygon) As CircuitsCollection
            Dim result As New CircuitsCollection
            If polygon Is Nothing Then Return result
            Dim edges As VectorCollection = polygon.EdgeVectors
            For Each c As Circuit In Me
                If c.Polyline Is Nothing OrElse c.Polyline.Points.Count < 2 Then Continue For
                If polygon.IsPointsInside(c.Polyline.Points) AndAlso Not CrossesEdges(c.Polyline, edges) Then
                    result.Add(c)
                    Continue For
                End If
                For Each run As PointCollection In RunsInside(c.Polyline, polygon, edges)
                    Dim piece = DirectCast(c.Clone(), Circuit)
                    piece.ID = Guid.NewGuid()
                    piece.Polyline = New Polyline(run)
                    result.Add(piece)
                Next
            Next
            Return result
        End Function

        Private Shared Function CrossesEdges(ByVal path As Polyline, ByVal edges As VectorCollection) As Boolean
            For Each v As Vector In path.SequentialVectorization()
                For Each e As Vector In edges
                    Dim p = v.IntersectPoint(e, False)
                    If p IsNot Nothing AndAlso Not p.IsEqualTo(v.Point1) AndAlso Not p.IsEqualTo(v.Point2) Then Return True
                Next
            Next
            Return False
        End Function

        Private Shared Function RunsInside(ByVal path As Polyline, ByVal polygon As Polygon, ByVal edges As VectorCollection) As List(Of PointCollection)
            Dim runs As New List(Of PointCollection)
            Dim current As PointCollection = Nothing
            For Each v As Vector In path.SequentialVectorization()
                ' The segment is cut where it meets the outline; each piece is in or out as a whole.
                Dim cuts As New List(Of PointG) From {v.Point1.Clone()}
                For Each e As Vector In edges
                    Dim p = v.IntersectPoint(e, True)
                    If p IsNot Nothing Then cuts.Add(p)
                Next
                cuts.Add(v.Point2.Clone())
                cuts = cuts.OrderBy(Function(p) v.Point1.DistancePointToPoint(p)).ToList()
                For i As Integer = 0 To cuts.Count - 2
                    Dim a = cuts(i), b = cuts(i + 1)
                    If a.IsEqualTo(b) Then Continue For
                    Dim mid As New PointG((a.X + b.X) / 2, (a.Y + b.Y) / 2)
                    If polygon.IsPointInside(mid) Then
                        If current Is Nothing Then
                            current = New PointCollection
                            current.Add(a.Clone())
                        End If
                        current.Add(b.Clone())
                    ElseIf current IsNot Nothing Then
                        runs.Add(current)
                        current = Nothing
                    End If
                Next
            Next
            If current IsNot Nothing Then runs.Add(current)
            For Each run In runs
                run.RemoveSequentialDuplicatePoints()
            Next
            Return runs.Where(Function(r) r.Count > 1).ToList()
        End Function

        ''' <summary>
        ''' Sets the flow direction of each circuit so its water, hottest where it starts, runs first
        ''' along the exterior walls of the rooms it serves: when the second half of its path (by
        ''' length) runs nearer those walls on average than the first half, its flow is reversed.
        ''' Circuits with no exterior wall are left as they are.
        ''' </summary>
        Public Sub AutoFlow()
            For Each c As Circuit In Me
                If c.Polyline Is Nothing OrElse c.Polyline.Points.Count < 2 Then Continue For
                Dim walls = ExteriorWallVectors(c)
                If walls.Count = 0 Then Continue For
                Dim legs = c.Polyline.SequentialVectorization()
                Dim total = legs.Cast(Of Vector)().Sum(Function(v) v.Length)
                Dim run = 0.0, first = 0.0, firstLength = 0.0, second = 0.0, secondLength = 0.0
                For Each v As Vector In legs
                    Dim mid = v.GetMidPoint()
                    Dim d = walls.Cast(Of Vector)().Min(Function(w) w.DistanceToPoint(mid))
                    If run + v.Length / 2 <= total / 2 Then
                        first += d * v.Length
                        firstLength += v.Length
                    Else
                        second += d * v.Length
                        secondLength += v.Length
                    End If
                    run += v.Length
                Next
                If firstLength = 0 OrElse secondLength = 0 Then Continue For
                If second / secondLength < first / firstLength - PointG.Tolerance Then
                    c.OpenForWrite()
                    c.ReverseFlow()
                    c.Regen()
                End If
            Next
        End Sub

        ' The exterior walls of the rooms the circuit serves: a room's exposed walls, or for a room
        ' drawn without walls the edges of its outline that no other room of the floorplan shares.
        Private Shared Function ExteriorWallVectors(ByVal c As Circuit) As VectorCollection
            Dim result As New VectorCollection
            For Each r As Room In c.RoomsServed.OfType(Of Room)()
                Dim walls = r.ExteriorWalls
                If walls.Count > 0 Then
                    For Each w In walls
                        result.Add(w.Vector)
                    Next
                ElseIf r.Polygon IsNot Nothing Then
                    Dim others = c.Floorplan.Rooms.Cast(Of Room)().Where(Function(o) o IsNot r AndAlso o.Polygon IsNot Nothing).ToList()
                    For Each e As Vector In r.Polygon.EdgeVectors
                        If Not others.Any(Function(o) o.Polygon.EdgeVectors.IsPointOnVectors(e.GetMidPoint())) Then result.Add(e)
                    Next
                End If
            Next
            Return result
        End Function

#End Region

#Region "Summary"
        ''' <summary>The rooms any of the circuits runs through, each once.</summary>
        Public ReadOnly Property RoomsServed As Building.RoomCollection
            Get
                Dim result As New Building.RoomCollection
                For Each c As Circuit In Me
                    For Each r In c.RoomsServed.OfType(Of Room)()
                        If Not result.Contains(r) Then result.Add(r)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' True when the actuators were set circuit by circuit: some circuits have one and some
        ''' do not.
        ''' </summary>
        Public ReadOnly Property HasCustomizedActuators As Boolean
            Get
                Return Me.Any(Function(c) c.HasActuator) AndAlso Me.Any(Function(c) Not c.HasActuator)
            End Get
        End Property
#End Region

    End Class

End Namespace
