' Shades radiant rooms by how much supplemental heat they need, warns where the required floor
' surface temperature exceeds the target, and prints per-area supplemental heat with a small
' legend. Zone colours are refreshed before each drawing render. Each room then gets a fill in the
' before-entity hook, and after the drawing a value text is placed at every radiant room's label
' point. The screen legend pairs white with OK and blue with supplemental required, matching the
' fills.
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

Public Class SupplementalHeatView
    Implements IRenderView

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
        ' Zone colours are set again on every render of the drawing.
        drawing.Document.Zones.SetZoneColors()
    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
        If TypeOf entity Is Room Then
            Dim Room As Room = DirectCast(entity, Room)
            Dim heatloss As Measure(Of UnitPower) = Room.Heatloss
            ' Rooms with tubing areas get a graded fill; radiant rooms without any get solid blue
            ' in the branch below.
            If Room.FloorRadiantPanel.RadiantTubingAreas.Count > 0 Then
                Dim supHeat As Measure(Of UnitPower) = Room.SupplementalHeat
                ' supFact is the negated ratio of supplemental heat to heat loss, or 0 when
                ' supplemental heat is not positive. With positive heat loss it comes out
                ' negative, so the blue branch runs: 2000 over 8000 gives -0.25, then 255 - 0.25 ×
                ' 150 = 217.5, which CInt rounds to 218, giving colour (218, 218, 255). Zero
                ' supplemental heat gives white.
                Dim supFact As Double = If(supHeat > UnitPower.Zero, -(supHeat / heatloss).DimensionlessValue, 0)
                Dim fillColor As Color

                ' This branch is reached only when the ratio is negative, that is, when
                ' supplemental heat and heat loss have opposite signs. Capping the factor at 1 in
                ' either branch keeps the shaded channels between 105 and 255.
                If supFact > 0 Then
                    supFact = Math.Min(supFact, 1)
                    Dim redShade As Integer
                    redShade = CInt(255 - supFact * 150)
                    fillColor = Color.FromArgb(255, 255, redShade, redShade)
                Else
                    supFact = Math.Max(supFact, -1)
                    Dim shiftColor As Integer
                    shiftColor = CInt(255 + supFact * 150)
                    fillColor = Color.FromArgb(255, shiftColor, shiftColor, 255)
                End If
                renderlist.Add(New CADBrushStyle(fillColor))
                Dim cad As New CADFilledPolygon(Room.RoomBoundary.Polygon.Points.ToPointF())
                renderlist.Add(cad)

                ' The warning appears only when the required surface temperature exceeds the
                ' target by more than half a Fahrenheit degree. For example, a required 86.0 °F
                ' against a target of 85.4 °F gives 85.5 > 85.4, so the warning shows.
                If Room.FloorRadiantPanel.Heating_RequiredSurfaceTemp - 0.5 * UnitTemperatureDiff.Fahernheit > Room.FloorRadiantPanel.Heating_TargetSurfaceTemp Then
                    renderlist.Add(New CADBrushStyle(Color.Red))
                    ' The warning text is anchored at the room centroid, not at the label point
                    ' used for the value text.
                    renderlist.Add(New CADText(Room.RoomBoundary.Polygon.Centroid.ToPointF(), "Surface Temp Warning!", 4, ContentAlignment.BottomLeft, "ARIAL", FontStyle.Bold))
                End If

            ElseIf Room.HeatingType = HeatingType.Radiant Then
                ' No radiant panel so could be during the design process
                renderlist.Add(New CADBrushStyle(Color.Blue))
                Dim cad As New CADFilledPolygon(Room.RoomBoundary.Polygon.Points.ToPointF())
                renderlist.Add(cad)
            End If
        End If

    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Supplemental Heating"
        End Get
    End Property

    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
        Dim floorplan As FloorplanDrawing = DirectCast(drawing, FloorplanDrawing)
        For Each currentRoom In floorplan.Rooms()
            If currentRoom.HeatingType = HeatingType.Radiant Then
                Dim pnt As PointG = currentRoom.Polygon.LabelPoint
                ' ValueText gives the number without units, unlike the labels in the
                ' surface-temperature view; the value is supplemental heat per unit of interior
                ' area.
                Dim txt As String = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.ValueText(currentRoom.SupplementalHeat / currentRoom.InteriorArea)
                renderlist.Add(New CADBrushStyle(Color.Black))
                renderlist.Add(New CADText(pnt.ToPointF, txt, 25, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Regular))
            End If
        Next
    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
        Dim dpiRatio As Double = HighDPITools.DPIRatio(App.AW.MainForm)
        Dim barwidth As Integer = CInt(100 * dpiRatio)
        Using vr As ViewRenderer = renderer.GetScreenRenderer()
            ' The legend box is 220 pixels tall, and its width scales with DPI the same way as in
            ' the surface-temperature legend.
            vr.FillRectangle(Color.White, New Rectangle(10, 10, barwidth, 220))
            vr.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, barwidth, 220))
            ' Each legend row sits 20 pixels below the previous one, with its text raised 2 pixels
            ' to line up with the 10-pixel swatch.
            Dim ystart As Integer = 15
            ystart += 20
            vr.FillRectangle(Color.White, New Rectangle(13, ystart, 10, 10))
            vr.DrawRectangle(Pens.Black, New Rectangle(13, ystart, 10, 10))
            Using fnt As New Font("ARIAL", 10)
                vr.DrawString($"OK", fnt, Color.Black, 25, ystart - 2)
            End Using
            ystart += 20
            vr.FillRectangle(Color.Blue, New Rectangle(13, ystart, 10, 10))
            Using fnt As New Font("ARIAL", 10)
                vr.DrawString("Supplemental" & vbNewLine & "Required", fnt, Color.Black, 25, ystart - 2)
            End Using
            ystart += 20
        End Using
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub
End Class
