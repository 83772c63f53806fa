' Shades each radiant-cooled room by how far its panel's actual cooling output exceeds or falls
' short of the room's load. Each room is labeled with load, peak output and their difference. Zone
' colors are refreshed before the drawing renders; each room entity then gets a tint, label and
' optional surface-temperature warning. After the drawing, each radiant-cooled room gets its
' total-area unit output printed large. A screen legend explains the blue, white and red fills.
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

Public Class UnderCooledRoomView
    Implements IRenderView

    Public Sub BeforeRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.BeforeRenderDrawing
        drawing.Document.Zones.SetZoneColors()
    End Sub

    Public Sub BeforeRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.BeforeRenderEntity

        If TypeOf entity Is Room Then

            Dim room As Room = CType(entity, Room)

            If room.IsRadiantCooling Then

                Dim supply As Measure(Of UnitPower) = room.ManualCoolingLossTotal

                ' A radiant-cooled room with no tubing areas skips the ratio and is filled solid
                ' red in the else branch.
                If room.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then

                    Dim over As Measure(Of UnitPower) = room.FloorRadiantPanel.RadiantTubingAreas.Cooling_TotalActualOutput

                    ' The ratio is (output − load) / load: output 1200 against load 1000 gives
                    ' 0.2, and output 700 gives −0.3.
                    Dim percentOver As Double = ((over - supply) / supply).DimensionlessValue


                    ' A zero load forces the ratio to 0, so the room is painted white.
                    If supply.RawValue = 0 Then percentOver = 0

                    Dim brushColor As Color

                    ' After clamping to [−1, 1], a surplus lowers red and green by up to 150 (0.2
                    ' gives 225, 225, 255). A shortfall lowers green and blue (−0.3 gives 255,
                    ' 210, 210). The extremes are (105, 105, 255) and (255, 105, 105).
                    If percentOver > 0 Then
                        ' over
                        percentOver = System.Math.Min(percentOver, 1)
                        brushColor = Color.FromArgb(255, 255 - percentOver * 150, 255 - percentOver * 150, 255)
                    Else
                        ' under
                        percentOver = System.Math.Max(percentOver, -1)
                        brushColor = Color.FromArgb(255, 255, 255 + percentOver * 150, 255 + percentOver * 150)
                    End If

                    ' The label is rebuilt on every render with name, zone, per-area load and
                    ' per-area peak output, all in the heat-loss unit template.
                    room.Label.Text = room.Name +
                    vbCrLf + "Zone:" + room.Zone.Name +
                    vbCrLf + "Load:" + LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(room.ManualUnitCoolingLoss) +
                    vbCrLf + "Peak:" + LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(room.FloorRadiantPanel.Cooling_ActualUnitOutput)

                    ' The difference is appended only when it is not within 0.1 of zero by
                    ' ApproxEqualTo. A surplus gets an explicit "+" and a shortfall relies on the
                    ' formatted value's own sign: peak 12 against load 10 Btu/h/ft² appends a +2
                    ' difference.
                    Dim overShort As Measure(Of UnitPowerFlux) = room.FloorRadiantPanel.Cooling_ActualUnitOutput - room.ManualUnitCoolingLoss


                    If overShort IsNot Nothing AndAlso overShort.ApproxEqualTo(0 * UnitPowerFlux.Btu_per_Hour_per_ft2, 0.1) = False Then
                        If overShort > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                            room.Label.Text = room.Label.Text + " (+" + LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(overShort) + ")"
                        Else
                            room.Label.Text = room.Label.Text + " (" + LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(overShort) + ")"
                        End If
                    End If

                    renderlist.Add(New CADBrushStyle(brushColor))


                    Dim polygon As New CAD.Rendering.Entities2D.CADFilledPolygon(room.RoomBoundary.Polygon.Points.ToPointF)
                    renderlist.Add(polygon)

                    ' Warns only when the average surface temperature is more than 0.5 °F below
                    ' the panel minimum. A blue brush and a 1-unit black pen are queued before the
                    ' text.
                    If room.FloorRadiantPanel.Cooling_MinSurfaceTemp - 0.5 * UnitTemperatureDiff.Fahernheit > room.FloorRadiantPanel.Cooling_AverageSurfaceTemp Then
                        renderlist.Add(New CADBrushStyle(Color.Blue))

                        renderlist.Add(New CADPenStyle(Color.Black, 1))
                        renderlist.Add(New CADText(room.RoomBoundary.Polygon.Centroid.ToPointF, "Surface Temp Warning!", 4, ContentAlignment.BottomLeft, "ARIAL", FontStyle.Bold))
                    End If

                Else
                    If room.IsRadiantCooling Then
                        ' Panels with no tubing areas get a black outline and a solid red fill,
                        ' matching the legend's "Supplemental Required" entry.
                        renderlist.Add(New CADPenStyle(Color.Black, 1))
                        renderlist.Add(New CADBrushStyle(Color.Red))
                        Dim polygon As New CAD.Rendering.Entities2D.CADFilledPolygon(room.RoomBoundary.Polygon.Points.ToPointF)
                        renderlist.Add(polygon)
                    End If
                End If
            End If
        End If

    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Panel Peak Cooling Capacity"
        End Get
    End Property

    Public Sub AfterRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.AfterRenderDrawing

        ' The drawing must be a FloorplanDrawing; any other type makes CType throw
        ' InvalidCastException.
        Dim floorplan As FloorplanDrawing = CType(drawing, FloorplanDrawing)
        For Each listItem As Room In floorplan.Rooms
            If listItem.IsRadiantCooling Then
                Dim pt As PointG = listItem.Polygon.LabelPoint

                ' Prints the panel's output over the total area as a bare value without units, in
                ' black at size 25.
                Dim unitOutputText As String = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(listItem.FloorRadiantPanel.Cooling_ActualUnitOutputTotalArea)

                renderlist.Add(New CADBrushStyle(Color.Black))

                renderlist.Add(New CADText(pt.ToPointF, unitOutputText, 25, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Regular))
            End If
        Next
    End Sub

    Public Sub AfterRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity

    End Sub

    Public Function IsEntityVisible(entity As CAD.Document.DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint

        ' The legend width scales with the DPI ratio. Rows stay in fixed pixels, starting at y =
        ' 15 and 20 apart. Text is raised 2 pixels to align with each 10-pixel swatch.
        Dim ratio As Double = HighDPITools.DPIRatio(App.AW.MainForm)
        Dim x As Integer
        Dim y As Integer

        Using ren = renderer.GetScreenRenderer
            ren.FillRectangle(Color.White, New Rectangle(10, 10, 100 * ratio, 220))
            ren.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, 100 * ratio, 220))

            x = 13
            y = 15

            ren.FillRectangle(Color.Blue, New Rectangle(x, y, 10, 10))
            Using new_font As New Font("ARIAL", 10)
                ren.DrawString("Over Cooled", new_font, Color.Black, 25, y - 2)
            End Using

            y += 20

            ren.FillRectangle(Color.White, New Rectangle(x, y, 10, 10))
            ren.DrawRectangle(Pens.Black, New Rectangle(x, y, 10, 10))

            Using new_font As New Font("ARIAL", 10)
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
