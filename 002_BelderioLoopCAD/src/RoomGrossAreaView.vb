' Outlines each room's gross-area polygon on top of the rendered floorplan. All the work happens
' in the after-drawing hook, which walks every room entity in the drawing and adds a pen style
' followed by the polygon outline to the render list. The other hooks do nothing, and every entity
' stays visible.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Units
Imports Belderio.CAD
Imports Belderio.HeatLoss

Public Class RoomGrossAreaView
    Implements IRenderView

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
    End Sub

    Public Sub AfterRenderDrawing(drawing As Belderio.CAD.Document.CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
        Dim entities As EntityCollection = drawing.Entities.EntitiesByType(GetType(Document.DrawingEntities.Room))
        For Each currentRoom As Room In entities
            ' Rooms without a gross-area polygon are skipped entirely, with no pen style added for
            ' them.
            If currentRoom.RoomBoundary.GrossAreaPolygon IsNot Nothing Then
                ' Selected rooms get a magenta pen so they stand apart from the red used for all
                ' other rooms.
                If App.AW.CurrentDocument.SelectedObjects.Contains(currentRoom) Then
                    renderlist.Add(New CADPenStyle(Color.Magenta, 3))
                Else
                    renderlist.Add(New CADPenStyle(Color.Red, 3))
                End If
                Dim gaPolygon As Polygon = currentRoom.RoomBoundary.GrossAreaPolygon
                ' The sign of AreaSigned follows the polygon's winding direction, so polygons
                ' wound one way get a thicker green-yellow pen. Because that pen is added after
                ' the magenta or red one, it is the last style before the outline.
                Dim area As Double = gaPolygon.AreaSigned
                If area > 0 Then
                    renderlist.Add(New CADPenStyle(Color.GreenYellow, 8))
                End If
                ' Render Rooms Gross Area
                renderlist.Add(New Belderio.CAD.Rendering.Entities2D.CADPolygon(currentRoom.RoomBoundary.GrossAreaPolygon.Points.ToPointF))
            End If
        Next

    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Room Gross Area"
        End Get
    End Property
End Class
