' Defines a render view that redraws each manifold-connected circuit along its filleted path.
' Heating circuits are shaded by position along the loop, and other circuits are drawn light grey.
' Within AfterRenderEntity, the renderlist is cleared and refilled with one pen style per path
' object, followed by an arc or line for that object, so colours can change segment by segment.
' All other IRenderView hooks are empty, and every entity stays visible. The view's name changes
' when cooling is enabled in the current document.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Library

Public Class CircuitTemperatureView
    Implements IRenderView


    ''' <summary>
    ''' Any exception while reading the current document's cooling flag is swallowed, and the plain
    ''' "Circuit Temperature" name is used instead.
    ''' </summary>
    Private ReadOnly Property IRenderView_Name() As String Implements IRenderView.Name
        Get
            Try
                If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                    Return "Heating Circuit Temperature"
                End If
            Catch ex As Exception
            End Try

            Return "Circuit Temperature"

        End Get
    End Property

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
    End Sub
    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity

        If TypeOf entity Is Circuit Then
            Dim currentcircuit As Circuit = CType(entity, Circuit)
            ' Circuits without a manifold are left as the normal rendering produced them.
            If currentcircuit.Manifold Is Nothing Then Exit Sub

            If currentcircuit.IsRadiantHeating Then

                ' Discards the list's existing contents, so only the pens and segments added in
                ' this loop remain.
                renderlist.Clear()
                Dim cv_ratio As Double = 0
                Dim Count As Integer = 0
                For Each cad_object As Object In currentcircuit.Polyline.FilletObjects

                    ' Ratio of the object's index to the object count, from 0 at the first object
                    ' toward 1 at the last.
                    cv_ratio = Count / currentcircuit.Polyline.FilletObjects.Count

                    ' The colour moves from red toward purple: with 10 objects, index 0 gives
                    ' (255,0,0) and index 5 gives about (128,0,128).
                    Dim slope_color As Color = Color.FromArgb(255, 255 * (1 - cv_ratio), 0, 255 * (cv_ratio))
                    ' Past the halfway index, the gradient colour is replaced by blue lightened by
                    ' half the ratio, so with 10 objects, index 6 is blue lightened by 0.3.
                    If Count > currentcircuit.Polyline.FilletObjects.Count / 2 Then
                        slope_color = Color.Blue
                        slope_color = HLSColor.LightenColor(slope_color, cv_ratio / 2)
                        renderlist.Add(New CADPenStyle(slope_color, 4))
                    Else
                        renderlist.Add(New CADPenStyle(slope_color, 4))
                    End If

                    Dim returnToCaller As Boolean = True
                    If TypeOf cad_object Is Geometry.Arc Then
                        Dim arc As Geometry.Arc = CType(cad_object, Geometry.Arc)
                        ' Arc angles are converted from degrees to radians for CADArc; for
                        ' example, a 90° sweep becomes π/2.
                        renderlist.Add(New Entities2D.CADArc(arc.Center.ToPointF, arc.Radius, arc.startangle / 180D * Math.PI, arc.SweepAngleDegrees / 180D * Math.PI))
                    ElseIf returnToCaller = TypeOf cad_object Is Geometry.Vector Then
                        Dim vector As Geometry.Vector = CType(cad_object, Geometry.Vector)
                        renderlist.Add(New CADLine(vector.X1, vector.Y1, vector.X2, vector.Y2))
                    End If
                    Count += 1
                Next
            Else
                ' Non-heating circuits are redrawn object by object in uniform light grey.
                renderlist.Clear()
                Dim Count As Integer = 0
                For Each cad_object As Object In currentcircuit.Polyline.FilletObjects
                    Dim slope_color As Color = Color.LightGray
                    renderlist.Add(New CADPenStyle(slope_color, 4))
                    Dim returnToCaller As Boolean = True
                    If TypeOf cad_object Is Geometry.Arc Then
                        Dim arc As Geometry.Arc = CType(cad_object, Geometry.Arc)
                        renderlist.Add(New Entities2D.CADArc(arc.Center.ToPointF, arc.Radius, arc.startangle / 180D * Math.PI, arc.SweepAngleDegrees / 180D * Math.PI))
                    ElseIf returnToCaller = TypeOf cad_object Is Geometry.Vector Then
                        Dim vector As Geometry.Vector = CType(cad_object, Geometry.Vector)
                        renderlist.Add(New CADLine(vector.X1, vector.Y1, vector.X2, vector.Y2))
                    End If
                    Count += 1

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
    ''' <summary>
    ''' Every entity is reported visible.
    ''' </summary>
    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function
End Class
