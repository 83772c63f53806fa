' Shades radiant cooling rooms by their minimum floor surface temperature, rewrites room and
' circuit labels, and paints a legend. BeforeRenderEntity fills each qualifying room on a
' blue-to-white scale from 45 to 75 °F and sets its label to load and temperature text.
' AfterRenderDrawing adds a large average surface temperature label at each such room's label
' point, and AfterPaint draws the legend box in screen pixels. BeforeRenderDrawing and BeforePaint
' return at once, and every entity stays visible.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.UI


Public Class CoolingSurfaceTemperatureView
    Implements CAD.Application.IRenderView

    ''' <summary>
    ''' These are the bounds of the colour scale in degrees Fahrenheit. The factor 8.5 in
    ''' BeforeRenderEntity equals 255 / (MaxTemp − MinTemp), which is 255 / 30.
    ''' </summary>
    Private Const MinTemp As Integer = 45
    Private Const MaxTemp As Integer = 75

    ''' <summary>
    ''' Returns this view's display name
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Cooling Surface Temperature"
        End Get
    End Property

    Public Sub AfterRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity

    End Sub

    Public Sub BeforeRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As Rendering.EntityList2D) Implements IRenderView.BeforeRenderEntity
        If TypeOf entity Is Room Then
            Dim r = CType(entity, Room)
            ' All three checks must hold. A room without a panel or without a minimum surface
            ' temperature gets no fill and keeps its label.
            If r.IsRadiantCooling AndAlso r.FloorRadiantPanel IsNot Nothing AndAlso r.FloorRadiantPanel.Cooling_MinSurfaceTemp IsNot Nothing Then
                ' Converting to Fahrenheit first keeps the scale in the same units as MinTemp,
                ' whatever units the document uses.
                Dim stm As Double = r.FloorRadiantPanel.Cooling_MinSurfaceTemp.ConvertTo(Units.UnitTemperature.Fahernheit)
                ' vv is 8.5·(temp − 45), clamped to 0..255, and it feeds both red and green while
                ' blue stays at 255. So 45 °F or colder gives 0, which is pure blue; 60 °F gives
                ' 127.5, rounded to 128; and 75 °F or warmer gives 255, which is white.
                Dim vv As Integer = CInt(Math.Min(255, Math.Max(0, 8.5 * (stm - MinTemp))))
                renderlist.Add(New CADPenStyle(Color.Black, 1))
                renderlist.Add(New CADBrushStyle(Color.FromArgb(255, vv, vv, 255)))
                Dim pf = New CADFilledPolygon(r.RoomBoundary.Polygon.Points.ToPointF)
                ' The fill colour is set on the polygon as well as through the brush style added
                ' above.
                pf.FillColor = Color.FromArgb(255, vv, vv, 255)
                renderlist.Add(pf)
                ' The label text is written onto the room entity itself, so it stays until
                ' something sets it again.
                r.Label.Text = r.Name & vbCrLf & "Unit Load: " & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValueUnitsText(r.FloorRadiantPanel.Cooling_ActualUnitOutput) & vbCrLf & "Surface Temp: " & LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueUnitsText(r.FloorRadiantPanel.Cooling_AverageSurfaceTemp)
                If r.Cooling_Supplemental > Units.UnitPower.Zero Then
                    ' Supplemental cooling is shown per unit of interior area, and only when it is
                    ' above zero.
                    r.Label.Text &= vbCrLf & "Supplemental: " & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(r.Cooling_Supplemental / r.InteriorArea)
                End If
            End If
        End If
        ' In this view, circuit labels are reset to the plain name.
        If TypeOf entity Is Circuit Then entity.Label.Text = entity.Name
    End Sub

    ''' <summary>
    ''' Labels each radiant cooling room with its average surface temperature
    ''' </summary>
    ''' <param name="drawing">CAD Drawing object</param>
    ''' <param name="renderlist">2D Entity List</param>
    Public Sub AfterRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As Rendering.EntityList2D) Implements IRenderView.AfterRenderDrawing
        Dim fpd = CType(drawing, Document.FloorplanDrawing)
        For Each room In fpd.Rooms
            ' Unlike the fill, this label only needs a panel, not a minimum surface temperature,
            ' and it shows the average temperature rather than the minimum.
            If room.IsRadiantCooling AndAlso room.FloorRadiantPanel IsNot Nothing Then
                Dim pt As PointG = room.Polygon.LabelPoint
                Dim sb As String = LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplateSmall.ValueUnitsText(room.FloorRadiantPanel.Cooling_AverageSurfaceTemp)
                renderlist.Add(New CADBrushStyle(Color.Black))
                renderlist.Add(New CAD.Rendering.Entities2D.CADText(pt.ToPointF, sb, 25, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Regular))
            End If
        Next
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


    ''' <summary>
    ''' Draws the surface temperature legend
    ''' </summary>
    ''' <param name="renderer"></param>
    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint
        ' The legend box width scales with the main form's DPI ratio, giving 100 at a ratio of 1
        ' and 150 at 1.5. The height and the text positions stay fixed.
        Dim r = HighDPITools.DPIRatio(App.AW.MainForm)
        Dim w = CInt(100 * r)
        Using pdr = renderer.GetScreenRenderer
            pdr.FillRectangle(Color.White, New Rectangle(10, 10, w, 200))
            pdr.DrawRectangle(Pens.DodgerBlue, New Rectangle(10, 10, w, 200))
            Dim br As New LinearGradientBrush(New Rectangle(0, 40, 20, 150), Color.FromArgb(255, 0, 0, 255), Color.FromArgb(255, 255, 255, 255), -90)
            ' The legend gradient uses the same blue and white end colours as the room fill.
            pdr.FillGradiantRectangle(Color.FromArgb(255, 0, 0, 255), Color.FromArgb(255, 255, 255, 255), 80, 20, 100, 190)
            Using fnt = New Font("ARIAL", 10)
                pdr.DrawString("Surface Temp", fnt, Color.Black, 15, 15)
                ' Any unit other than Fahrenheit shows Celsius labels. 24 °C and 7 °C are the
                ' rounded Celsius values of 75 °F and 45 °F, with the warm label at y 40 and the
                ' cold label at y 170.
                If Not LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.Unit.Equals(Units.UnitTemperature.Fahernheit) Then
                    pdr.DrawString("24 °C", fnt, Color.Black, 25, 40)
                    pdr.DrawString("7 °C", fnt, Color.Black, 25, 170)
                Else
                    pdr.DrawString("75 °F", fnt, Color.Black, 25, 40)
                    pdr.DrawString("45 °F", fnt, Color.Black, 25, 170)
                End If
                br.Dispose()
            End Using
        End Using
    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint
        Return
    End Sub

End Class
