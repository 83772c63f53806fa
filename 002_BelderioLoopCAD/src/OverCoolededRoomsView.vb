' Shades each room by how much its radiant floor cooling differential exceeds the smallest
' differential among the radiant-cooled rooms in its zone, scaled by the room's manual cooling
' load, and paints a legend for the three colour states. For each drawing, BeforeRenderDrawing
' runs once. BeforeRenderEntity then fills each room polygon and rewrites its label with name,
' zone, load, peak output and the signed excess. AfterPaint draws the legend in fixed screen
' coordinates. GetRoomDifferential supplies the per-room excess. FindControlIssues repeats a
' similar zone-minimum comparison over all floorplans and returns rooms more than 1 Btu/h/ft²
' above their zone minimum.
Imports Belderio.CAD
Imports Belderio.CAD.Application.App
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.LoopCAD.LoopCADAddOnBase.UnitTemplates
Imports Belderio.Radiant.Extensions
Imports Belderio.UI
Imports Belderio.Units

Public Class OverCoolededRoomsView
    Implements Belderio.CAD.Application.IRenderView

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements CAD.Application.IRenderView.IsEntityVisible
        Return True
    End Function
    ''' <summary>
    ''' Returns the room's own cooling differential minus the smallest clamped differential among
    ''' radiant-cooled rooms in the same zone. For a zone whose rooms have differentials 5 and 2,
    ''' the minimum is 2, so the first room yields 3 and the second yields 0.
    ''' </summary>
    Public Shared Function GetRoomDifferential(rm As Room) As Measure(Of UnitPowerFlux)
        Dim MinCoolingDelta As Measure(Of UnitPowerFlux) = Nothing
        Dim z = rm.Zone
        For Each r In z.Rooms
            If r.IsRadiantCooling Then
                Dim rmdelta = r.FloorRadiantPanel.CoolingDifferential
                ' Negative differentials are clamped to zero before the minimum is taken. A zone
                ' with any negative-differential cooling room therefore has a minimum of 0.
                If rmdelta < 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then rmdelta = 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                If rmdelta IsNot Nothing Then
                    If MinCoolingDelta IsNot Nothing Then
                        If (rmdelta >= 0 * UnitPowerFlux.Btu_per_Hour_per_ft2) _
                            AndAlso (rmdelta < MinCoolingDelta) Then MinCoolingDelta = rmdelta
                    Else
                        If (rmdelta >= 0 * UnitPowerFlux.Btu_per_Hour_per_ft2) Then MinCoolingDelta = rmdelta
                    End If
                End If
            End If
        Next
        If (MinCoolingDelta IsNot Nothing) AndAlso (MinCoolingDelta >= 0 * UnitPowerFlux.Btu_per_Hour_per_ft2) Then
            ' The subject room's own differential is not clamped here. A room at -1 in a zone
            ' whose minimum is 0 therefore returns -1.
            Return rm.FloorRadiantPanel.CoolingDifferential - MinCoolingDelta
        End If
        ' Zero when no radiant-cooled room in the zone produced a differential.
        Return 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
    End Function
    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderDrawing
        ' Runs once per drawing render, ahead of the per-entity hook below.
        drawing.Document.Zones.SetZoneColors()
    End Sub
    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderEntity
        If TypeOf entity Is Room Then

            Dim leastdelta As Measure(Of UnitPowerFlux) = Nothing
            Dim rm = CType(entity, Room)
            Dim dlta = rm.ManualUnitCoolingLoss
            Dim Ratio As Double

            ' A room with no tubing areas gets a ratio of -1 and keeps leastdelta as Nothing, so
            ' it later receives no excess suffix.
            If rm.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then
                leastdelta = GetRoomDifferential(rm)

                ' A zero load skips the division. A ratio of 0 falls into the red branch with no
                ' tint, which is plain white.
                If dlta.RawValue = 0 Then
                    Ratio = 0
                Else
                    Ratio = (leastdelta / dlta).DimensionlessValue
                End If
            Else
                Ratio = -1
            End If

            Dim c As Color


            ' Positive ratios, capped at 1, fade the red and green channels toward blue: 0.5 gives
            ' (180,180,255). Negative ratios, floored at -1, fade green and blue toward red: -1
            ' gives (255,105,105).
            If Ratio > 0 Then
                Ratio = Math.Min(Ratio, 1)
                c = Color.FromArgb(255, CInt(255 - Ratio * 150), CInt(255 - Ratio * 150), 255)
            Else
                Ratio = Math.Max(Ratio, -1)
                c = Color.FromArgb(255, 255, CInt(255 + Ratio * 150), CInt(255 + Ratio * 150))
            End If

            ' Overrides the ratio colour, so rooms without radiant cooling always render white.
            If rm.IsRadiantCooling = False Then c = Color.White

            rm.Label.Text = rm.Name & vbCrLf & "Zone:" & rm.Zone.Name & vbCrLf & _
                "Load:" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(rm.ManualUnitCoolingLoss) & vbCrLf & _
                "Peak:" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(rm.FloorRadiantPanel.Cooling_ActualUnitOutput)
            If leastdelta IsNot Nothing Then
                ' Excesses within 0.1 of zero are left off the label. Positive excesses get an
                ' explicit plus sign; negative ones show their own minus.
                If Not leastdelta.ApproxEqualTo(0 * UnitPowerFlux.Btu_per_Hour_per_ft2, 0.1) Then
                    If leastdelta > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                        rm.Label.Text += " (+" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(leastdelta) & ")"
                    Else
                        rm.Label.Text += " (" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(leastdelta) & ")"
                    End If
                End If
            End If

            ' The black one-unit pen and the ratio-coloured brush are queued ahead of the filled
            ' room polygon in the render list.
            renderlist.Add(New CADPenStyle(Color.Black, 1))
            renderlist.Add(New CADBrushStyle(c))
            Dim poly = New CADFilledPolygon(rm.RoomBoundary.Polygon.Points.ToPointF)
            renderlist.Add(poly)
        End If
    End Sub

    Private ReadOnly Property Name As String Implements CAD.Application.IRenderView.Name
        Get
            Return "Cooling Zone Control Issues"
        End Get
    End Property

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements CAD.Application.IRenderView.AfterRenderDrawing
    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements CAD.Application.IRenderView.AfterRenderEntity
    End Sub

    Public Sub AfterPaint(renderer As ViewRenderer) Implements CAD.Application.IRenderView.AfterPaint
        Dim ypos As Integer
        ' The legend box scales with the DPI ratio, but swatch and text positions stay in fixed
        ' pixels. At a ratio of 1.5 the box is 150 by 142.
        Dim scf = HighDPITools.DPIRatio(AW.MainForm)
        Dim ht = CInt(95 * scf)
        Dim width = CInt(100 * scf)
        Using r = renderer.GetScreenRenderer
            r.FillRectangle(Color.White, New Rectangle(10, 10, width, ht))
            r.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, width, ht))
            ' Rows sit at y = 15, 35 and 55. Labels are drawn 2 pixels higher than their 10-pixel
            ' swatch so the text lines up with it.
            ypos = 15
            Using brsh As New SolidBrush(Color.Blue)
                r.FillRectangle(Color.Blue, New Rectangle(13, ypos, 10, 10))
                r.DrawRectangle(Pens.Black, New Rectangle(13, ypos, 10, 10))
            End Using
            Using f As New Drawing.Font("ARIAL", 10)
                r.DrawString("Over Cooled", f, Color.Black, 25, ypos - 2)
            End Using
            ypos += 20

            r.FillRectangle(Color.White, New Rectangle(13, ypos, 10, 10))
            r.DrawRectangle(Pens.Black, New Rectangle(13, ypos, 10, 10))
            Using f As New Drawing.Font("ARIAL", 10)
                r.DrawString("OK", f, Color.Black, 25, ypos - 2)
            End Using
            ypos += 20


            r.FillRectangle(Color.Red, New Rectangle(13, ypos, 10, 10))
            r.DrawRectangle(Pens.Black, New Rectangle(13, ypos, 10, 10))
            Using f As New Drawing.Font("ARIAL", 10)
                ' The third row's label spans two lines under the red swatch.
                r.DrawString("Supplemental" & vbCrLf & "Required", f, Color.Black, 25, ypos - 2)
            End Using
            ypos += 20

        End Using
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements CAD.Application.IRenderView.BeforePaint

    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Groups rooms with tubing areas by zone ID and finds each zone's smallest strictly positive
    ''' cooling differential among its radiant-cooled rooms. It then returns every room in that zone
    ''' whose differential exceeds that minimum by more than 1 Btu/h/ft².
    ''' </summary>
    Public Function FindControlIssues() As Building.RoomCollection


        Dim MinCoolingDelta As Measure(Of UnitPowerFlux) = Nothing


        Dim RetVal As New Building.RoomCollection
        Dim rms As New Building.RoomCollection
        ' Rooms are gathered from every floorplan in the current document, not only the drawing
        ' being rendered.
        For Each drawing As FloorplanDrawing In AW.CurrentDocument.Floorplans
            For Each r In drawing.Rooms
                If r.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then
                    rms.Add(r)
                End If
            Next
        Next

        For Each z In AW.CurrentDocument.Zones
            ' The minimum is reset for each zone, so zones never influence one another.
            MinCoolingDelta = Nothing
            Dim zrms As New Building.RoomCollection
            zrms.Clear()
            For Each rm In rms
                If rm.Zone.ID = z.ID Then
                    zrms.Add(rm)
                End If
            Next
            For Each r In zrms
                If r.IsRadiantCooling Then
                    Dim rmdelta = r.FloorRadiantPanel.CoolingDifferential
                    If MinCoolingDelta IsNot Nothing Then
                        ' Unlike GetRoomDifferential, zero and negative differentials are skipped
                        ' here rather than clamped. The minimum is therefore the smallest strictly
                        ' positive value.
                        If (rmdelta > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2) AndAlso (rmdelta < MinCoolingDelta) Then MinCoolingDelta = rmdelta
                    Else
                        If (rmdelta > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2) Then MinCoolingDelta = rmdelta
                    End If
                End If
            Next
            ' A zone with no positive differential contributes no rooms.
            If (MinCoolingDelta IsNot Nothing) AndAlso (MinCoolingDelta > 0 * UnitPowerFlux.Btu_per_Hour_per_ft2) Then
                For Each rm In zrms
                    Dim rmdelta = rm.FloorRadiantPanel.CoolingDifferential
                    ' Every tubed room in the zone is compared here, including rooms that are not
                    ' radiant cooling. With differentials 2, 4 and 6.5, the minimum is 2, and the
                    ' rooms at 4 (excess 2) and 6.5 (excess 4.5) are returned.
                    If rmdelta - MinCoolingDelta > 1 * UnitPowerFlux.Btu_per_Hour_per_ft2 Then
                        RetVal.Add(rm)
                    End If
                Next
            End If
        Next
        Return RetVal

    End Function

End Class
