' Reports a room object's covered floor area, converting its outline's world area through the
' floorplan when there is one.
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class RoomObject

        ''' <summary>The floor area the obstacle covers (zero with no outline).</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                If m_Polygon Is Nothing Then Return UnitArea.Zero
                If Floorplan IsNot Nothing Then Return Floorplan.ConvertAreaFromWorld(m_Polygon.Area)
                ' Without a floorplan, world units count as inches: an outline of 144 units² gives
                ' 144 in².
                Return m_Polygon.Area * UnitArea.Inches2
            End Get
        End Property

    End Class

End Namespace
