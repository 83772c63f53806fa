Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ' The manifold's two supply and return connectors, as the pipe editor snaps pipe ends onto them.
    Partial Public Class Manifold

        ''' <summary>The manifold's supply connector (at the start of its bar), where the supply pipe is drawn to.</summary>
        Public ReadOnly Property SRConnector1 As Connector
            Get
                Return Connectors.First(Function(c) c.SubType = ConnectorSystemSubType.DuctSupply)
            End Get
        End Property

        ''' <summary>The manifold's return connector (at the end of its bar), where the return pipe is drawn from.</summary>
        Public ReadOnly Property SRConnector2 As Connector
            Get
                Return Connectors.First(Function(c) c.SubType = ConnectorSystemSubType.DuctReturn)
            End Get
        End Property

    End Class

End Namespace
