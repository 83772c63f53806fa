' Stand-in for the drawing engine's renderer: draws 2D display entities on a GDI+ Graphics.
' Points in drawing units go through a world-to-device matrix; pen widths stay in pixels, so
' lines keep their weight at every zoom.
Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD

Namespace Belderio.CAD.Rendering.Renderers

    ''' <summary>
    ''' Draws 2D display entities and plain shapes on a Graphics through a world-to-device matrix.
    ''' </summary>
    Public Class GDIPlusRenderer
        Implements IEntityRenderer2D, IDisposable

#Region "Variables"
        Private m_graphics As Graphics
        Private m_matrix As Matrix
        Private m_matrixStack As New Stack(Of Matrix)
        Private m_penColor As Color = Color.Black
        Private m_penWidth As Single = 1
        Private m_dashStyle As DashStyle = DashStyle.Solid
        Private m_brush As Brush = New SolidBrush(Color.Black)
        Private m_brushColor As Color = Color.Black
        Private m_drawMode As RendererLogicalDrawMode = RendererLogicalDrawMode.Normal
#End Region

        ''' <summary>A renderer drawing on the graphics, mapping drawing units to pixels with the matrix.</summary>
        Public Sub New(ByVal graphics As Graphics, ByVal worldToDevice As Matrix)
            m_graphics = graphics
            m_matrix = If(worldToDevice, New Matrix)
        End Sub

#Region "State"
        ''' <summary>The graphics drawn on.</summary>
        Public ReadOnly Property Graphics() As Graphics
            Get
                Return m_graphics
            End Get
        End Property

        ''' <summary>The current world-to-device matrix.</summary>
        Public ReadOnly Property Matrix() As Matrix
            Get
                Return m_matrix
            End Get
        End Property

        ''' <summary>Makes the matrix current, keeping the one before for PopMatrix.</summary>
        Public Sub PushMatrix(ByVal matrix As Matrix)
            m_matrixStack.Push(m_matrix)
            m_matrix = matrix
        End Sub

        ''' <summary>Goes back to the matrix before the last PushMatrix.</summary>
        Public Sub PopMatrix()
            If m_matrixStack.Count > 0 Then m_matrix = m_matrixStack.Pop
        End Sub

        ''' <summary>Sets how new drawing combines with the old.</summary>
        Public Sub SetLogicalDrawMode(ByVal mode As RendererLogicalDrawMode)
            m_drawMode = mode
        End Sub

        ''' <summary>Pixels per drawing unit along x under the current matrix.</summary>
        Public Function ScaleFactor() As Double
            Dim v As PointF() = {New PointF(1, 0)}
            m_matrix.TransformVectors(v)
            Return Math.Sqrt(v(0).X * v(0).X + v(0).Y * v(0).Y)
        End Function

        ''' <summary>The points in device pixels.</summary>
        Public Function ToDevice(ByVal points As PointF()) As PointF()
            Dim result As PointF() = CType(points.Clone, PointF())
            If result.Length > 0 Then m_matrix.TransformPoints(result)
            Return result
        End Function

        Private Function DrawColor(ByVal c As Color) As Color
            If m_drawMode = RendererLogicalDrawMode.Xor Then Return Color.FromArgb(c.A, 255 - c.R, 255 - c.G, 255 - c.B)
            Return c
        End Function

        Private Function MakePen() As Pen
            Dim p As New Pen(DrawColor(m_penColor), m_penWidth)
            p.DashStyle = m_dashStyle
            Return p
        End Function

        ''' <summary>Sets a hatch brush of the colour and style for the fills that follow.</summary>
        Public Sub SetHatchBrush(ByVal color As Color, ByVal style As HatchStyle)
            m_brush.Dispose()
            m_brushColor = color
            m_brush = New HatchBrush(style, color, Color.Transparent)
        End Sub
#End Region

#Region "IEntityRenderer2D"
        Public Sub SetPen(ByVal color As Color, ByVal width As Single, ByVal dashStyle As DashStyle) Implements IEntityRenderer2D.SetPen
            m_penColor = color
            m_penWidth = width
            m_dashStyle = dashStyle
        End Sub

        Public Sub SetBrush(ByVal color As Color) Implements IEntityRenderer2D.SetBrush
            m_brush.Dispose()
            m_brushColor = color
            m_brush = New SolidBrush(color)
        End Sub

        Public Sub DrawPolyline(ByVal points As PointF()) Implements IEntityRenderer2D.DrawPolyline
            If points.Length < 2 Then Return
            Using p As Pen = MakePen()
                m_graphics.DrawLines(p, ToDevice(points))
            End Using
        End Sub

        Public Sub DrawPolygon(ByVal points As PointF()) Implements IEntityRenderer2D.DrawPolygon
            If points.Length < 2 Then Return
            Using p As Pen = MakePen()
                m_graphics.DrawPolygon(p, ToDevice(points))
            End Using
        End Sub

        Public Sub FillPolygon(ByVal points As PointF(), ByVal fillColor As Color) Implements IEntityRenderer2D.FillPolygon
            If points.Length < 3 Then Return
            If fillColor.IsEmpty And m_drawMode <> RendererLogicalDrawMode.Xor Then
                m_graphics.FillPolygon(m_brush, ToDevice(points))
            Else
                Using b As New SolidBrush(DrawColor(If(fillColor.IsEmpty, m_brushColor, fillColor)))
                    m_graphics.FillPolygon(b, ToDevice(points))
                End Using
            End If
        End Sub

        Public Sub DrawText(ByVal point As PointF, ByVal text As String, ByVal height As Single, ByVal alignment As ContentAlignment, ByVal fontName As String, ByVal style As FontStyle, ByVal angle As Single) Implements IEntityRenderer2D.DrawText
            ' The baseline direction and text size on the device follow the matrix.
            Dim dir As PointF() = {New PointF(CSng(Math.Cos(angle)), CSng(Math.Sin(angle)))}
            m_matrix.TransformVectors(dir)
            Dim pixels As Double = height * Math.Sqrt(dir(0).X * dir(0).X + dir(0).Y * dir(0).Y)
            If pixels < 1 Or pixels > 4000 Then Return
            Using f As New Font(fontName, CSng(pixels), style, GraphicsUnit.Pixel), b As New SolidBrush(DrawColor(m_brushColor))
                DrawDeviceText(text, f, b, ToDevice(New PointF() {point})(0), alignment, CSng(Math.Atan2(dir(0).Y, dir(0).X) * 180 / Math.PI))
            End Using
        End Sub
#End Region

#Region "Device drawing"
        ''' <summary>
        ''' Draws text at a device point; the alignment says which part of the text box sits on
        ''' the point, and the box turns by angleDegrees about it.
        ''' </summary>
        Public Sub DrawDeviceText(ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal point As PointF, ByVal alignment As ContentAlignment, ByVal angleDegrees As Single)
            Dim size As SizeF = m_graphics.MeasureString(text, font)
            Dim dx As Single = 0
            Dim dy As Single = 0
            Select Case alignment
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    dx = -size.Width / 2
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    dx = -size.Width
            End Select
            Select Case alignment
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    dy = -size.Height / 2
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    dy = -size.Height
            End Select
            Dim state As GraphicsState = m_graphics.Save
            m_graphics.TranslateTransform(point.X, point.Y)
            If angleDegrees <> 0 Then m_graphics.RotateTransform(angleDegrees)
            m_graphics.DrawString(text, font, brush, dx, dy)
            m_graphics.Restore(state)
        End Sub

        ''' <summary>Fills a device rectangle with the colour.</summary>
        Public Sub FillDeviceRectangle(ByVal color As Color, ByVal rect As RectangleF)
            Using b As New SolidBrush(DrawColor(color))
                m_graphics.FillRectangle(b, rect)
            End Using
        End Sub
#End Region

#Region "Thumbnails"
        ''' <summary>
        ''' A picture of the whole list, fitted with a 5% margin into a white image of the size,
        ''' y upwards.
        ''' </summary>
        Public Shared Function GenerateThumbnail(ByVal entities As EntityList2D, ByVal width As Integer, ByVal height As Integer) As Image
            Dim bmp As New Bitmap(Math.Max(1, width), Math.Max(1, height))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.SmoothingMode = SmoothingMode.AntiAlias
                Dim bounds As RectangleF = entities.BoundingRectangle
                If bounds.Width > 0 Or bounds.Height > 0 Then
                    Using r As New GDIPlusRenderer(g, FitMatrix(bounds, New Rectangle(0, 0, bmp.Width, bmp.Height), 0.05))
                        entities.Render2D(r)
                    End Using
                End If
            End Using
            Return bmp
        End Function

        ''' <summary>
        ''' The world-to-device matrix that centres the drawing rectangle in the device
        ''' rectangle at the largest scale leaving the margin (a fraction of each side), y up.
        ''' </summary>
        Public Shared Function FitMatrix(ByVal world As RectangleF, ByVal device As Rectangle, ByVal margin As Double) As Matrix
            Dim usableW As Double = device.Width * (1 - 2 * margin)
            Dim usableH As Double = device.Height * (1 - 2 * margin)
            Dim scale As Double
            If world.Width <= 0 Then
                scale = usableH / world.Height
            ElseIf world.Height <= 0 Then
                scale = usableW / world.Width
            Else
                scale = Math.Min(usableW / world.Width, usableH / world.Height)
            End If
            Return WorldToDevice(New PointF(world.X + world.Width / 2, world.Y + world.Height / 2), scale, device)
        End Function

        ''' <summary>
        ''' The matrix putting the drawing point at the centre of the device rectangle, at the scale
        ''' in pixels per drawing unit, with drawing y pointing up the screen.
        ''' </summary>
        Public Shared Function WorldToDevice(ByVal center As PointF, ByVal scale As Double, ByVal device As Rectangle) As Matrix
            Dim s As Single = CSng(scale)
            Return New Matrix(s, 0, 0, -s, CSng(device.X + device.Width / 2 - center.X * scale), CSng(device.Y + device.Height / 2 + center.Y * scale))
        End Function
#End Region

        ''' <summary>Releases the brush.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            m_brush.Dispose()
        End Sub
    End Class

End Namespace
