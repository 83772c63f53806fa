Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document.DrawingEntities

    ' A plain edge is what bounds snow melt areas (a snow melt edge): the areas on its two sides, whether
    ' it is exposed (an area on one side only), the part facing out, and its line on the drawing.
    Partial Public Class EdgeBase

        ''' <summary>How far to each side of the edge's middle (world units) an area is looked for.</summary>
        Public Const SideProbeDistance As Double = 1.0

        ''' <summary>The area (snow melt area or room) on the left of the edge (walking from its first point to its second), or Nothing.</summary>
        Public ReadOnly Property LeftArea As FloorplanEntity
            Get
                Return AreaOnSide(1)
            End Get
        End Property

        ''' <summary>The area (snow melt area or room) on the right of the edge, or Nothing.</summary>
        Public ReadOnly Property RightArea As FloorplanEntity
            Get
                Return AreaOnSide(-1)
            End Get
        End Property

        ''' <summary>True when an area lies on one side of the edge only (the edge is an outside edge).</summary>
        Public ReadOnly Property IsExposed As Boolean
            Get
                Return (LeftArea Is Nothing) Xor (RightArea Is Nothing)
            End Get
        End Property

        ''' <summary>
        ''' The exposed edge as a line with the outside on its right: the edge's line, reversed when the
        ''' outside is on its left; a line of no length at its first point when the edge is not exposed.
        ''' </summary>
        Public ReadOnly Property ExposedVector As Vector
            Get
                If m_Vector Is Nothing Then Return Nothing
                Dim l = LeftArea, r = RightArea
                If r Is Nothing AndAlso l IsNot Nothing Then Return m_Vector
                If l Is Nothing AndAlso r IsNot Nothing Then Return m_Vector.ReverseVector()
                Return New Vector(m_Vector.Point1, m_Vector.Point1)
            End Get
        End Property

        ''' <summary>Draws the edge's line.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Vector Is Nothing Then Return
            renderList.Add(New CADLine(m_Vector))
        End Sub

        ' The snow melt area, else the room, holding the point SideProbeDistance off the edge's middle
        ' (side 1 left, -1 right).
        Private Function AreaOnSide(ByVal side As Integer) As FloorplanEntity
            If ParentDrawing Is Nothing OrElse m_Vector Is Nothing OrElse m_Vector.Length = 0 Then Return Nothing
            Dim mx = (m_Vector.X1 + m_Vector.X2) / 2, my = (m_Vector.Y1 + m_Vector.Y2) / 2
            Dim nx = -m_Vector.DeltaY / m_Vector.Length, ny = m_Vector.DeltaX / m_Vector.Length
            Dim p As New PointG(mx + side * nx * SideProbeDistance, my + side * ny * SideProbeDistance)
            Dim area As FloorplanEntity = ParentDrawing.SnowMeltAreas.FirstOrDefault(Function(a) a.Polygon IsNot Nothing AndAlso a.Polygon.IsPointInside(p, False))
            If area Is Nothing Then area = ParentDrawing.Rooms.FindRoomAtPoint(p)
            Return area
        End Function

    End Class

End Namespace
