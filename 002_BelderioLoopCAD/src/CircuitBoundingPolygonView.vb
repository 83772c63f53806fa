' Draws each circuit's perimeter as an extra outline while the drawing is rendered. In the
' per-entity hook that runs before an entity renders, the code checks whether the entity is a
' Circuit. If it is, the code appends a light gray pen style of width 1.0 and then a polygon of
' the circuit's perimeter points to that entity's render list. Every other hook is empty, and no
' entity is filtered out.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Tools

''' <summary>
''' Overlay that outlines every circuit's perimeter polygon in light gray. It hides no entity.
''' </summary>
Public Class CircuitBoundingPolygonView
    Implements IRenderView

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint

    End Sub

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity

    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint

    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
        ' Entities of any other type pass through with nothing added to the render list.
        If TypeOf (entity) Is Circuit Then
            Dim circ As Circuit = entity
            ' The style entry goes into the render list ahead of the polygon it is meant for.
            renderlist.Add(New CADPenStyle(Color.LightGray, 1.0))
            ' The perimeter points are converted with ToPointF because the CADPolygon is built
            ' from that point form.
            renderlist.Add(New CADPolygon(circ.PermimeterPolygon.Points.ToPointF))
        End If
    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Circuit Polygon"
        End Get
    End Property
End Class
