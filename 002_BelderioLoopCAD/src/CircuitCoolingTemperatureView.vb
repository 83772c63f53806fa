' Draws circuits in a cooling temperature view by replacing each circuit's render list with its
' own drawing, one segment at a time. Radiant cooling circuits get a colour that changes along
' their run of fillet objects. Every other circuit with a manifold is drawn light grey, and
' circuits without a manifold are left as they are. Only AfterRenderEntity does any work: the
' other IRenderView hooks are empty or return at once, and IsEntityVisible keeps every entity
' shown.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Library
Imports System.Drawing

Public Class CircuitCoolingTemperatureView
    Implements CAD.Application.IRenderView

    ''' <summary>
    ''' Returns this view's display name
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Cooling Circuit Temperature"
        End Get
    End Property

    ''' <summary>
    ''' Renders a radiant cooling circuit as a colour gradient along its length, other circuits in grey.
    ''' </summary>
    ''' <param name="entity">Individual CADEntity</param>
    ''' <param name="renderlist">2DEntityList</param>
    Public Sub AfterRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity
        Dim circuit = TryCast(entity, Circuit)
        ' Entities that are not circuits pass through untouched.
        If circuit Is Nothing Then Return

        Dim clr As Color
        ' A circuit without a manifold returns before Clear, so its list keeps whatever it already
        ' held.
        If circuit.Manifold Is Nothing Then Return

        If circuit.IsRadiantCooling Then
            ' Clear drops everything already in the list for this circuit, so only the pen styles
            ' and segments added below are drawn.
            renderlist.Clear()
            Dim pct = 0.0
            Dim ii As Integer = 0
            For Each fpts In circuit.Polyline.FilletObjects

                ' pct is the segment's position along the circuit, running from 0 for the first
                ' segment to (n-1)/n for the last, so it never reaches 1.
                pct = ii / circuit.Polyline.FilletObjects.Count
                clr = Color.FromArgb(255, CInt(255 * pct), 0, CInt(255 * (1 - pct)))
                ' Segments in the first half (ii < n/2) are redrawn blue, lightened by pct/2,
                ' which is below a quarter. The rest keep the red-to-blue mix computed above,
                ' whose red rises and blue falls as pct grows. With 4 segments, ii 0 and 1 are
                ' blue lightened by 0 and 0.125, ii 2 is (128,0,128) and ii 3 is (191,0,64).
                If ii < circuit.Polyline.FilletObjects.Count / 2 Then
                    clr = System.Drawing.Color.Blue
                    clr = HLSColor.LightenColor(clr, pct / 2)
                    ' Each segment gets its own width-4 pen style, added just before its geometry.
                    renderlist.Add(New CAD.Rendering.Entities2D.CADPenStyle(clr, 4))
                Else
                    renderlist.Add(New CAD.Rendering.Entities2D.CADPenStyle(clr, 4))
                End If
                ' Select Case True takes the first case whose type test holds. A fillet object
                ' that is neither an arc nor a vector adds no geometry, although its pen style is
                ' already in the list.
                Select Case True
                    Case TypeOf fpts Is CAD.Geometry.Arc
                        Dim v = CType(fpts, CAD.Geometry.Arc)
                        ' Arc angles are held in degrees and converted to radians by /180*π, so a
                        ' 90° sweep becomes π/2.
                        renderlist.Add(New CAD.Rendering.Entities2D.CADArc(v.Center.ToPointF, v.Radius, v.startangle / 180 * Math.PI, v.SweepAngleDegrees / 180 * Math.PI))
                    Case TypeOf fpts Is CAD.Geometry.Vector
                        Dim v = CType(fpts, CAD.Geometry.Vector)
                        renderlist.Add(New CAD.Rendering.Entities2D.CADLine(v.X1, v.Y1, v.X2, v.Y2))
                End Select
                ii += 1
            Next
        Else

            ' Circuits that are not radiant cooling get the same clear-and-redraw, but with a
            ' fixed light grey width-4 pen for each segment.
            renderlist.Clear()
            Dim ii As Integer = 0
            For Each fpts In circuit.Polyline.FilletObjects

                clr = System.Drawing.Color.LightGray
                renderlist.Add(New CAD.Rendering.Entities2D.CADPenStyle(clr, 4))
                Select Case True
                    Case TypeOf fpts Is CAD.Geometry.Arc
                        Dim v = CType(fpts, CAD.Geometry.Arc)
                        renderlist.Add(New CAD.Rendering.Entities2D.CADArc(v.Center.ToPointF, v.Radius, v.startangle / 180 * Math.PI, v.SweepAngleDegrees / 180 * Math.PI))
                    Case TypeOf fpts Is CAD.Geometry.Vector
                        Dim v = CType(fpts, CAD.Geometry.Vector)
                        renderlist.Add(New CAD.Rendering.Entities2D.CADLine(v.X1, v.Y1, v.X2, v.Y2))
                End Select
                ii += 1
            Next
        End If
    End Sub

    Public Sub BeforeRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As Rendering.EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

    Public Sub AfterRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderDrawing
    End Sub

    Public Sub BeforeRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As Rendering.EntityList2D) Implements IRenderView.BeforeRenderDrawing
        Return
    End Sub
    ''' <summary>
    ''' Determines whether the Entity is visible or not
    ''' </summary>
    ''' <param name="entity">Individual CADEntity</param>
    ''' <returns></returns>
    Public Function IsEntityVisible(entity As CAD.Document.DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function


    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint
    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint
        Return
    End Sub

End Class
