' Colors each radiant-cooled room of a floor plan by its supplemental cooling and prints per-area
' figures over it. Zone colors are refreshed before the drawing renders. Each room entity then
' gets a tinted fill, an optional surface-temperature warning and a rebuilt multi-line label in
' the render list. After the drawing, each radiant-cooled room gets a large supplemental-per-area
' number at its label point. After painting, a fixed screen legend is drawn. Rooms without radiant
' cooling get no fill or text.
Imports System.ComponentModel
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry
Imports Belderio.UI
Imports Belderio.Units
Imports Belderio.Heatloss.UI

Public Class SupplementalCoolingView
    Implements IRenderView

    ''' <summary>
    ''' Called at the start of a drawing render, so zone colors are set before rooms pass through
    ''' BeforeRenderEntity.
    ''' </summary>
    Public Sub BeforeRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.BeforeRenderDrawing
        drawing.Document.Zones.SetZoneColors()
    End Sub

    Public Sub BeforeRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.BeforeRenderEntity
        If TypeOf entity Is Room Then
            Dim room As Room = CType(entity, Room)

            Dim supply As Measure(Of UnitPower) = room.ManualCoolingLossTotal

            ' Only rooms that have tubing areas and are marked for radiant cooling get the graded
            ' tint and label. A radiant-cooled room with no tubing gets the solid blue fill below.
            If room.FloorRadiantPanel.RadiantTubingAreas.Count > 0 And room.IsRadiantCooling Then

                Dim supplemental As Measure(Of UnitPower) = room.Cooling_Supplemental
                Dim percentOver As Double
                ' A positive supplemental is negated, so with a positive supply percentOver is
                ' negative and the else branch runs: supplemental 500 against supply 1000 gives
                ' -0.5. Zero or negative supplemental gives 0, which also takes the else branch
                ' and yields pure white.
                If supplemental > UnitPower.Zero Then
                    percentOver = -(supplemental / supply).DimensionlessValue
                Else
                    percentOver = 0
                End If

                Dim brushColor As Color
                ' After clamping to [-1, 1], channels shift by at most 150. So -0.5 gives RGB
                ' (255, 180, 180), and -1 or lower bottoms out at (255, 105, 105).
                If percentOver > 0 Then
                    percentOver = System.Math.Min(percentOver, 1)
                    brushColor = Color.FromArgb(255, 255 - percentOver * 150, 255 - percentOver * 150, 255)
                Else
                    percentOver = System.Math.Max(percentOver, -1)
                    brushColor = Color.FromArgb(255, 255, 255 + percentOver * 150, 255 + percentOver * 150)
                End If

                renderlist.Add(New CADBrushStyle(brushColor))

                Dim polygon As New CAD.Rendering.Entities2D.CADFilledPolygon(room.RoomBoundary.Polygon.Points.ToPointF)
                renderlist.Add(polygon)

                ' Warns when the average surface temperature is less than 0.5 °F above the panel
                ' minimum, or below it. The red brush is queued first so the text is drawn red.
                If room.FloorRadiantPanel.Cooling_AverageSurfaceTemp - 0.5 * UnitTemperatureDiff.Fahernheit < room.FloorRadiantPanel.Cooling_MinSurfaceTemp Then
                    renderlist.Add(New CADBrushStyle(Color.Red))
                    renderlist.Add(New CADText(room.RoomBoundary.Polygon.Centroid.ToPointF, "Surface Temp Warning!", 4, ContentAlignment.BottomLeft, "ARIAL", FontStyle.Bold))
                End If

                ' The label is overwritten on every render, so any text set elsewhere is replaced
                ' here.
                room.Label.Text = room.Name + vbCrLf +
                "Unit Load: " + LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValueUnitsText(room.FloorRadiantPanel.Cooling_ActualUnitOutput) _
                + vbCrLf + "Surface Temp: " + LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueUnitsText(room.FloorRadiantPanel.Cooling_AverageSurfaceTemp)

                ' Dividing by interior area turns supplemental power into a per-area figure for
                ' the heat-loss template.
                room.Label.Text += vbCrLf + "Supplemental: " + LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(room.Cooling_Supplemental / room.InteriorArea)
            Else
                If room.IsRadiantCooling Then
                    renderlist.Add(New CADBrushStyle(Color.Blue))


                    Dim polygon As New CAD.Rendering.Entities2D.CADFilledPolygon(room.RoomBoundary.Polygon.Points.ToPointF)
                    renderlist.Add(polygon)
                End If
            End If
        End If
    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Supplemental Cooling"
        End Get
    End Property

    Public Sub AfterRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.AfterRenderDrawing

        ' The drawing must be a FloorplanDrawing; any other type makes CType throw
        ' InvalidCastException.
        Dim floorplan As FloorplanDrawing = CType(drawing, FloorplanDrawing)
        For Each listItem As Room In floorplan.Rooms
            If listItem.IsRadiantCooling Then
                Dim pt As PointG = listItem.Polygon.LabelPoint

                ' ValueText omits units, and the number is drawn at size 25, far larger than the
                ' size-4 warning text.
                Dim supplementalText As String = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText((listItem.Cooling_Supplemental / listItem.InteriorArea))

                renderlist.Add(New CADBrushStyle(Color.Black))

                renderlist.Add(New CADText(pt.ToPointF, supplementalText, 25, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Regular))
            End If
        Next

    End Sub

    Public Sub AfterRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity

    End Sub

    Public Function IsEntityVisible(entity As CAD.Document.DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint

        ' The legend box width scales with the main form's DPI ratio. Its height and the swatch
        ' positions stay in fixed pixels.
        Dim ratio As Double = HighDPITools.DPIRatio(App.AW.MainForm)
        Dim x As Integer
        Dim y As Integer

        Using ren = renderer.GetScreenRenderer

            ren.FillRectangle(Color.White, New Rectangle(10, 10, 100 * ratio, 220))
            ren.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, 100 * ratio, 220))

            x = 13
            y = 35

            Using brush As New SolidBrush(Color.White)
                ren.FillRectangle(Color.White, New Rectangle(x, y, 10, 10))
                ren.DrawRectangle(Pens.Black, New Rectangle(x, y, 10, 10))
            End Using

            Using new_font As New Font("ARIAL", 10)
                ' Text sits 2 pixels above the swatch top to line up with the 10-pixel square;
                ' each row steps down 20 pixels.
                ren.DrawString("OK", new_font, Color.Black, 25, y - 2)
            End Using

            y += 20

            ren.FillRectangle(Color.Red, New Rectangle(x, y, 10, 10))
            Using new_font As New Font("ARIAL", 10)
                ren.DrawString("Supplemental" + vbCrLf + "Required", new_font, Color.Black, 25, y - 2)
            End Using

            y += 20

        End Using

    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint

    End Sub

End Class
