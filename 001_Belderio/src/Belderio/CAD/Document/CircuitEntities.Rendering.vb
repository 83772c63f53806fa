Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Namespace Belderio.CAD.Document.DrawingEntities

    ' How an entity's colour is greyed while its layer is disabled, and how room objects (circuit
    ' reserves ...) are drawn.
    Partial Public Class CADEntity

        ''' <summary>
        ''' The colour faded toward white by the layer's fade factor while the document's layer of
        ''' that ID is disabled (as a step leaves a layer it shows greyed); the colour itself
        ''' otherwise.
        ''' </summary>
        Protected Function LayerColor(ByVal layerID As String, ByVal color As Color) As Color
            If ParentDrawing Is Nothing Then Return color
            Dim layer = ParentDrawing.Layers.FirstOrDefault(Function(l) String.Equals(l.ID, layerID, StringComparison.OrdinalIgnoreCase))
            If layer Is Nothing OrElse layer.Enabled Then Return color
            Dim f = layer.DisabledFadeFactor
            Dim fade = Function(c As Byte) CInt(255 - (255 - c) * f)
            Return Color.FromArgb(color.A, fade(color.R), fade(color.G), fade(color.B))
        End Function

    End Class

    Partial Public Class RoomObject

        ''' <summary>Draws the object's outline: dashed for a circuit reserve, solid otherwise.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If Polygon Is Nothing OrElse Polygon.Points.Count < 2 Then Return
            Dim dash = If(ObjectType = RoomObjectType.CircuitReserve, Drawing2D.DashStyle.Dash, Drawing2D.DashStyle.Solid)
            renderList.Add(New CADPenStyle(LayerColor(LayerIDs.BUILDING, Color.DimGray), 1, dash))
            renderList.Add(New CADPolygon(ToPointsF(Polygon.Points)))
            renderList.Add(New CADPenStyle(Color.Black))
        End Sub

    End Class

End Namespace

Namespace Belderio.CAD.Document

    Partial Public Class CircuitArea

        ''' <summary>Draws the area's outline as a dashed orange line.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Polygon Is Nothing OrElse m_Polygon.Points.Count < 2 Then Return
            renderList.Add(New CADPenStyle(LayerColor(LayerIDs.RADIANT, Color.DarkOrange), 2, Drawing2D.DashStyle.Dash))
            renderList.Add(New CADPolygon(ToPointsF(m_Polygon.Points)))
            renderList.Add(New CADPenStyle(Color.Black))
        End Sub

    End Class

    Partial Public Class CircuitEntry

        ''' <summary>
        ''' Draws the entry: its line with a box 2 around it, and an arrow 14 long from the line's
        ''' middle pointing into the room (the line's angle less 90 degrees) with a tip of 4.
        ''' </summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Vector Is Nothing OrElse m_Vector.IsZeroLength Then Return
            renderList.Add(New CADPenStyle(LayerColor(LayerIDs.RADIANT_CIRCUITENTRY, Color.DarkGreen), 2))
            renderList.Add(New CADLine(m_Vector))
            renderList.Add(New CADPolygon(ToPointsF(m_Vector.BoundingPolygon(2).Points)))
            Dim mid = m_Vector.GetMidPoint()
            Dim arrow As New Vector(mid, mid.OffsetPolar(14, m_Vector.AngleRadians - Math.PI / 2))
            renderList.Add(New CADLine(arrow))
            renderList.Add(New CADPolygon(ToPointsF(arrow.Point2.TipTrianglePoints(4, arrow.AngleRadians))))
            renderList.Add(New CADPenStyle(Color.Black))
        End Sub

    End Class

End Namespace
