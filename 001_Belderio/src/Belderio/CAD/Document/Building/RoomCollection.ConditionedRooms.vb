Namespace Belderio.CAD.Document.Building

    ''' <summary>The conditioned rooms the rooms table lists.</summary>
    Partial Public Class RoomCollection

        ''' <summary>A new list of the rooms that are heated or cooled, in this list's order.</summary>
        Public ReadOnly Property ConditionedRooms As RoomCollection
            Get
                Return New RoomCollection(Me.Where(Function(r) r.IsHeated OrElse r.IsCooled))
            End Get
        End Property

    End Class

End Namespace
