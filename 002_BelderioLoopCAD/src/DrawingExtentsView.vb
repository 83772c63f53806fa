' Outlines the drawing's extents as an overlay. After the drawing renders, it appends a
' translucent red rectangle around the bounding box of the drawing's cached 2D list. When the
' background settings define maximum extents, it also appends a translucent green polygon along
' them. The other hooks are empty and every entity stays visible.
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document

Public Class DrawingExtentsView
    Implements Belderio.CAD.Application.IRenderView

    Public ReadOnly Property Name As String Implements Belderio.CAD.Application.IRenderView.Name
        Get
            Return "Drawing Extents"
        End Get
    End Property

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements Belderio.CAD.Application.IRenderView.BeforeRenderEntity

    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements Belderio.CAD.Application.IRenderView.AfterRenderEntity

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements Belderio.CAD.Application.IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements Belderio.CAD.Application.IRenderView.AfterRenderDrawing
        Dim ext As RectangleF = drawing.CachedList2D.BoundingRectangle
        ' Each pen style is added just before its polygon so it applies to that outline. Alpha 80
        ' makes the red outline more transparent than the green one at 128; both are 5 wide.
        renderlist.Add(New CADPenStyle(Color.FromArgb(80, Color.Red), 5))
        renderlist.Add(New CADPolygon(ext))

        ' MaxExtents is optional; with none set, only the red box is drawn.
        If drawing.BackgroundSettings.MaxExtents IsNot Nothing Then
            renderlist.Add(New CADPenStyle(Color.FromArgb(128, Color.Green), 5))
            renderlist.Add(New CADPolygon(drawing.BackgroundSettings.MaxExtents.Polygon.Points.ToPointF))
        End If
    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements Belderio.CAD.Application.IRenderView.BeforePaint
    End Sub

    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements Belderio.CAD.Application.IRenderView.AfterPaint
    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements Belderio.CAD.Application.IRenderView.IsEntityVisible
        Return True
    End Function


End Class
