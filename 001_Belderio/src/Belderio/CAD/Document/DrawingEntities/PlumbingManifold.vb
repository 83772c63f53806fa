Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' A plumbing manifold (a header): a bar on the floorplan whose ports are the ends of the pipes
    ''' drawn onto it.
    ''' </summary>
    <Serializable()>
    Public Class PlumbingManifold
        Inherits CADEntity

        ''' <summary>The length of the header's bar, in world units.</summary>
        Public Const BodyLength As Double = 24

        Private m_Point As PointG = New PointG(0, 0)
        Private m_Rotation As Double

        ''' <summary>The centre of the header, in world coordinates.</summary>
        Public Property Point As PointG
            Get
                Return m_Point
            End Get
            Set(value As PointG)
                m_Point = value
            End Set
        End Property

        ''' <summary>The direction of the header's bar.</summary>
        Public Property Rotation As Geometry2.Angle
            Get
                Return New Geometry2.Angle(m_Rotation)
            End Get
            Set(value As Geometry2.Angle)
                m_Rotation = value.AsRadians
            End Set
        End Property

        ''' <summary>
        ''' The header's ports: one connector for each pipe end of its drawing that lies on the bar
        ''' (within the connector tolerance), in the pipe's system, facing along the pipe. None
        ''' when no pipe is drawn onto it.
        ''' </summary>
        Public ReadOnly Property ManifoldConnectors As ConnectorCollection
            Get
                Dim result As New ConnectorCollection
                If ParentDrawing Is Nothing OrElse m_Point Is Nothing Then Return result
                Dim h = BodyLength / 2
                Dim a As New PointG(m_Point.X - h * Math.Cos(m_Rotation), m_Point.Y - h * Math.Sin(m_Rotation))
                Dim b As New PointG(m_Point.X + h * Math.Cos(m_Rotation), m_Point.Y + h * Math.Sin(m_Rotation))
                For Each p In ParentDrawing.Entities.OfType(Of Pipe)()
                    If p.Path Is Nothing OrElse p.Path.ControlPoints.Count < 2 Then Continue For
                    Dim pts = p.Path.ControlPoints
                    For Each i In {0, pts.Count - 1}
                        Dim e = pts(i)
                        If DistanceToBar(e, a, b) > Connector.Tolerance Then Continue For
                        Dim n = pts(If(i = 0, 1, pts.Count - 2))
                        result.Add(New Connector(Me, e, New Vector(e.Clone(), n.Clone()), p.Domain, ConnectorSystemSubType.DuctSupply,
                                                 If(i = 0, ConnectorFlowDirection.FlowOutOfNode, ConnectorFlowDirection.FlowIntoNode)))
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>The header's ports.</summary>
        Public Overrides ReadOnly Property Connectors As ConnectorCollection
            Get
                Return ManifoldConnectors
            End Get
        End Property

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return {m_Point}
        End Function

        Private Shared Function DistanceToBar(ByVal p As PointG, ByVal a As PointG, ByVal b As PointG) As Double
            Dim dx = b.X - a.X, dy = b.Y - a.Y
            Dim len2 = dx * dx + dy * dy
            Dim t = If(len2 = 0, 0, Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / len2)))
            Return Math.Sqrt((p.X - a.X - t * dx) ^ 2 + (p.Y - a.Y - t * dy) ^ 2)
        End Function

    End Class

End Namespace
