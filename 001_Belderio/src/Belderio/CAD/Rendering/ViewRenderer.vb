' Part of the stand-in for the drawing engine: the renderer handed to render views, commands
' and editors while the drawing is painted. It draws with GDI+ through a world-to-device
' matrix; GetScreenRenderer gives one that draws in plain pixels over the same surface.
Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Renderers

Namespace Belderio.CAD

    ''' <summary>How new drawing combines with what is already drawn.</summary>
    Public Enum RendererLogicalDrawMode
        ''' <summary>Draws over what is there.</summary>
        Normal = 0
        ''' <summary>Same as Normal.</summary>
        Copy = 1
        ''' <summary>Draws in the inverse of the pen colour, as GDI+ has no raster XOR.</summary>
        [Xor] = 2
    End Enum

    ''' <summary>
    ''' Draws shapes given in drawing units on the view, with a current pen and fill.
    ''' </summary>
    Public Class ViewRenderer
        Implements IDisposable

#Region "Variables"
        Private m_engine As GDIPlusRenderer
        Private m_viewport As Rectangle
        Private m_ownsGraphics As Boolean
        Private m_position As PointF
#End Region

        ''' <summary>
        ''' A renderer on the graphics; the matrix maps drawing units to pixels of the viewport.
        ''' When ownsGraphics is set, Dispose also disposes the graphics.
        ''' </summary>
        Public Sub New(ByVal graphics As Graphics, ByVal worldToDevice As Matrix, ByVal viewport As Rectangle, Optional ByVal ownsGraphics As Boolean = False)
            m_engine = New GDIPlusRenderer(graphics, worldToDevice)
            m_viewport = viewport
            m_ownsGraphics = ownsGraphics
        End Sub

        ''' <summary>The GDI+ renderer underneath, for drawing render lists.</summary>
        Public ReadOnly Property Engine() As GDIPlusRenderer
            Get
                Return m_engine
            End Get
        End Property

#Region "Matrices"
        ''' <summary>A renderer over the same surface drawing in pixels, origin top left.</summary>
        Public Function GetScreenRenderer() As ViewRenderer
            Return New ViewRenderer(m_engine.Graphics, New Matrix, m_viewport)
        End Function

        ''' <summary>The pixel rectangle of the view.</summary>
        Public Function GetScreenViewport() As Rectangle
            Return m_viewport
        End Function

        ''' <summary>
        ''' Until PopMatrix, one drawing unit is one pixel, from the bottom left corner of the
        ''' view with y upwards.
        ''' </summary>
        Public Sub ApplyScreenTransformMatrix_BottomLeft()
            m_engine.PushMatrix(New Matrix(1, 0, 0, -1, m_viewport.Left, m_viewport.Bottom))
        End Sub

        ''' <summary>
        ''' Until PopMatrix, one drawing unit is one pixel, from the top left corner of the view
        ''' with y downwards, as screen coordinates.
        ''' </summary>
        Public Sub ApplyScreenTransformMatrix_TopLeft()
            m_engine.PushMatrix(New Matrix(1, 0, 0, 1, m_viewport.Left, m_viewport.Top))
        End Sub

        ''' <summary>Goes back to the matrix before the last Apply... call.</summary>
        Public Sub PopMatrix()
            m_engine.PopMatrix()
        End Sub
#End Region

#Region "Pen and fill"
        ''' <summary>Sets the pen: width in pixels, dash style.</summary>
        Public Sub SetPen(ByVal color As Color, ByVal width As Single, Optional ByVal dashStyle As DashStyle = DashStyle.Solid)
            m_engine.SetPen(color, width, dashStyle)
        End Sub

        ''' <summary>Sets a solid fill colour.</summary>
        Public Sub SetFillColor(ByVal color As Color)
            m_engine.SetBrush(color)
        End Sub

        ''' <summary>Sets a hatched fill of the colour; style is a HatchStyle value.</summary>
        Public Sub SetFillBrush(ByVal color As Color, ByVal style As Integer)
            m_engine.SetHatchBrush(color, CType(style, HatchStyle))
        End Sub

        ''' <summary>Sets how new drawing combines with the old.</summary>
        Public Sub SetLogicalDrawMode(ByVal mode As RendererLogicalDrawMode)
            m_engine.SetLogicalDrawMode(mode)
        End Sub
#End Region

#Region "Shapes in drawing units"
        ''' <summary>Sets the current position.</summary>
        Public Sub MoveTo(ByVal point As PointF)
            m_position = point
        End Sub

        ''' <summary>Draws a line and leaves the current position at its end.</summary>
        Public Sub DrawLine(ByVal point1 As PointF, ByVal point2 As PointF)
            m_engine.DrawPolyline(New PointF() {point1, point2})
            m_position = point2
        End Sub

        ''' <summary>
        ''' Draws an arc about the centre from startAngle through sweepAngle, both in degrees
        ''' counter-clockwise; the current position moves to its end.
        ''' </summary>
        Public Sub DrawArc(ByVal center As PointF, ByVal radius As Double, ByVal startAngle As Double, ByVal sweepAngle As Double)
            Dim pts As PointF() = Entities2D.CADArc.ArcPoints(center, radius, startAngle * Math.PI / 180, sweepAngle * Math.PI / 180)
            m_engine.DrawPolyline(pts)
            m_position = pts(pts.Length - 1)
        End Sub

        ''' <summary>Draws a vector as a line.</summary>
        Public Sub DrawVector(ByVal vector As Vector)
            If vector IsNot Nothing Then DrawLine(vector.Point1.ToPointF, vector.Point2.ToPointF)
        End Sub

        ''' <summary>Draws each vector as a line.</summary>
        Public Sub DrawVectors(ByVal vectors As IEnumerable(Of Vector))
            If vectors Is Nothing Then Return
            For Each v As Vector In vectors
                DrawVector(v)
            Next
        End Sub

        ''' <summary>Draws the polyline's segments.</summary>
        Public Sub DrawPolyline(ByVal polyline As Polyline)
            m_engine.DrawPolyline(polyline.Points.ToPointF)
        End Sub

        ''' <summary>Draws the polygon's outline.</summary>
        Public Sub DrawPolygon(ByVal polygon As Polygon)
            DrawPolygon(polygon.Points.ToPointF)
        End Sub

        ''' <summary>Draws the closed outline through the points.</summary>
        Public Sub DrawPolygon(ByVal points As PointF())
            m_engine.DrawPolygon(points)
        End Sub

        ''' <summary>Fills the polygon with the fill.</summary>
        Public Sub FillPolygon(ByVal polygon As Polygon)
            FillPolygon(polygon.Points.ToPointF)
        End Sub

        ''' <summary>Fills the area inside the points with the fill.</summary>
        Public Sub FillPolygon(ByVal points As PointF())
            m_engine.FillPolygon(points, Color.Empty)
        End Sub

        ''' <summary>Draws the outline of the rectangle from x, y of the width and height.</summary>
        Public Sub DrawRectangle(ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double)
            m_engine.DrawPolygon(RectanglePoints(x, y, width, height))
        End Sub
#End Region

#Region "Shapes with their own pen or colour"
        ''' <summary>Draws the rectangle's outline with the pen.</summary>
        Public Sub DrawRectangle(ByVal pen As Pen, ByVal rect As Rectangle)
            Using p As Pen = CType(pen.Clone, Pen)
                m_engine.Graphics.DrawPolygon(p, m_engine.ToDevice(RectanglePoints(rect.X, rect.Y, rect.Width, rect.Height)))
            End Using
        End Sub

        ''' <summary>Fills the rectangle with the colour.</summary>
        Public Sub FillRectangle(ByVal color As Color, ByVal rect As Rectangle)
            m_engine.FillPolygon(RectanglePoints(rect.X, rect.Y, rect.Width, rect.Height), color)
        End Sub

        ''' <summary>
        ''' Fills the rectangle from left, top to right, bottom with a gradient from color1 at
        ''' the bottom to color2 at the top.
        ''' </summary>
        Public Sub FillGradiantRectangle(ByVal color1 As Color, ByVal color2 As Color, ByVal left As Single, ByVal top As Single, ByVal right As Single, ByVal bottom As Single)
            Dim pts As PointF() = m_engine.ToDevice(New PointF() {New PointF(left, top), New PointF(right, bottom)})
            Dim r As RectangleF = RectangleF.FromLTRB(Math.Min(pts(0).X, pts(1).X), Math.Min(pts(0).Y, pts(1).Y), Math.Max(pts(0).X, pts(1).X), Math.Max(pts(0).Y, pts(1).Y))
            If r.Width <= 0 Or r.Height <= 0 Then Return
            Using b As New LinearGradientBrush(New PointF(r.X, pts(1).Y), New PointF(r.X, pts(0).Y), color1, color2)
                m_engine.Graphics.FillRectangle(b, r)
            End Using
        End Sub

        ''' <summary>Draws text with its top left corner at x, y.</summary>
        Public Sub DrawString(ByVal text As String, ByVal font As Font, ByVal color As Color, ByVal x As Single, ByVal y As Single)
            Using b As New SolidBrush(color)
                m_engine.DrawDeviceText(text, font, b, m_engine.ToDevice(New PointF() {New PointF(x, y)})(0), ContentAlignment.TopLeft, 0)
            End Using
        End Sub

        ''' <summary>The size of the text in pixels.</summary>
        Public Function MeasureString(ByVal text As String, ByVal font As Font) As SizeF
            Return m_engine.Graphics.MeasureString(text, font)
        End Function
#End Region

        Private Shared Function RectanglePoints(ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double) As PointF()
            Return New PointF() {New PointF(CSng(x), CSng(y)), New PointF(CSng(x + width), CSng(y)), New PointF(CSng(x + width), CSng(y + height)), New PointF(CSng(x), CSng(y + height))}
        End Function

        ''' <summary>Releases the pen and fill, and the graphics when this renderer made it.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            m_engine.Dispose()
            If m_ownsGraphics Then m_engine.Graphics.Dispose()
        End Sub
    End Class

End Namespace
