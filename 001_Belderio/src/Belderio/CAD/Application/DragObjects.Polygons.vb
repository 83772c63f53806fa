Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering

Namespace Belderio.CAD.Rendering

    ''' <summary>How a shape is drawn: its outline only, or filled.</summary>
    Public Enum RenderMode
        ''' <summary>The outline only.</summary>
        Wireframe
        ''' <summary>Filled with the colour.</summary>
        Filled
    End Enum

End Namespace

Namespace Belderio.CAD.Application

    ''' <summary>A polygon drawn while dragging: its outline, or filled, in one colour.</summary>
    Public Class DragPolygon
        Inherits DragObjectBase

        Public Sub New(ByVal polygon As Polygon, ByVal mode As RenderMode, ByVal color As Color)
            Me.Polygon = polygon
            Me.Mode = mode
            Me.Color = color
        End Sub

        Public Property Polygon As Polygon
        Public Property Mode As RenderMode
        Public Property Color As Color

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            If Polygon Is Nothing Then Exit Sub
            If Mode = RenderMode.Filled Then
                renderer.SetFillColor(Color)
                renderer.FillPolygon(Polygon)
            Else
                renderer.SetPen(Color, 1)
                renderer.DrawPolygon(Polygon)
            End If
        End Sub

        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            If Polygon IsNot Nothing Then Polygon.Translate(dx, dy)
        End Sub
    End Class

    ' Adding an entity's drawing or a rectangle to the shapes drawn while dragging.
    Partial Public Class DragObjectsCollection

        ''' <summary>Adds an entity's whole 2D drawing (as AddFullEntities).</summary>
        Public Overloads Sub Add(ByVal list As EntityList2D)
            AddFullEntities(list)
        End Sub

        ''' <summary>Adds a rectangle drawn as mode says (outline or filled) in color.</summary>
        Public Overloads Sub Add(ByVal rectangle As RectangleG, ByVal mode As RenderMode, ByVal color As Color)
            If rectangle Is Nothing Then Exit Sub
            Add(New DragPolygon(rectangle.Polygon, mode, color))
        End Sub

    End Class

End Namespace
