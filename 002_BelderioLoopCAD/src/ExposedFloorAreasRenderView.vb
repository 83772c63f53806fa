' Draws a color-coded overlay of exposed floor areas for each room of a floor plan.
' BeforeRenderDrawing may trigger a document design update when floor areas are missing. It then
' hands each room to RenderExposedFloorAreas, which appends brush styles and filled polygons to
' the render list: a white base, red exposed areas with white holes, and light salmon interior
' floor partitions. Rooms whose exposed space below is a conditioned basement or heated space get
' only the base fill.
Imports System.Drawing
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.EntityComparison
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.HeatLoss

Public Class ExposedFloorAreasRenderView
    Implements IRenderView

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Exposed Floor Areas"
        End Get
    End Property

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
    End Sub

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    ''' <summary>
    ''' Every entity stays visible; this view only adds fills on top.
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
                ' Only the first room's list decides whether a design update runs. Exceptions
                ' raised here are swallowed, and rendering goes on with whatever area data the
                ' rooms hold.
                If fpdrawing.Rooms.Count > 0 Then
                    If fpdrawing.Rooms(0).ExposedFloorAreas Is Nothing And Not fpdrawing.Document.DesignSettings.DrawingOnly Then
                        App.AW.UpdateDocumentDesign()
                    End If
                End If
            Catch
            End Try
            For Each room In fpdrawing.Rooms
                RenderExposedFloorAreas(room, renderlist)
            Next
        End If
    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

    Private Sub RenderExposedFloorAreas(room As Room, entityList2D As EntityList2D)
        If room.ExposedFloorAreas IsNot Nothing Or room.InteriorFloorPartitions.Count > 0 Then
            ' The white gross-area fill is drawn for every room that reaches this point, including
            ' rooms that are skipped by the checks below.
            Dim filledpolygon = New CADFilledPolygon(room.RoomBoundary.GrossAreaPolygon.Points.ToPointF)
            entityList2D.Add(New CADBrushStyle(Color.White))
            entityList2D.Add(filledpolygon)
            ' A room over a conditioned basement or heated space takes this empty branch, so it
            ' keeps only the white base fill.
            If room.ExposedSpaceBelow Is SpaceBelowType.ConditionedBasement Or room.ExposedSpaceBelow Is SpaceBelowType.HeatedSpace Then
            Else
                If room.IsCooled Or room.IsHeated Then
                    ' The Nothing check guards only the exposed-area loop. Interior floor
                    ' partitions are still drawn when that list is absent.
                    If room.ExposedFloorAreas IsNot Nothing Then
                    For Each ExposedFloorArea In room.ExposedFloorAreas
                        entityList2D.Add(New CADBrushStyle(Color.Red))
                        filledpolygon = New CADFilledPolygon(ExposedFloorArea.OuterPolygon.Points.ToPointF)
                        entityList2D.Add(filledpolygon)
                        ' White hole fills drawn after the red outer polygon make the holes appear
                        ' uncovered.
                        entityList2D.Add(New CADBrushStyle(Color.White))
                        For Each Hole In ExposedFloorArea.Holes
                            filledpolygon = New CADFilledPolygon(Hole.Points.ToPointF)
                            entityList2D.Add(filledpolygon)
                        Next
                    Next
                    End If
                    For Each interiorfloorpartition In room.InteriorFloorPartitions
                        entityList2D.Add(New CADBrushStyle(Color.LightSalmon))
                        For Each poly In interiorfloorpartition.Polygons
                            filledpolygon = New CADFilledPolygon(poly.Points.ToPointF)
                            entityList2D.Add(filledpolygon)

                        Next
                    Next
                End If
            End If
        End If
    End Sub
End Class
