' Two diagnostic render views, compiled only in DEBUG builds. The first takes each room's
' boundary, cuts the radiant panel's circuit obstacles out of it and, when the room has a circuit
' entry, draws the outer outline rotated by the angle of its first edge. The second ignores the
' per-entity hooks and, after painting, builds one enclosing outline around all radiant areas of
' the current floorplan and draws it. Neither view hides entities or uses the before-render hooks.
#If DEBUG Then

Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Units
Imports Belderio.CAD

Public Class TestRoomSubAreasView
    Implements IRenderView

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
    End Sub

    Public Sub AfterRenderDrawing(drawing As Belderio.CAD.Document.CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
    End Sub

    Public Sub AfterRenderEntity(entity As Belderio.CAD.Document.DrawingEntities.CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
        If TypeOf entity Is Room Then
            Dim Room As Room = DirectCast(entity, Room)
            Dim actualArea As Polygon = Room.RoomBoundary.Polygon
            ' The room boundary becomes the outer polygon, and the panel's circuit obstacles
            ' become its holes.
            Dim gp As New GeneralPolygon(actualArea, Room.FloorRadiantPanel.GetCircuitObstacles)


            ' Holes are cropped against the outer polygon before anything is rotated or drawn.
            gp.CropHoles()

            If Room.CircuitEntry IsNot Nothing Then
                Dim Circuit As Belderio.CAD.Document.CircuitEntry = Room.CircuitEntry
                Dim vectorThru As Vector = Circuit.Vector

                ' The whole shape turns about the drawing origin, not about the room, so the drawn
                ' outline generally lands away from the room unless that angle is zero.
                gp = gp.Rotate(PointG.Origin, gp.OuterPolygon.EdgeVectors(0).AngleRadians)
                Dim pnt As PointG = gp.OuterPolygon.Points.LowestLeftMostPoint
                renderlist.Add(New Belderio.CAD.Rendering.Entities2D.CADPolygon(gp.OuterPolygon.Points.ToPointF()))

            End If
        End If

    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

    Public Sub BeforeRenderDrawing(drawing As Belderio.CAD.Document.CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
    End Sub

    Public Sub BeforeRenderEntity(entity As Belderio.CAD.Document.DrawingEntities.CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Test Room Sub Areas"
        End Get
    End Property
End Class

Public Class TestExteriorWallRenderView
    Implements IRenderView

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
        ' Each radiant area is inflated by 12 before its edges are collected, and the resulting
        ' outline is later shrunk by 6, so it ends up outside the original areas rather than on
        ' their edges.
        Dim radiantPolygons As New PolygonCollection
        ' This reads from the application's current floorplan, not from the drawing being
        ' rendered.
        Dim radiantEntities As EntityCollection = App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByInterface(GetType(IRadiantArea))
        For Each irad As IRadiantArea In radiantEntities
            radiantPolygons.Add(irad.Polygon.InflatePolygon(12))
        Next
        Dim edges As VectorCollection = radiantPolygons.EdgeVectors
        ' SplitVectors acts on the same collection that GenerateBoundingPolygon reads next, so
        ' these two calls must stay in this order.
        edges.SplitVectors()
        Dim boundaryPolygon As Polygon = edges.GenerateBoundingPolygon
        ' When no bounding polygon can be formed from the edges, nothing is drawn.
        If boundaryPolygon IsNot Nothing Then
            boundaryPolygon = boundaryPolygon.ShrinkPolygon(6)
            ' This draws through the renderer passed in, not through a screen renderer like the
            ' legends in the other views.
            renderer.DrawPolygon(boundaryPolygon)
        End If

    End Sub

    Public Sub AfterRenderDrawing(drawing As Belderio.CAD.Document.CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
    End Sub

    Public Sub AfterRenderEntity(entity As Belderio.CAD.Document.DrawingEntities.CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub BeforeRenderDrawing(drawing As Belderio.CAD.Document.CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
    End Sub

    Public Sub BeforeRenderEntity(entity As Belderio.CAD.Document.DrawingEntities.CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Show Circuit Areas - Debug Only"
        End Get
    End Property
End Class
#End If
