' Tints each radiant-heated room's floor by its floor panel's surface temperature, rewrites the
' room label with load and temperature figures, and paints a legend box over the finished view.
' BeforeRenderEntity adds a brush style and a filled room polygon to the render list. AfterPaint
' draws the legend in screen coordinates. The other render hooks do nothing, and IsEntityVisible
' returns True for every entity.
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Application
Imports Belderio.Units


Public Class ActualSurfaceTempView
    Implements Belderio.CAD.Application.IRenderView

    Public Sub AfterRenderEntity(ByVal entity As CADEntity, ByVal renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    Public Sub BeforeRenderEntity(ByVal entity As CADEntity, ByVal renderlist As Rendering.EntityList2D) Implements IRenderView.BeforeRenderEntity
        If TypeOf entity Is Room Then
            Dim currentRoom As Room = CType(entity, Room)
            ' Only radiant rooms whose floor panel has a required surface temperature are tinted.
            ' The actual temperature falls back to the required one when it is missing.
            If currentRoom.HeatingType = Belderio.HeatLoss.HeatingType.Radiant AndAlso Not currentRoom.FloorRadiantPanel Is Nothing AndAlso Not currentRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp Is Nothing Then

                Dim ActualSurfaceTemp As Units.Measure(Of Units.UnitTemperature) = currentRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp
                If ActualSurfaceTemp Is Nothing Then ActualSurfaceTemp = currentRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp
                ' Maps 90 °F to 0 and adds 10 for each degree below it. For example, 80 °F gives
                ' 100 and 70 °F gives 200. Anything above 90 °F goes negative and is clamped to 0
                ' (pure red), and anything below 64.5 °F clamps to 255 (white).
                Dim value = 0 + (90.0 - ActualSurfaceTemp.ConvertTo(Belderio.Units.UnitTemperature.Fahernheit)) * 10
                Dim r As Integer = Math.Min(255, Math.Max(0, value))
                ' Rooms whose panel has no circuit segments are filled white rather than tinted.
                If currentRoom.RadiantPanel.CircuitSegments.Count > 0 Then
                    renderlist.Add(New CADBrushStyle(System.Drawing.Color.FromArgb(255, 255, r, r)))
                Else
                    renderlist.Add(New CADBrushStyle(System.Drawing.Color.FromArgb(255, 255, 255, 255)))
                End If


                ' The polygon is filled with the brush style added just before it, so these two
                ' adds must stay in this order.
                renderlist.Add(New CADFilledPolygon(currentRoom.RoomBoundary.Polygon.Points.ToPointF()))

                ' The label text is replaced on every render, so text set on it elsewhere does not
                ' survive while this view is active.
                currentRoom.Label.Text = currentRoom.Name & vbCrLf & _
                                    "Unit Load: " & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValueUnitsText(currentRoom.HeatingUnitLoad) + vbCrLf & _
                                    "Req Surface Temp: " & LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueUnitsText(currentRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp) + vbCrLf


                ' This line uses the panel's raw actual temperature, not the fallback value
                ' computed above.
                If currentRoom.RadiantPanel.CircuitSegments.Count > 0 Then currentRoom.Label.Text += "Act Surface Temp: " & LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueUnitsText(currentRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp)


                ' Supplemental heat is shown per unit of interior area.
                If currentRoom.SupplementalHeat > Units.UnitPower.Zero Then
                    currentRoom.Label.Text += vbCrLf + "Supplemental: " & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(currentRoom.SupplementalHeat / currentRoom.InteriorArea)
                End If


            End If
        End If
    End Sub

    Public ReadOnly Property Name As String Implements Belderio.CAD.Application.IRenderView.Name
        Get
            Return "Actual Surface Temperature"
        End Get
    End Property

    Function IsEntityVisible(ByVal entity As CADEntity) Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing


    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing


    End Sub

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint

        ' DPI scaling widens the legend box horizontally only; its height stays 220.
        Dim displayScaling As Double = UI.HighDPITools.DPIRatio(App.AW.MainForm)

        Using rend = renderer.GetScreenRenderer()
            rend.FillRectangle(Color.White, New Rectangle(10, 10, 100 * displayScaling, 220))
            rend.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, 100 * displayScaling, 220))

            Dim LGB As New System.Drawing.Drawing2D.LinearGradientBrush(New Rectangle(0, 60, 20, 150), Color.FromArgb(255, 255, 200, 200), Color.FromArgb(255, 255, 0, 0), -90)


            ' The gradient runs from pink (255,200,200) to red (255,0,0). These match the room
            ' tint at r = 200 (70 °F) and r = 0 (90 °F).
            rend.FillGradiantRectangle(Color.FromArgb(255, 255, 200, 200), Color.FromArgb(255, 255, 0, 0), 80, 20, 100, 190)

            Using font As New Font("ARIAL", 10)

                rend.DrawString(("Actual Surface" + Chr(13) + Chr(10) + "       Temp"), font, Color.Black, 15, 15)

                ' Label units follow the temperature template, while the room tint itself is
                ' always computed in Fahrenheit.
                If LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.Unit.Equals(UnitTemperature.Fahernheit) Then
                    rend.DrawString("90 °F", font, Color.Black, 25, 60)
                    rend.DrawString("70 °F", font, Color.Black, 25, 190)
                Else
                    rend.DrawString("30 °C", font, Color.Black, 25, 60)
                    rend.DrawString("20 °C", font, Color.Black, 25, 190)
                End If
                LGB.Dispose()
            End Using
        End Using
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint

    End Sub
End Class
