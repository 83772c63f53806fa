Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>What a room object marks out in a room.</summary>
    Public Enum RoomObjectType
        ''' <summary>Floor that is not heated (an island, a tub ...): circuits keep out of it.</summary>
        FloorNotHeated = 0
        ''' <summary>Floor kept for circuits to run through (a reserve for leaders).</summary>
        CircuitReserve = 1
    End Enum

    ' The kind of a room object.
    Partial Public Class RoomObject

        Private m_ObjectType As RoomObjectType = RoomObjectType.FloorNotHeated

        ''' <summary>Makes a room object with no outline yet (set Polygon).</summary>
        Public Sub New()
        End Sub

        ''' <summary>What the object marks out (floor not heated unless set).</summary>
        Public Property ObjectType As RoomObjectType
            Get
                Return m_ObjectType
            End Get
            Set(value As RoomObjectType)
                m_ObjectType = value
            End Set
        End Property

    End Class

End Namespace
