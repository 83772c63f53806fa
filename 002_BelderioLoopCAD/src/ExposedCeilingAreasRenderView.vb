' Draws a color-coded overlay of exposed ceiling areas for each room of a floor plan. Before the
' drawing renders, BeforeRenderDrawing may trigger a document design update so the areas exist. It
' then passes every room to RenderExposedCeilingAreas, which appends brush styles and filled
' polygons to the render list. Each brush style comes before the polygons it colors: white for the
' room base, red for exposed areas, white again for their holes, and light salmon for interior
' ceiling partitions. The other interface hooks do nothing.
Imports System.Drawing
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.EntityComparison
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Units

Public Class ExposedCeilingAreasRenderView
    Implements IRenderView

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Exposed Ceiling Areas"
        End Get
    End Property

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
    End Sub

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    ''' <summary>
    ''' Returns True for every entity, so the view hides nothing and only adds its overlay.
    ''' </summary>
    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
        If TypeOf drawing Is FloorplanDrawing Then
            Dim fpdrawing = CType(drawing, FloorplanDrawing)
            Try
                ' Only the first room is checked. A Nothing list there triggers a design update
                ' unless the document is drawing-only. Any exception from the check or the update
                ' is discarded, and the rooms are still drawn.
                If fpdrawing.Rooms.Count > 0 Then
                    If fpdrawing.Rooms(0).ExposedCeilingAreas Is Nothing And Not fpdrawing.Document.DesignSettings.DrawingOnly Then
                        App.AW.UpdateDocumentDesign()
                    End If
                End If
            Catch
            End Try
            For Each room In fpdrawing.Rooms
                RenderExposedCeilingAreas(room, renderlist)
            Next
        End If
    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

    Private Sub RenderExposedCeilingAreas(room As Room, entityList2D As EntityList2D)
        ' Rooms with neither exposed areas nor interior partitions get no fill at all. Otherwise
        ' the gross area polygon is first filled white as a base.
        If room.ExposedCeilingAreas IsNot Nothing Or room.InteriorCeilingPartitions.Count > 0 Then
            Dim filledpolygon = New CADFilledPolygon(room.RoomBoundary.GrossAreaPolygon.Points.ToPointF)
            entityList2D.Add(New CADBrushStyle(Color.White))
            entityList2D.Add(filledpolygon)
            ' Rooms that are neither heated nor cooled keep only the white base, with no red or
            ' salmon polygons.
            If room.IsCooled Or room.IsHeated Then
                If room.GrossExposedCeilingArea > UnitArea.Zero Then
                    For Each ExposedCeilingArea In room.ExposedCeilingAreas
                        entityList2D.Add(New CADBrushStyle(Color.Red))
                        filledpolygon = New CADFilledPolygon(ExposedCeilingArea.OuterPolygon.Points.ToPointF)
                        entityList2D.Add(filledpolygon)
                        ' Holes are filled white after their red outer polygon, so they read as
                        ' gaps in the exposed area.
                        entityList2D.Add(New CADBrushStyle(Color.White))
                        For Each Hole In ExposedCeilingArea.Holes
                            filledpolygon = New CADFilledPolygon(Hole.Points.ToPointF)
                            entityList2D.Add(filledpolygon)
                        Next
                    Next
                End If
                For Each interiorCeilingpartition In room.InteriorCeilingPartitions
                    entityList2D.Add(New CADBrushStyle(Color.LightSalmon))
                    For Each poly In interiorCeilingpartition.Polygons
                        filledpolygon = New CADFilledPolygon(poly.Points.ToPointF)
                        entityList2D.Add(filledpolygon)
                    Next
                Next
            End If
        End If
    End Sub
End Class
