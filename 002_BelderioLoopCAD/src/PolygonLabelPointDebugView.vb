' Draws a red debug marker and caption at the label point of each Room's polygon, as an extra
' render view. Only the after-drawing hook adds anything to the render list; the other hooks do
' nothing, and every entity is reported visible.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Public Class PolygonLabelPointDebugView
    Implements IRenderView


    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint

    End Sub

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

        ' Only Room entities are returned here, which is why the DirectCast below cannot meet
        ' another type.
        Dim cLabels = drawing.Entities.EntitiesByType(GetType(Room))

        For Each ent In cLabels
            Dim oLbl = DirectCast(ent, Room)
            ' The red pen and brush are added again for each room, just ahead of that room's text
            ' and circle.
            renderlist.Add(New CADPenStyle(Color.Red, 3))
            renderlist.Add(New CADBrushStyle(Color.Red))
            ' One converted point is shared so the caption and the circle sit at the same spot.
            Dim pt = oLbl.Polygon.LabelPoint.ToPointF()
            renderlist.Add(New CADText(pt, "Label Point", 12, ContentAlignment.TopLeft, "ARIAL", FontStyle.Regular))
            ' A radius of 1 keeps the marker a dot at the exact label point.
            renderlist.Add(New CADCircle(pt, 1))
        Next


    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity

    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity

    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        ' Returning True means this view never hides an entity.
        Return True
    End Function

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Polygon Label Point"
        End Get
    End Property
End Class
