' Outlines the loop area of each entity implementing IRadiantArea after that entity renders. A
' green pen of width 1.0 draws the outer polygon and then every hole as closed polygons. The other
' render hooks add nothing, and every entity is reported visible.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Tools

Public Class CircuitLayoutPolygonsView
    Implements IRenderView

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint

    End Sub

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
        ' Runs after the entity's own geometry, so the outlines are drawn on top of it.
        If TypeOf (entity) Is IRadiantArea Then
            Dim iradiantElement As IRadiantArea = entity
            Dim poly As GeneralPolygon = iradiantElement.LoopArea
            renderlist.Add(New CADPenStyle(Color.Green, 1.0))
            renderlist.Add(New CADPolygon(poly.OuterPolygon.Points.ToPointF))

            ' The holes are outlined with the same green pen set above, because no style entry
            ' comes between them.
            For Each holepoly As Polygon In poly.Holes
                renderlist.Add(New CADPolygon(holepoly.Points.ToPointF))
            Next
        End If
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity

    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Circuit Layout Areas"
        End Get
    End Property
End Class
