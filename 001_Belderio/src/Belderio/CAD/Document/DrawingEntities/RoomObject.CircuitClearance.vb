Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' How circuits treat a room object: whether they may run below it and how far they keep off.
    Partial Public Class RoomObject

        Private m_AllowCircuitsBelow As Boolean?
        Private m_CircuitOffset As Double = 6.0

        ''' <summary>
        ''' True when circuits may run below the object. Unless set, a circuit reserve lets them
        ''' and floor that is not heated does not.
        ''' </summary>
        Public Property AllowCircuitsBelow As Boolean
            Get
                If m_AllowCircuitsBelow.HasValue Then Return m_AllowCircuitsBelow.Value
                Return ObjectType = RoomObjectType.CircuitReserve
            End Get
            Set(value As Boolean)
                m_AllowCircuitsBelow = value
            End Set
        End Property

        ''' <summary>How far circuits keep off the object's outline (6 in unless set).</summary>
        Public Property CircuitOffset As Measure(Of UnitLength)
            Get
                Return m_CircuitOffset * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_CircuitOffset = If(value Is Nothing, 0.0, value.ConvertTo(UnitLength.Inches))
            End Set
        End Property

        ''' <summary>The outline grown by the circuit offset (world units): the line circuits keep outside of.</summary>
        Public ReadOnly Property OffsetPolygon As Polygon
            Get
                If m_Polygon Is Nothing Then Return Nothing
                Dim offset As Double = If(Floorplan IsNot Nothing, Floorplan.ConvertToWorld(CircuitOffset), m_CircuitOffset)
                If offset <= 0 Then Return m_Polygon.Clone()
                Return m_Polygon.InflatePolygon(offset)
            End Get
        End Property

    End Class

End Namespace
