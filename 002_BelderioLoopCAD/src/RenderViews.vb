' Two render views that plug into drawing through the IRenderView hooks called before and after
' each entity, each drawing and each paint. BackgroundOnlyView marks every entity invisible and
' empties the shared render list after each entity and after the drawing. AirGrillConnectionView
' leaves all entities visible and, before a supply air grill renders, adds a red dashed arc to its
' linked return air grill. Hooks with empty bodies change nothing.
Imports Belderio.CAD.Rendering

''' <summary>
''' This view will be shown when printing for homeowner. It displays the background drawing and hides all else
''' </summary>
''' <remarks></remarks>
Public Class BackgroundOnlyView
    Implements CAD.Application.IRenderView

    ''' <summary>
    ''' Private, but still reachable through the IRenderView interface it implements.
    ''' </summary>
    Private ReadOnly Property Name() As String Implements CAD.Application.IRenderView.Name
        Get
            Return "Background Only"
        End Get
    End Property

    Public Sub BeforeRenderEntity(ByVal entity As CAD.Document.DrawingEntities.CADEntity, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderEntity

    End Sub

    Public Sub AfterRenderEntity(ByVal entity As CAD.Document.DrawingEntities.CADEntity, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.AfterRenderEntity

        ' Empties the render list once an entity has been processed, so nothing added for that
        ' entity stays in it.
        renderlist.Clear()
    End Sub

    Public Sub AfterRenderDrawing(ByVal drawing As CAD.Document.CADDrawing, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.AfterRenderDrawing
        ' A final clear after the whole drawing leaves the render list empty.
        renderlist.Clear()
    End Sub

    Public Sub BeforeRenderDrawing(ByVal drawing As CAD.Document.CADDrawing, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub BeforePaint(ByVal renderer As CAD.ViewRenderer) Implements CAD.Application.IRenderView.BeforePaint

    End Sub

    Public Sub AfterPaint(ByVal renderer As CAD.ViewRenderer) Implements CAD.Application.IRenderView.AfterPaint

    End Sub

    ''' <summary>
    ''' Reports every entity as not visible.
    ''' </summary>
    Public Function IsEntityVisible(ByVal entity As CAD.Document.DrawingEntities.CADEntity) Implements CAD.Application.IRenderView.IsEntityVisible
        Return False
    End Function
End Class

''' <summary>
''' Adds an arc between each supply air grill and its linked return air grill on top of the normal
''' drawing.
''' </summary>
Public Class AirGrillConnectionView
    Implements CAD.Application.IRenderView

#Region " IRenderView "

    Private ReadOnly Property Name() As String Implements CAD.Application.IRenderView.Name
        Get
            Return "Air Grill Connection"
        End Get
    End Property

    Public Sub BeforeRenderEntity(ByVal entity As CAD.Document.DrawingEntities.CADEntity, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderEntity
        ' Only supply air grills with a linked return grill get an arc. Every other entity passes
        ' through unchanged.
        If TypeOf entity Is CAD.Document.SupplyAirGrill Then
            Dim grill As CAD.Document.SupplyAirGrill = entity
            If grill.ReturnAirGrill IsNot Nothing Then
                Dim arc As New CAD.Geometry.Arc
                ' The vector runs from the supply grill's point to the return grill's point. Its
                ' ends are the arc's start and end.
                Dim vect As New CAD.Geometry.Vector(grill.Point.Clone, grill.ReturnAirGrill.Point.Clone)
                Dim center As CAD.Geometry.PointG = vect.GetMidPoint
                ' The arc's middle point is 12 units from the midpoint, perpendicular to the grill
                ' line. For grills at (0,0) and (100,0) it lies 12 units from (50,0) at angle π/2.
                Dim val As Double = 12
                Dim angle As Double = vect.AngleRadians + Math.PI / 2
                Dim pt As CAD.Geometry.PointG = center.OffsetPolar(val, angle)
                arc.Initialize3Points(vect.Point1, pt, vect.Point2)
                ' The pen entry is added before the arc, so it comes ahead of the arc in the
                ' render list.
                renderlist.Add(New CAD.Rendering.Entities2D.CADPenStyle(Color.Red, 3, Drawing2D.DashStyle.Dash))
                ' Arc angles are in degrees and are converted to radians by dividing by 180 and
                ' multiplying by π. For example, 90 becomes π/2.
                renderlist.Add(New CAD.Rendering.Entities2D.CADArc(arc.Center.ToPointF, arc.Radius, arc.startangle / 180 * Math.PI, arc.SweepAngleDegrees / 180 * Math.PI))
            End If
        End If
    End Sub

    Public Sub AfterRenderEntity(ByVal entity As CAD.Document.DrawingEntities.CADEntity, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.AfterRenderEntity

    End Sub

    Public Sub AfterRenderDrawing(ByVal drawing As CAD.Document.CADDrawing, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.AfterRenderDrawing

    End Sub

    Public Sub BeforeRenderDrawing(ByVal drawing As CAD.Document.CADDrawing, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub BeforePaint(ByVal renderer As CAD.ViewRenderer) Implements CAD.Application.IRenderView.BeforePaint

    End Sub

    Public Sub AfterPaint(ByVal renderer As CAD.ViewRenderer) Implements CAD.Application.IRenderView.AfterPaint

    End Sub

    ''' <summary>
    ''' Returns True so every entity still renders normally.
    ''' </summary>
    Public Function IsEntityVisible(ByVal entity As CAD.Document.DrawingEntities.CADEntity) Implements CAD.Application.IRenderView.IsEntityVisible
        Return True
    End Function

#End Region

End Class
