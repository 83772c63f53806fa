Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ' The outline of a pipe node that its editor highlights.
    Partial Public Class PipeNetworkNodeEntity

        ''' <summary>
        ''' The square round the node (half side two connector tolerances) that is highlighted when it is
        ''' edited; Nothing while the node has no point.
        ''' </summary>
        Public ReadOnly Property BoundingPolygon As Polygon
            Get
                If Point Is Nothing Then Return Nothing
                Return Point.SurroundingSquare(Connector.Tolerance * 2)
            End Get
        End Property

    End Class

End Namespace
