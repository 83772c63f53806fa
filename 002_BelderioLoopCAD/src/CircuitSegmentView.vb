' Adds markers for the segments of each circuit after that circuit renders. Each covered segment's
' polyline is drawn in gray with a width 1.0 pen. Every segment also gets a filled square of
' extent 1.0 at the first point of its polyline. All other hooks do nothing, and every entity
' stays visible.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Tools

Public Class CircuitSegmentView
    Implements IRenderView

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint

    End Sub

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing

    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
        If TypeOf (entity) Is Circuit Then
            Dim circ As Circuit = entity
            If circ.Segments IsNot Nothing Then
                For Each seg As CircuitSegment In circ.Segments
                    ' Uncovered segments get no polyline and no new pen style.
                    If seg.IsCovered Then
                        renderlist.Add(New CADPenStyle(Color.Gray, 1.0))
                        renderlist.Add(New CADPolyline(seg.Polyline.Points.ToPointF))
                    End If

                    ' No style is added before this square, so it uses whatever brush and pen
                    ' entries come earlier in the list.
                    renderlist.Add(New CADFilledPolygon(seg.Polyline.Points.FirstPoint.SurroundingSquare(1.0).Points.ToPointF))
                Next
            End If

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
            Return "Circuit Segments"
        End Get
    End Property
End Class
