Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' Walks a network of pipes or ducts: paths join where an end of one lies on an end of
    ''' another (within PointG.Tolerance).
    ''' </summary>
    Friend Module PathNetworkWalk

        ''' <summary>The paths reachable from the point through joined ends, in the order reached (nearest first).</summary>
        Public Function ConnectedPaths(Of T As PathEntityBase)(ByVal paths As IEnumerable(Of T), ByVal start As PointG) As List(Of T)
            Dim parent As Dictionary(Of T, T) = Nothing
            Return Walk(paths, start, Function(p) False, parent)
        End Function

        ''' <summary>
        ''' The paths of the shortest route (fewest paths) from the point to an end that meets the
        ''' target test, from the point onward; empty when no such end can be reached.
        ''' </summary>
        Public Function RouteTo(Of T As PathEntityBase)(ByVal paths As IEnumerable(Of T), ByVal start As PointG, ByVal isTarget As Func(Of PointG, Boolean)) As List(Of T)
            Dim parent As Dictionary(Of T, T) = Nothing
            Dim result As New List(Of T)
            If isTarget(start) Then Return result
            Dim reached = Walk(paths, start, isTarget, parent)
            If reached.Count = 0 Then Return result
            Dim last = reached(reached.Count - 1)
            If Not EndsOf(last).Any(Function(e) isTarget(e)) Then Return result
            Dim p = last
            While p IsNot Nothing
                result.Insert(0, p)
                p = If(parent.ContainsKey(p), parent(p), Nothing)
            End While
            Return result
        End Function

        ' Breadth-first from the start point. Stops after the first path with an end that meets the
        ' target test (it is then the last of the list). parent holds the path each was reached from.
        Private Function Walk(Of T As PathEntityBase)(ByVal paths As IEnumerable(Of T), ByVal start As PointG, ByVal isTarget As Func(Of PointG, Boolean), ByRef parent As Dictionary(Of T, T)) As List(Of T)
            parent = New Dictionary(Of T, T)
            Dim all = paths.Where(Function(p) p.Path IsNot Nothing AndAlso p.Path.ControlPoints.Count > 0).ToList()
            Dim reached As New List(Of T)
            Dim queue As New Queue(Of KeyValuePair(Of PointG, T))
            queue.Enqueue(New KeyValuePair(Of PointG, T)(start, Nothing))
            While queue.Count > 0
                Dim item = queue.Dequeue()
                For Each p In all
                    If reached.Contains(p) Then Continue For
                    Dim ends = EndsOf(p)
                    Dim atStart = ends(0).DistancePointToPoint(item.Key) <= PointG.Tolerance
                    If Not atStart AndAlso ends(1).DistancePointToPoint(item.Key) > PointG.Tolerance Then Continue For
                    reached.Add(p)
                    If item.Value IsNot Nothing Then parent(p) = item.Value
                    Dim farEnd = If(atStart, ends(1), ends(0))
                    If isTarget(farEnd) Then Return reached
                    queue.Enqueue(New KeyValuePair(Of PointG, T)(farEnd, p))
                Next
            End While
            Return reached
        End Function

        Private Function EndsOf(ByVal p As PathEntityBase) As PointG()
            Return {p.Path.StartPoint, p.Path.EndPoint}
        End Function

    End Module

End Namespace
