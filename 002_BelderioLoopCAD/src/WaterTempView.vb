' Implements a render view that, before each room renders, fills heated radiant rooms with a red
' shade taken from the floor panel's design water temperature. It also rewrites the room label to
' show the name, unit load and that temperature. After painting, it draws a fixed legend box with
' a gradient from pale red to full red. The two end labels on the legend are chosen by the
' temperature unit in the add-on's unit template. The room fill comes from per-room data at render
' time, and the legend from fixed values; every other hook is empty.
Imports Belderio.CAD
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering
Imports Belderio.UI
Imports Belderio.Radiant
Imports Belderio.Heatloss
Imports Belderio.Units

''' <summary>
''' Fills heated radiant rooms in shades of red by estimated water temperature, and relabels them
''' with unit load and water temperature.
''' </summary>
Public Class WaterTempView
    Implements IRenderView


    ''' <summary>
    ''' The view keeps no fields, so there is nothing to set up.
    ''' </summary>
    Sub New()
    End Sub


#Region " after render"

    ''' <summary>
    ''' Nothing is added after rooms render; all room drawing happens in BeforeRenderEntity.
    ''' </summary>
    Public Sub AfterRenderEntity(ByVal entity As Document.DrawingEntities.CADEntity, ByVal renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity

    End Sub

    
#End Region

#Region " before render"

    Public Sub BeforeRenderEntity(ByVal entity As CADEntity, ByVal renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity

        ' Only rooms are handled. The nested checks require radiant heating, a heated room, a
        ' floor radiant panel and a required surface temperature before anything is drawn or
        ' relabeled.
        If TypeOf entity Is Room Then
            Dim r As Room = CType(entity, Room)

            If r.HeatingType = HeatingType.Radiant And r.IsHeated Then
                If Not r.FloorRadiantPanel Is Nothing Then
                    If Not r.FloorRadiantPanel.Heating_RequiredSurfaceTemp Is Nothing Then

                        ' Read once here for the color; the label reads the same property again
                        ' when it is formatted.
                        Dim temp As Measure(Of unittemperature) = r.FloorRadiantPanel.Heating_DesignRequiredWaterTemp

                        ' A temperature at or below 0 K is treated as having no result, and the
                        ' room is left undrawn.
                        If temp > 0 * unittemperature.Kelvin Then

                            ' k = 2*(180 − T°F), kept within 0 to 255. For example, 180 °F gives 0
                            ' (full red), 150 °F gives 60, and 70 °F gives 220. Anything hotter than
                            ' 180 °F stays full red, and 52.5 °F or colder is white.
                            Dim k As Integer = Math.Min(255, Math.Max(0, 0 + 2 * (180 - temp.ConvertTo(UnitTemperature.Fahernheit))))

                            ' The black one-unit pen and the computed brush are queued ahead of
                            ' the polygon, so they come before it in the render list.
                            renderlist.Add(New CAD.Rendering.Entities2D.CADPenStyle(Drawing.Color.Black, 1))
                            ' Red stays at 255 while green and blue both equal k, so a lower k
                            ' gives a deeper red. At k=60 the fill is (255,60,60).
                            renderlist.Add(New CAD.Rendering.Entities2D.CADBrushStyle(Color.FromArgb(255, 255, k, k)))

                            ' The polygon is built from the room boundary's points converted to
                            ' PointF.
                            Dim pg As New CAD.Rendering.Entities2D.CADFilledPolygon(r.RoomBoundary.Polygon.Points.ToPointF)
                            renderlist.Add(pg)

                            ' The text is built from scratch each time, starting with the room
                            ' name, so repeated renders replace the label rather than append to
                            ' it. Both values are formatted by the add-on's measure templates.
                            r.Label.Text = r.Name & vbCrLf & "Unit Load: " & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValueUnitsText(r.HeatingUnitLoad) & vbCrLf & "Est Avg Water Temp: " & LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueUnitsText(r.FloorRadiantPanel.Heating_DesignRequiredWaterTemp)

                        End If
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' The property is private, so this display name is reachable only through IRenderView.
    ''' </summary>
    Private ReadOnly Property Name As String Implements CAD.Application.IRenderView.Name
        Get
            Return "Water Temperature"
        End Get
    End Property

#End Region

#Region " before render drawing"

    ''' <summary>
    ''' The drawing-level hooks do nothing in this view.
    ''' </summary>
    Public Sub AfterRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D) Implements CAD.Application.IRenderView.AfterRenderDrawing
    End Sub

    Public Sub BeforeRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderDrawing
    End Sub

#End Region

#Region " is entity visible"

    ''' <summary>
    ''' Every entity is reported visible.
    ''' </summary>
    Public Function IsEntityVisible(ByVal entity As Document.DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function
#End Region

#Region " after paint"

    Public Sub AfterPaint(ByVal renderer As ViewRenderer) Implements IRenderView.AfterPaint

        ' Scale factor for the main form's DPI, applied only to the legend box width.
        Dim xs As Double = HighDPITools.DPIRatio(App.AW.MainForm)

        ' The legend is drawn through the renderer returned by GetScreenRenderer, which the Using
        ' block disposes.
        Using RenderScreen As ViewRenderer = renderer.GetScreenRenderer

            ' The box is filled white and then outlined. It is 200 high at (10,10), and its width
            ' grows with xs, for example 150 at a ratio of 1.5.
            RenderScreen.FillRectangle(Color.White, New Rectangle(10, 10, 100 * xs, 200))
            RenderScreen.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, 100 * xs, 200))


            Dim q As New Drawing2D.LinearGradientBrush(New Rectangle(0, 40, 20, 150), Color.FromArgb(255, 255, 220, 220), Color.FromArgb(255, 255, 0, 0), -90.0F)
            ' The gradient ends, (255,220,220) and (255,0,0), equal the room fill at k=220 (70 °F)
            ' and k=0 (180 °F).
            RenderScreen.FillGradiantRectangle(Drawing.Color.FromArgb(255, 255, 220, 220), Drawing.Color.FromArgb(255, 255, 0, 0), 80, 40, 100, 190)
            ' One Arial 10 font serves the title and both scale labels, and is disposed when the
            ' block ends.
            Using font As New Drawing.Font("ARIAL", 10)
                RenderScreen.DrawString("Water Temp", font, Color.Black, 15, 15)

                ' Celsius labels are shown for any temperature unit other than Fahrenheit.
                If LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.Unit.Equals(UnitTemperature.Fahernheit) Then
                    ' The labels at y 40 and 170 mark the top and bottom ends of the scale.
                    RenderScreen.DrawString("180 °F", font, Color.Black, 25, 40)
                    RenderScreen.DrawString("70 °F", font, Color.Black, 25, 170)
                Else
                    RenderScreen.DrawString("80 °C", font, Color.Black, 25, 40)
                    RenderScreen.DrawString("20 °C", font, Color.Black, 25, 170)
                End If

                q.Dispose()
            End Using

        End Using

    End Sub

#End Region

#Region " before paint"

    ''' <summary>
    ''' Nothing is drawn before painting; the legend is added only after it.
    ''' </summary>
    Public Sub BeforePaint(ByVal renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

#End Region

End Class
