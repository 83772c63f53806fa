Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>A node of a pipe network: where pipes meet.</summary>
    <Serializable()>
    Public Class PipeNetworkNodeEntity
        Inherits PathNetworkNode

        ''' <summary>Makes a pipe node at the given point (world coordinates).</summary>
        Public Sub New(ByVal point As PointG)
            MyBase.New(point)
        End Sub

        ''' <summary>Pipe nodes join pipes.</summary>
        Protected Overrides Function JoinsKind(ByVal path As PathEntityBase) As Boolean
            Return TypeOf path Is Pipe
        End Function

    End Class

    ''' <summary>A node of a duct network: where ducts meet.</summary>
    <Serializable()>
    Public Class DuctNetworkNodeEntity
        Inherits PathNetworkNode

        ''' <summary>Makes a duct node at the given point (world coordinates).</summary>
        Public Sub New(ByVal point As PointG)
            MyBase.New(point)
        End Sub

        ''' <summary>Duct nodes join ducts.</summary>
        Protected Overrides Function JoinsKind(ByVal path As PathEntityBase) As Boolean
            Return TypeOf path Is AirDuct
        End Function

    End Class

    ''' <summary>A list of network nodes.</summary>
    Public Class PathNetworkNodeCollection
        Inherits Collection(Of PathNetworkNode)

        ''' <summary>The nodes where exactly the given number of paths meet.</summary>
        Public Function FilterToDegree(ByVal degree As Integer) As PathNetworkNodeCollection
            Dim result As New PathNetworkNodeCollection
            For Each n In Me
                If n.Degree = degree Then result.Add(n)
            Next
            Return result
        End Function

    End Class

    ''' <summary>A list of paths of one kind (pipes, ducts, or both).</summary>
    Public Class PathEntityCollection(Of T As PathEntityBase)
        Inherits Collection(Of T)

        ''' <summary>The paths that pass within the tolerance (world units) of the point.</summary>
        Public Function FindEntitiesAtPoint(ByVal p As PointG, Optional ByVal tolerance As Double = 1.0) As PathEntityCollection(Of T)
            Dim result As New PathEntityCollection(Of T)
            For Each e In Me
                If DistanceToPath(p, e.Path.Tesselate) <= tolerance Then result.Add(e)
            Next
            Return result
        End Function

        ''' <summary>The paths that pass within 1 world unit of the point, leaving out those in the exclude list.</summary>
        Public Function FindEntitiesAtPoint(ByVal p As PointG, ByVal exclude As PathEntityCollection(Of T)) As PathEntityCollection(Of T)
            Dim result As New PathEntityCollection(Of T)
            For Each e In FindEntitiesAtPoint(p)
                If exclude Is Nothing OrElse Not exclude.Contains(e) Then result.Add(e)
            Next
            Return result
        End Function

        ''' <summary>The paths that start or end within the tolerance (world units) of the point: those connected there.</summary>
        Public Function FindPipesAtPoint(ByVal p As PointG, Optional ByVal tolerance As Double = 1.0) As PathEntityCollection(Of T)
            Dim result As New PathEntityCollection(Of T)
            For Each e In Me
                If e.Path.ControlPoints.Count = 0 Then Continue For
                If e.Path.StartPoint.DistancePointToPoint(p) <= tolerance OrElse e.Path.EndPoint.DistancePointToPoint(p) <= tolerance Then result.Add(e)
            Next
            Return result
        End Function

        ''' <summary>A new list holding the same paths.</summary>
        Public Function ShallowCopy() As PathEntityCollection(Of T)
            Dim result As New PathEntityCollection(Of T)
            For Each e In Me
                result.Add(e)
            Next
            Return result
        End Function

        ''' <summary>The network nodes at the ends of the paths, each once, in the order met.</summary>
        Public Function GetNodes() As PathNetworkNodeCollection
            Dim result As New PathNetworkNodeCollection
            For Each e In Me
                For Each n In {e.StartNode, e.EndNode}
                    If n IsNot Nothing AndAlso Not result.Contains(n) Then result.Add(n)
                Next
            Next
            Return result
        End Function

        Friend Shared Function DistanceToPath(ByVal p As PointG, ByVal path As Polyline) As Double
            Dim best = Double.MaxValue
            Dim pts = path.Points
            For i = 0 To pts.Count - 2
                Dim a = pts(i), b = pts(i + 1)
                Dim dx = b.X - a.X, dy = b.Y - a.Y
                Dim len2 = dx * dx + dy * dy
                Dim t = If(len2 = 0, 0, Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / len2)))
                best = Math.Min(best, Math.Sqrt((p.X - a.X - t * dx) ^ 2 + (p.Y - a.Y - t * dy) ^ 2))
            Next
            If pts.Count = 1 Then best = pts(0).DistancePointToPoint(p)
            Return best
        End Function

    End Class

    ''' <summary>A list of pipes and ducts together.</summary>
    Public Class PathEntityCollection
        Inherits PathEntityCollection(Of PathEntityBase)
    End Class

    ''' <summary>A list of pipes.</summary>
    Public Class PipeCollection
        Inherits PathEntityCollection(Of Pipe)

        ''' <summary>The pipes that pass within the tolerance (world units) of the point.</summary>
        Public Function FindEntitiesAtPoint2D(ByVal p As PointG, Optional ByVal tolerance As Double = 1.0) As PipeCollection
            Dim result As New PipeCollection
            For Each e In Me
                If DistanceToPath(p, e.Path.Tesselate) <= tolerance Then result.Add(e)
            Next
            Return result
        End Function

    End Class

End Namespace
