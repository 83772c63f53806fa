' Shades each room by how far its radiant floor output exceeds or falls short of its heat loss,
' writes load and output figures into the room label and paints a three-entry legend.
' BeforeRenderDrawing sets zone colours first. BeforeRenderEntity then works out each room's fill
' colour, label text and surface temperature warning. AfterRenderDrawing writes the panel's unit
' output at each radiant room's label point, and AfterPaint draws the legend on screen. Radiant
' rooms that have no tubing areas are filled blue instead.
Imports Belderio.CAD
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering
Imports Belderio.UI
Imports Belderio.Radiant
Imports Belderio.Units
Imports Belderio.Heatloss

Public Class UnderHeatedRoomView
    Implements IRenderView


#Region " before paint"

    Sub BeforePaint(ByVal renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub


#End Region

#Region " before render"

    Public Sub BeforeRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderDrawing
        drawing.Document.Zones.SetZoneColors()
    End Sub

    Public Sub BeforeRenderEntity(ByVal entity As Document.DrawingEntities.CADEntity, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderEntity

        If TypeOf entity Is Room Then
            Dim r As Room = CType(entity, Room)
            ' The room's heat loss is the reference that the panel output is compared against.
            Dim rmLoad As Measure(Of UnitPower) = r.Heatloss
            If r.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then



                Dim Energy = r.FloorRadiantPanel.RadiantTubingAreas.Heating_TotalActualOutput
                Dim fraction As Double

                ' When supplemental heat is set manually, it is added only if it lifts the total
                ' above the load; otherwise the fraction reflects the floor output alone.
                If r.IsAutoSupplemental = False Then
                    Dim supplemental = r.UserSupplementalHeat
                    If Energy + supplemental > rmLoad Then
                        Energy += supplemental
                    End If
                    ' The fraction is the relative surplus or shortfall; for example, an output of
                    ' 1200 against a load of 1000 gives 0.2, and an output of 500 gives -0.5.
                    fraction = ((Energy - rmLoad) / rmLoad).DimensionlessValue
                Else
                    fraction = ((Energy - rmLoad) / rmLoad).DimensionlessValue
                End If


                ' A zero load leaves no meaningful ratio, so the fraction is forced to 0 and the
                ' room is shown white.
                If rmLoad.RawValue = 0 Then fraction = 0
                'Ensure the fraction is usable by the color generator
                Dim rmColor As Drawing.Color
                ' A surplus fades green and blue toward red; for example, a fraction of 0.2 gives
                ' 255 - 30 = 225, so the colour is (255, 225, 225). Clamping at 1 keeps those
                ' channels at 105 or above.
                If fraction > 0 Then
                    fraction = Math.Min(fraction, 1)
                    rmColor = Drawing.Color.FromArgb(255, 255, 255 - ((fraction * 150)), 255 - ((fraction * 150)))
                Else
                    ' A shortfall fades red and green toward blue, clamped at -1; for example,
                    ' -0.5 gives (180, 180, 255). A fraction of exactly 0 comes here and yields
                    ' white.
                    fraction = Math.Max(fraction, -1)
                    rmColor = Drawing.Color.FromArgb(255, 255 + ((fraction * 150)), 255 + ((fraction * 150)), 255)
                End If

                ' The label lists the room name, zone, unit heat load and peak panel output per
                ' area, one per line.
                r.Label.Text = r.Name & vbCrLf & "Zone:" & r.Zone.Name & vbCrLf & "Load:" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(r.HeatingUnitLoad) &
                    vbCrLf & "Peak:" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(r.FloorRadiantPanel.Heating_ActualUnitOutputTotalArea)

                ' This is the gap between peak unit output and unit load. It is appended in
                ' parentheses only when it is not approximately zero within 0.1, with an explicit
                ' plus sign for a surplus.
                Dim u As Measure(Of UnitPowerFlux) = r.FloorRadiantPanel.Heating_ActualUnitOutputTotalArea - r.HeatingUnitLoad
                If Not u Is Nothing AndAlso Not u.ApproxEqualTo(0 * UnitPowerFlux.Btu_per_Hour_per_ft2, 0.1) Then
                    If u > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                        r.Label.Text = r.Label.Text & " (+" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(u) & ")"
                    Else
                        r.Label.Text = r.Label.Text & " (" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(u) & ")"
                    End If
                End If

                renderlist.Add(New CADBrushStyle(rmColor))

                Dim filledpolygon As New CADFilledPolygon(r.RoomBoundary.Polygon.Points.ToPointF)
                renderlist.Add(filledpolygon)

                ' The warning appears only when the required surface temperature exceeds the
                ' target by more than half a degree Fahrenheit, so rooms within that margin are
                ' not flagged.
                If r.FloorRadiantPanel.Heating_RequiredSurfaceTemp - 0.5 * Units.UnitTemperatureDiff.Fahernheit > r.FloorRadiantPanel.Heating_TargetSurfaceTemp Then
                    renderlist.Add(New CADBrushStyle(Drawing.Color.Red))
                    renderlist.Add(New CADPenStyle(Drawing.Color.Black, 1))
                    renderlist.Add(New CADText(r.RoomBoundary.Polygon.Centroid.ToPointF, "Surface Temp Warning!", 4.0, ContentAlignment.BottomLeft, "ARIAL", FontStyle.Bold))
                End If

            ElseIf r.HeatingType = HeatLoss.HeatingType.Radiant Then
                ' floor loop selectability - add non-floor representation
                renderlist.Add(New CAD.Rendering.Entities2D.CADPenStyle(Drawing.Color.Black, 1))
                ' Radiant rooms without tubing areas get a solid blue fill, the same colour as the
                ' legend's supplemental-required entry.
                renderlist.Add(New CAD.Rendering.Entities2D.CADBrushStyle(Drawing.Color.Blue))
                Dim pg As New CAD.Rendering.Entities2D.CADFilledPolygon(r.RoomBoundary.Polygon.Points.ToPointF)
                renderlist.Add(pg)
            End If

        End If

    End Sub

    Private ReadOnly Property Name As String Implements CAD.Application.IRenderView.Name
        Get

            ' If the current document or its defaults cannot be read, the generic name is returned
            ' instead of letting the exception escape.
            Try
                If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                    Return "Panel Peak Heating Capacity"
                Else
                    Return "Panel Peak Capacity"
                End If
            Catch ex As Exception
                Return "Panel Peak Capacity"
            End Try

        End Get
    End Property

#End Region

#Region " after render"

    Public Sub AfterRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.AfterRenderDrawing
        ' The drawing is cast to FloorplanDrawing to reach its rooms; only rooms with radiant
        ' heating get the output value text.
        Dim fd As FloorplanDrawing = CType(drawing, FloorplanDrawing)
        For Each r As Room In fd.Rooms
            If r.IsRadiantHeating Then
                Dim lb As Geometry.PointG = r.Polygon.LabelPoint
                Dim value As String = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(r.FloorRadiantPanel.Heating_ActualUnitOutputTotalArea)
                renderlist.Add(New CAD.Rendering.Entities2D.CADBrushStyle(Color.Black))
                renderlist.Add(New CAD.Rendering.Entities2D.CADText(lb.ToPointF, value, 25, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Regular))
            End If
        Next
    End Sub

    Public Sub AfterRenderEntity(ByVal entity As CADEntity, ByVal renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

#End Region

#Region " is entity visible"


    Public Function IsEntityVisible(ByVal entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function


#End Region

#Region " after paint"

    Sub AfterPaint(ByVal renderer As ViewRenderer) Implements IRenderView.AfterPaint

        ' The DPI ratio scales only the legend width so the text fits on high-DPI screens; the
        ' height stays fixed at 220.
        Dim xs As Double = HighDPITools.DPIRatio(App.AW.MainForm)
        Dim inc As Integer

        Using RenderScreen As ViewRenderer = renderer.GetScreenRenderer

            RenderScreen.FillRectangle(Color.White, New Rectangle(10, 10, 100 * xs, 220))
            RenderScreen.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, 100 * xs, 220))

            ' Rows start at 15 and step by 20 pixels, with each label drawn 2 pixels above its
            ' 10-pixel swatch.
            inc = 15

            RenderScreen.FillRectangle(Color.Red, New Rectangle(13, inc, 10, 10))
            Using font As New Drawing.Font("ARIAL", 10)
                RenderScreen.DrawString("Over Heated", font, Color.Black, 25, inc - 2)
            End Using

            inc += 20
            ' The OK swatch is white, so a black border keeps it visible against the white legend
            ' box.
            RenderScreen.FillRectangle(Color.White, New Rectangle(13, inc, 10, 10))
            RenderScreen.DrawRectangle(Pens.Black, New Rectangle(13, inc, 10, 10))
            Using font As New Drawing.Font("ARIAL", 10)
                RenderScreen.DrawString("OK", font, Color.Black, 25, inc - 2)
            End Using

            inc += 20
            RenderScreen.FillRectangle(Color.Blue, New Rectangle(13, inc, 10, 10))
            Using font As New Drawing.Font("ARIAL", 10)
                ' Blue matches the fill used for rooms whose output falls short of their load and
                ' for radiant rooms with no tubing.
                RenderScreen.DrawString("Supplemental" & vbCrLf & "Required", font, Color.Black, 25, inc - 2)
            End Using

            inc += 20

        End Using

    End Sub


#End Region


End Class
