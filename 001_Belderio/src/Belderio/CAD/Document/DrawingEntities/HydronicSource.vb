Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' The building's hydronic source (boiler, heat pump ...) at the root of the supply and return
    ''' piping: the pipes joined to it lead to the manifolds it feeds.
    ''' </summary>
    <Serializable()>
    Public Class HydronicSource
        Inherits WaterSource

        ''' <summary>Makes a source at the origin, to be placed.</summary>
        Public Sub New()
            MyBase.New(New PointG(0, 0))
            m_Name = "Source"
        End Sub

        ''' <summary>The pipes of the source's system on its drawing that are joined to it, end to end, nearest first.</summary>
        Public ReadOnly Property AllPipes As PipeCollection
            Get
                Dim result As New PipeCollection
                If ParentDrawing Is Nothing OrElse Point Is Nothing Then Return result
                Dim pipes = ParentDrawing.Entities.OfType(Of Pipe)().Where(Function(p) p.Domain.IsSameSystem(Domain))
                Dim starts = pipes.Where(Function(p) p.Path.ControlPoints.Count > 0 AndAlso
                                             (p.Path.StartPoint.DistancePointToPoint(Point) <= Connector.Tolerance OrElse p.Path.EndPoint.DistancePointToPoint(Point) <= Connector.Tolerance)).ToList()
                For Each s In starts
                    Dim startPoint = If(s.Path.StartPoint.DistancePointToPoint(Point) <= Connector.Tolerance, s.Path.StartPoint, s.Path.EndPoint)
                    For Each p In PathNetworkWalk.ConnectedPaths(pipes, startPoint)
                        If Not result.Contains(p) Then result.Add(p)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>The manifolds of the drawing whose connectors meet an end of the source's pipes.</summary>
        Private ReadOnly Property AttachedManifolds As ManifoldCollection
            Get
                Dim result As New ManifoldCollection
                If ParentDrawing Is Nothing Then Return result
                Dim ends As New List(Of PointG)
                For Each p In AllPipes
                    ends.Add(p.Path.StartPoint)
                    ends.Add(p.Path.EndPoint)
                Next
                For Each m In ParentDrawing.Entities.OfType(Of Manifold)()
                    If m.Connectors.Any(Function(c) ends.Any(Function(e) c.ContainsPoint(e))) Then result.Add(m)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The water temperature supply of the manifolds the source feeds (the first found), or Nothing.</summary>
        Public ReadOnly Property WaterTempSupply As WaterTemperatureSupply
            Get
                Return AttachedManifolds.Select(Function(m) m.WaterTemperatureSupply).FirstOrDefault(Function(w) w IsNot Nothing)
            End Get
        End Property

        ''' <summary>True when the manifolds the source feeds are on more than one water temperature supply.</summary>
        Public ReadOnly Property ContainsMultipleWaterSupplies As Boolean
            Get
                Return AttachedManifolds.Select(Function(m) m.WaterTemperatureSupply).Where(Function(w) w IsNot Nothing).Distinct().Count() > 1
            End Get
        End Property

        ''' <summary>The flow the source delivers: the sum of the flows of the manifolds it feeds.</summary>
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return AttachedManifolds.TotalFlowrate
            End Get
        End Property

    End Class

End Namespace
