Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ' What the document's zones hold together: their rooms and circuits, and the zones that heat.
    Partial Public Class DocumentZoneCollection

        ''' <summary>The rooms of the document that are in one of these zones.</summary>
        Public ReadOnly Property Rooms As RoomCollection
            Get
                Dim result As New RoomCollection
                For Each z In Me
                    For Each r As Room In z.Rooms
                        result.Add(r)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>The circuits of the document that are in one of these zones.</summary>
        Public ReadOnly Property Circuits As CircuitsCollection
            Get
                Return New CircuitsCollection(Me.SelectMany(Function(z) z.Circuits))
            End Get
        End Property

        ''' <summary>The zones that heat: every zone but those whose rooms are all unheated.</summary>
        Public ReadOnly Property HeatedZones As List(Of Zone)
            Get
                Return Me.Where(Function(z)
                                    Dim rooms = z.Rooms
                                    Return rooms.Count = 0 OrElse rooms.Any(Function(r) r.IsHeated)
                                End Function).ToList()
            End Get
        End Property

    End Class

End Namespace
