Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ' A floorplan's snow melt edges (the plain edges that bound its snow melt areas) and the signal
    ' that what it shows was rebuilt.
    Partial Public Class FloorplanDrawing

        ''' <summary>Raised by RegenDrawList: what the floorplan shows was rebuilt and views showing it draw it again.</summary>
        <NonSerialized()> Public Event DrawListRegenerated As EventHandler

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

        ''' <summary>
        ''' Brings what the floorplan shows up to date after entities were added or removed outside an
        ''' edit (Update) and tells the views showing it to draw it again (DrawListRegenerated).
        ''' </summary>
        Public Sub RegenDrawList()
            Update()
            RaiseEvent DrawListRegenerated(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
