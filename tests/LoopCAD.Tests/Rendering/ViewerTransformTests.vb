Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Rendering.Renderers

Namespace Rendering

    ''' <summary>
    ''' The drawing view's coordinate rules (drawing y up, zoom and pan about the cursor, fitting
    ''' extents), the input hand-off, and how render lists transform, filter and recolour.
    ''' </summary>
    Public Class ViewerTransformTests

        ''' <summary>Records the points each drawing call receives.</summary>
        Private Class RecordingRenderer
            Implements IEntityRenderer2D
            Public Calls As New List(Of String)
            Public Points As New List(Of PointF())
            Public Sub SetPen(color As Color, width As Single, dashStyle As DashStyle) Implements IEntityRenderer2D.SetPen
                Calls.Add("pen")
            End Sub
            Public Sub SetBrush(color As Color) Implements IEntityRenderer2D.SetBrush
                Calls.Add("brush")
            End Sub
            Public Sub DrawPolyline(points As PointF()) Implements IEntityRenderer2D.DrawPolyline
                Calls.Add("polyline") : Me.Points.Add(points)
            End Sub
            Public Sub DrawPolygon(points As PointF()) Implements IEntityRenderer2D.DrawPolygon
                Calls.Add("polygon") : Me.Points.Add(points)
            End Sub
            Public Sub FillPolygon(points As PointF(), fillColor As Color) Implements IEntityRenderer2D.FillPolygon
                Calls.Add("fill") : Me.Points.Add(points)
            End Sub
            Public Sub DrawText(point As PointF, text As String, height As Single, alignment As ContentAlignment, fontName As String, style As FontStyle, angle As Single) Implements IEntityRenderer2D.DrawText
                Calls.Add("text " & height) : Me.Points.Add(New PointF() {point})
            End Sub
        End Class

        Private Shared Function NewViewer() As CADViewer2
            Dim v As New CADViewer2
            v.ClientSize = New Size(200, 100)
            v.Zoom = 2
            v.Center = New PointF(10, 5)
            Return v
        End Function

        <Fact>
        Public Sub ScreenAndDrawingCoordinatesMapBothWaysWithDrawingYUp()
            Using v = NewViewer()
                ' The middle pixel shows the centre; 20 pixels right and up is 10 units right and up.
                Assert.Equal(New PointF(10, 5), v.ScreenToWorld(100, 50))
                Assert.Equal(New PointF(20, 15), v.ScreenToWorld(120, 30))
                Assert.Equal(New Point(120, 30), v.WorldToWindow(New PointF(20, 15)))
            End Using
        End Sub

        <Fact>
        Public Sub ZoomKeepsThePointUnderTheCursorAndPanFollowsTheMouse()
            Using v = NewViewer()
                Dim before As PointF = v.ScreenToWorld(150, 20)
                v.ZoomAt(2.5, 150, 20)
                Assert.Equal(5.0, v.Zoom, 6)
                Dim after As PointF = v.ScreenToWorld(150, 20)
                Assert.Equal(before.X, after.X, 4)
                Assert.Equal(before.Y, after.Y, 4)

                ' Dragging right and down by 10 pixels moves the drawing with the mouse.
                Dim c As PointF = v.Center
                v.Pan(10, 10)
                Assert.Equal(c.X - 2, v.Center.X, 4)
                Assert.Equal(c.Y + 2, v.Center.Y, 4)
                Assert.Throws(Of ArgumentOutOfRangeException)(Sub() v.Zoom = 0)
            End Using
        End Sub

        <Fact>
        Public Sub ZoomExtentsFitsTheRenderListWithItsMargin()
            Using v = NewViewer()
                v.ClientSize = New Size(220, 120)
                Dim l As New EntityList2D
                l.Add(New CADLine(0, 0, 100, 0))
                l.Add(New CADText(New PointF(100, 50), "x", 2))
                v.Entities = l
                v.ZoomExtents()
                ' 90% of 220 x 120 is 198 x 108: width limits, 1.98 pixels a unit.
                Assert.Equal(1.98, v.Zoom, 4)
                Assert.Equal(New PointF(50, 25), v.Center)
                ' An empty list leaves the view alone.
                v.Entities = New EntityList2D
                v.ZoomExtents()
                Assert.Equal(1.98, v.Zoom, 4)
            End Using
        End Sub

        <Fact>
        Public Sub TheBackgroundDrawingIsScaledTurnedThenPlaced()
            Using v = NewViewer()
                ' Feet drawing units (12 inches each), turned a quarter, inserted at (100, 50):
                ' the drawing's (1, 0) lands 12 inches above the insert point.
                v.SetBackgroundDrawingTransform(New PointF(100, 50), 12, 90)
                Dim p As PointF() = {New PointF(1, 0)}
                v.BackgroundMatrix.TransformPoints(p)
                Assert.Equal(100, p(0).X, 3)
                Assert.Equal(62, p(0).Y, 3)

                Dim dwg As String = IO.Path.GetTempFileName
                Try
                    IO.File.WriteAllBytes(dwg, System.Text.Encoding.ASCII.GetBytes("AC1027" & New String(ChrW(0), 20)))
                    Dim info = v.SetBackgroundDrawing(dwg)
                    Assert.Equal("AC1027", info.Version)
                    Assert.Equal(New String() {"0"}, v.GetLayerNames.ToArray)
                    v.SetLayerVisible("0", False)
                    Assert.False(v.GetLayerVisible("0"))
                    ' Nothing is read from the drawing, so nothing snaps to it.
                    Assert.Empty(v.DWGSnapPoints)
                    Assert.Equal(Single.MaxValue, v.SnapToDWG(100, 50).X)

                    IO.File.WriteAllText(dwg, "not a drawing")
                    Assert.Throws(Of IO.InvalidDataException)(Function() v.SetBackgroundDrawing(dwg))
                    Assert.Null(v.SetBackgroundDrawing(""))
                    Assert.Empty(v.GetLayerNames)
                Finally
                    IO.File.Delete(dwg)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub RenderListsScaleThenRotateThenMove()
            Dim l As New EntityList2D
            l.Add(New CADPenStyle(Color.Red, 2))
            l.Add(New CADLine(1, 0, 1, 1))
            l.Add(New CADText(New PointF(1, 0), "a", 3))
            Dim r As New RecordingRenderer
            ' Scale 2, quarter turn, then move 10 right: (1, 0) -> (2, 0) -> (0, 2) -> (10, 2).
            l.Render2D(r, 10, 0, 2, 2, Math.PI / 2)
            Assert.Equal(New String() {"pen", "polyline", "text 6"}, r.Calls.ToArray)
            Assert.Equal(10, r.Points(0)(0).X, 4)
            Assert.Equal(2, r.Points(0)(0).Y, 4)
            Assert.Equal(8, r.Points(0)(1).X, 4)
            Assert.Equal(2, r.Points(0)(1).Y, 4)
            ' The list itself is unchanged.
            Assert.Equal(New RectangleF(1, 0, 0, 1), l.BoundingRectangle)
        End Sub

        <Fact>
        Public Sub LinesOnlyKeepsOutlinesAndRecolouringBlendsEachStyle()
            Dim l As New EntityList2D
            l.Add(New CADBrushStyle(Color.Red))
            l.Add(New CADFilledPolygon(New PointF() {New PointF(0, 0), New PointF(4, 0), New PointF(0, 3)}))
            l.Add(New CADText(New PointF(9, 9), "label", 1))
            l.Add(New CADArc(New PointF(0, 0), 1, 0, Math.PI))
            Dim lines = l.FilterToLinesOnly
            Dim r As New RecordingRenderer
            lines.Render2D(r)
            Assert.Equal(New String() {"polygon", "polyline"}, r.Calls.ToArray)
            ' The half circle ends on the far side.
            Assert.Equal(-1, r.Points(1).Last.X, 4)
            Assert.Equal(New RectangleF(-1, 0, 5, 3), lines.BoundingRectangle)
            Assert.Equal(RectangleF.Empty, New EntityList2D().BoundingRectangle)

            Assert.Equal(Color.FromArgb(255, 255, 128, 128), CType(l.FadeColor(0.5)(0), CADBrushStyle).Color)
            ' No saturation leaves the grey of red's luminance, 0.299 x 255.
            Assert.Equal(Color.FromArgb(255, 76, 76, 76), CType(l.MuteColors(0)(0), CADBrushStyle).Color)
        End Sub

        <Fact>
        Public Sub ThumbnailsDrawWithDrawingYUp()
            Dim l As New EntityList2D
            l.Add(New CADBrushStyle(Color.Black))
            ' A square in the top left quarter of a 0..10 drawing.
            l.Add(New CADFilledPolygon(New PointF() {New PointF(0, 5), New PointF(5, 5), New PointF(5, 10), New PointF(0, 10)}))
            l.Add(New CADLine(0, 0, 10, 0))
            Using bmp As Bitmap = CType(GDIPlusRenderer.GenerateThumbnail(l, 100, 100), Bitmap)
                Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(25, 25).ToArgb)
                Assert.Equal(Color.White.ToArgb, bmp.GetPixel(25, 75).ToArgb)
            End Using
        End Sub

        <Fact>
        Public Sub ALegendGradientRunsFromItsFirstColourAtTheBottomToItsSecondAtTheTop()
            ' The temperature legends label their top with the hot value and fill hot rooms red.
            Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp), vr As New Belderio.CAD.ViewRenderer(g, New Matrix, New Rectangle(0, 0, 200, 200))
                vr.FillGradiantRectangle(Color.FromArgb(255, 255, 200, 200), Color.FromArgb(255, 255, 0, 0), 80, 40, 100, 190)
                Assert.True(bmp.GetPixel(90, 45).G < 40)
                Assert.True(bmp.GetPixel(90, 185).G > 160)
            End Using
        End Sub

    End Class

End Namespace

Namespace Rendering

    ''' <summary>Hatch line families clipped to a polygon and cut into dashes.</summary>
    Public Class HatchTests

        <Fact>
        Public Sub HatchLinesAreClippedToThePolygonAndDashed()
            Dim square As New Belderio.CAD.Geometry.Polygon
            square.Points.AddNew(0, 0)
            square.Points.AddNew(10, 0)
            square.Points.AddNew(10, 10)
            square.Points.AddNew(0, 10)
            Dim p As New Belderio.CAD.HatchPattern
            p.HatchItems.AddNew(0, 0, 1, 0, 2, {})
            Dim lines = Belderio.CAD.Hatch.VectorizeHatch(square, p)
            ' y = 1, 3, 5, 7, 9, each across the whole square.
            Assert.Equal(5, lines.Count)
            Assert.Equal(New RectangleF(0, 1, 10, 8), lines.BoundingRectangle)

            ' Dash 2, gap 1 from x = 0: 0-2, 3-5, 6-8, 9-10 on each line; at scale 2 the
            ' spacing is 4 (y = 2, 6) and the dashes 0-4, 6-10.
            p.HatchItems(0).Dashes = {2, -1}
            Assert.Equal(20, Belderio.CAD.Hatch.VectorizeHatch(square, p).Count)
            Dim scaled = Belderio.CAD.Hatch.VectorizeHatch(square, p, 2)
            Assert.Equal(4, scaled.Count)
            Assert.Equal(New PointF() {New PointF(6, 2), New PointF(10, 2)}, scaled(1).Points)
        End Sub

    End Class

End Namespace
