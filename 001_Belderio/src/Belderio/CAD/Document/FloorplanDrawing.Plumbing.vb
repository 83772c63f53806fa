Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ' A floorplan's snow melt edges: the plain edges that bound its snow melt areas.
    Partial Public Class FloorplanDrawing

        ''' <summary>The snow melt edges of the floorplan: its edges that are not walls.</summary>
        Public ReadOnly Property SnowMeltEdges As FloorplanEdgeCollection
            Get
                Return New FloorplanEdgeCollection(Me, Entities.OfType(Of EdgeBase)().Where(Function(e) Not TypeOf e Is Wall))
            End Get
        End Property

        ''' <summary>Adds a snow melt edge, joined into the floorplan's other snow melt edges where they meet.</summary>
        Public Sub AddSnowMeltEdge(ByVal edge As EdgeBase)
            SnowMeltEdges.AddWall(edge)
        End Sub

    End Class

End Namespace
