' Colours each radiant-heated room on the floorplan by its actual floor surface temperature and
' adds a legend for that scale. In the per-entity hook, a room is filled with a red shade and its
' label text is rewritten with unit load and surface temperatures when it has a radiant panel with
' an actual surface temperature. After the drawing renders, a temperature figure is written at
' each radiant room's label point. After painting, a fixed screen-space legend shows a red
' gradient labelled from 90 °F at the top to 70 °F near the bottom.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Units
Imports Belderio.CAD
Imports Belderio.HeatLoss
Imports Belderio.UI

Public Class RequiredSurfaceTempView
    Implements IRenderView

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
        If TypeOf entity Is Room Then
            Dim Room As Room = DirectCast(entity, Room)
            If Room.HeatingType = HeatingType.Radiant AndAlso Room.FloorRadiantPanel IsNot Nothing AndAlso Room.FloorRadiantPanel.Heating_ActualSurfaceTemp IsNot Nothing Then
                Dim startTemp As Measure(Of UnitTemperature) = Room.FloorRadiantPanel.Heating_ActualSurfaceTemp

                ' The shade drops 10 steps per °F below 90 °F, is clamped to 0–255, and feeds the
                ' green and blue channels, so cooler floors look paler. For example, 90 °F gives 0
                ' (pure red), 80 °F gives 100, and 64.5 °F or lower gives 255 (white); anything
                ' above 90 °F stays pure red.
                Dim redShade As Integer = CInt(Math.Min(255, Math.Max(0, (0 + 10 * (90 - startTemp.ConvertTo(UnitTemperature.Fahernheit))))))
                ' Style entries go into the render list ahead of the filled polygon they apply to.
                renderlist.Add(New CADPenStyle(Color.Black, 1))
                renderlist.Add(New CADBrushStyle(Color.FromArgb(255, 255, redShade, redShade)))
                Dim cad As New CADFilledPolygon(Room.RoomBoundary.Polygon.Points.ToPointF())
                renderlist.Add(cad)

                ' This writes to the room's own label, so the room keeps this text until something
                ' else sets it.
                Room.Label.Text = $"{Room.Name}{vbNewLine}Unit Load: {LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValueUnitsText(Room.HeatingUnitLoad)}{vbNewLine}Req Surface Temp: {LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueUnitsText(Room.FloorRadiantPanel.Heating_RequiredSurfaceTemp)}{vbNewLine}Act Surface Temp: {LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueUnitsText(Room.FloorRadiantPanel.Heating_ActualSurfaceTemp)}"

                ' The supplemental line is added only for positive supplemental heat, and the
                ' value shown is per unit of interior area.
                If Room.SupplementalHeat > UnitPower.Zero Then
                    Room.Label.Text = $"{Room.Label.Text}{vbNewLine}Supplemental: {LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(Room.SupplementalHeat / Room.InteriorArea)}"
                End If
            End If
        End If
    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Heating Surface Temperature"
        End Get
    End Property

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
        Dim fpdrawing As FloorplanDrawing = DirectCast(drawing, FloorplanDrawing)
        For Each currentRoom As Room In fpdrawing.Rooms
            ' This text depends on IsRadiantHeating, while the fill depends on the panel's actual
            ' temperature being set.
            If currentRoom.IsRadiantHeating = True Then
                Dim pnt As PointG = currentRoom.Polygon.LabelPoint
                Dim txt As String = LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplateSmall.ValueUnitsText(currentRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp)
                renderlist.Add(New CADBrushStyle(Color.Black))
                renderlist.Add(New CADText(pnt.ToPointF, txt, 25, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Regular))
            End If
        Next
    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
        ' The legend uses a screen renderer, so it stays at a fixed spot in the window. Only its
        ' width scales with DPI: a ratio of 1.5 gives a 150-pixel box, while the height stays 200.
        Dim dpiRatio As Double = HighDPITools.DPIRatio(App.AW.MainForm)
        Dim barwidth As Integer = CInt(100 * dpiRatio)
        Using vr As ViewRenderer = renderer.GetScreenRenderer()
            vr.FillRectangle(Color.White, New Rectangle(10, 10, barwidth, 200))
            vr.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, barwidth, 200))
            vr.FillGradiantRectangle(Color.FromArgb(255, 255, 200, 200), Color.FromArgb(255, 255, 0, 0), 80, 40, 100, 190)
            Using fnt As New Font("ARIAL", 10)
                vr.DrawString("Surface Temp", fnt, Color.Black, 15, 15)
                ' The legend labels follow the unit the temperature template is set to; any unit
                ' other than Fahrenheit gets the Celsius labels.
                If LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.Unit.Equals(UnitTemperature.Fahernheit) Then
                    vr.DrawString("90 °F", fnt, Color.Black, 25, 40)
                    vr.DrawString("70 °F", fnt, Color.Black, 25, 170)
                Else
                    vr.DrawString("30 °C", fnt, Color.Black, 25, 40)
                    vr.DrawString("20 °C", fnt, Color.Black, 25, 170)
                End If
            End Using
        End Using
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub
End Class
