Namespace Belderio.CAD.Document.DrawingEntities

    ' The snow melt edges around a snow melt area, as its editor moves and deletes them.
    Partial Public Class SnowMeltArea

        ''' <summary>The snow melt edges of the floorplan with this area on one of their sides.</summary>
        Public ReadOnly Property BoundingEdges As List(Of EdgeBase)
            Get
                If Floorplan Is Nothing Then Return New List(Of EdgeBase)
                Return Floorplan.SnowMeltEdges.Where(Function(e) e.LeftArea Is Me OrElse e.RightArea Is Me).ToList()
            End Get
        End Property

    End Class

End Namespace
