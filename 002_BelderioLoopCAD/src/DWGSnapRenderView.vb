' Draws the current viewport's background DWG snap points and snap vectors in magenta on top of
' each finished paint, so the snap targets can be seen. All other hooks of the render-view
' interface are left empty. Every entity is reported as visible.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering

Public Class DWGSnapRenderView
    Implements Belderio.CAD.Application.IRenderView

    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint

        ' draw DWG snap objects 

        Dim pointList = App.AW.CurrentDrawingViewport.BackgroundDWG.DWGSnapPoints

        renderer.SetPen(Color.Magenta, 2)

        ' Half the side of each snap marker, in the renderer's coordinates. A point at (10, 5)
        ' gives a 1 by 1 square whose corner is at (9.5, 4.5).
        Dim r = 0.5

        For Each p In pointList
            renderer.DrawRectangle(p.X - r, p.Y - r, r * 2, r * 2)
        Next


        ' The vector list may be Nothing, and then the check below skips drawing vectors
        ' altogether.
        Dim vl = App.AW.CurrentDrawingViewport.BackgroundDWG.DWGSnapVectors


        ' display snap vectors

        If vl IsNot Nothing Then

            renderer.SetPen(Color.Magenta, 2)

            For Each v In vl
                Dim v1 = v.Clone
                renderer.DrawLine(v1.Point1.ToPointF, v1.Point2.ToPointF)

            Next


        End If

    End Sub

    Public Sub AfterRenderDrawing(drawing As Document.CADDrawing, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderDrawing

    End Sub

    Public Sub AfterRenderEntity(entity As Document.DrawingEntities.CADEntity, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity


    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing

    End Sub

    ''' <summary>
    ''' Returning True for every entity means this view never hides anything.
    ''' </summary>
    Public Function IsEntityVisible(entity As Document.DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub BeforeRenderEntity(entity As DrawingEntities.CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity

    End Sub

    ''' <summary>
    ''' Only reachable through the interface, as the label under which this view is listed.
    ''' </summary>
    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "DWG Snap Objects"
        End Get
    End Property
End Class
