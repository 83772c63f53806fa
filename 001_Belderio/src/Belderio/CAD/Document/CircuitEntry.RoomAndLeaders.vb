Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ' What the circuit editors ask of a circuit entry: a point in its room, its loop polygon, its
    ' room found again, and its leaders moved below or into the floor.
    Partial Public Class CircuitEntry

        ''' <summary>How far from the entry line the point inside the room is taken (world units).</summary>
        Private Const InsideOffset As Double = 2.0

        ''' <summary>
        ''' A point a little inside the room from the middle of the entry line: on whichever side of
        ''' the line a room of the floorplan lies (the middle of the line when neither does).
        ''' </summary>
        Public Function SafePointInRoom() As PointG
            If m_Vector Is Nothing Then Return Nothing
            Dim mid = m_Vector.GetMidPoint()
            If Floorplan Is Nothing OrElse m_Vector.IsZeroLength Then Return mid
            Dim a = m_Vector.AngleRadians
            For Each side In {1, -1}
                Dim p As New PointG(mid.X + side * InsideOffset * Math.Cos(a + Math.PI / 2), mid.Y + side * InsideOffset * Math.Sin(a + Math.PI / 2))
                If Floorplan.Rooms.FindRoomAtPoint(p) IsNot Nothing Then Return p
            Next
            Return mid
        End Function

        ''' <summary>
        ''' Where the entry's circuits are laid out: its room's outline shrunk by the layout's offset
        ''' from walls, with the room's circuit obstacles as holes; Nothing without a room.
        ''' </summary>
        Public Function GetLoopPolygon() As GeneralPolygon
            If m_Room Is Nothing OrElse m_Room.Polygon Is Nothing Then Return Nothing
            Dim outline As Polygon = m_Room.Polygon.Clone()
            Dim settings = m_Room.LayoutSettings
            If settings IsNot Nothing AndAlso settings.OffsetFromWalls IsNot Nothing Then
                Dim offset = settings.OffsetFromWalls.ConvertTo(Units.UnitLength.Inches)
                If offset > 0 Then outline = outline.ShrinkPolygon(offset)
            End If
            Dim rm = TryCast(m_Room, Room)
            If rm Is Nothing OrElse rm.FloorRadiantPanel Is Nothing Then Return New GeneralPolygon(outline, New PolygonCollection)
            Return New GeneralPolygon(outline, rm.FloorRadiantPanel.GetCircuitObstacles())
        End Function

        ''' <summary>Finds the entry's room (or circuit area) again, on its own floorplan or the one given (for an entry not yet on a drawing).</summary>
        Public Sub UpdatePolygons(Optional ByVal floorplan As FloorplanDrawing = Nothing)
            Dim fp = If(floorplan, Me.Floorplan)
            If fp Is Nothing OrElse m_Vector Is Nothing Then Exit Sub
            m_Room = FindCircuitArea(fp, m_Vector.GetMidPoint())
        End Sub

        ''' <summary>Puts the leaders of the entry's circuits (their runs outside the room) below the floor.</summary>
        Public Sub MoveLeadersBelowFloor()
            SetLeaderDepth(-1)
        End Sub

        ''' <summary>Puts the leaders of the entry's circuits back into the floor.</summary>
        Public Sub MoveLeadersInFloor()
            SetLeaderDepth(0)
        End Sub

        ' Gives the points of each circuit that lie outside the entry's room the depth.
        Private Sub SetLeaderDepth(ByVal depth As Double)
            If m_Room Is Nothing OrElse m_Room.Polygon Is Nothing Then Exit Sub
            For Each c In GetAttachedCircuits()
                If c.Polyline Is Nothing Then Continue For
                c.OpenForWrite()
                For Each p In c.Polyline.Points
                    If Not m_Room.Polygon.IsPointInside(p) Then p.D = depth
                Next
                c.Regen()
            Next
        End Sub

    End Class

End Namespace
