' Stand-in for the drawing engine's 2D display entities: the plain items a render list holds
' (pen and brush styles, lines, polylines, polygons, fills, arcs, circles, text). Each one
' draws itself through an IEntityRenderer2D, which the GDI+ stand-in renderer implements.
Imports System.Drawing.Drawing2D
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Rendering.Entities2D

    ''' <summary>
    ''' One item of a 2D render list. Style items change the pen or brush for the items after
    ''' them; shape items are drawn with the current pen or brush.
    ''' </summary>
    Public MustInherit Class Entity2D

        ''' <summary>Number of straight segments an arc or circle is drawn with per full turn.</summary>
        Public Const SegmentsPerTurn As Integer = 72

        ''' <summary>Draws the item through the renderer.</summary>
        Public MustOverride Sub Render(ByVal target As IEntityRenderer2D)

        ''' <summary>A copy of the item with its points passed through the matrix.</summary>
        Public MustOverride Function Transform(ByVal matrix As Matrix) As Entity2D

        ''' <summary>The points the item covers, in drawing units; empty for style items.</summary>
        Public Overridable ReadOnly Property Points() As PointF()
            Get
                Return New PointF() {}
            End Get
        End Property

        ''' <summary>
        ''' The outline of the item as plain lines, or Nothing when it has none (styles, text).
        ''' </summary>
        Public Overridable Function ToOutline() As Entity2D
            Return Nothing
        End Function

        ''' <summary>A copy of the item with each of its colours passed through the function.</summary>
        Public Overridable Function ChangeColor(ByVal change As Func(Of Color, Color)) As Entity2D
            Return Me
        End Function

        ''' <summary>The points passed through the matrix, as a new array.</summary>
        Protected Shared Function TransformPoints(ByVal pts As PointF(), ByVal matrix As Matrix) As PointF()
            Dim result As PointF() = CType(pts.Clone, PointF())
            If result.Length > 0 Then matrix.TransformPoints(result)
            Return result
        End Function
    End Class

    ''' <summary>Sets the pen for the lines and outlines that follow it in the list.</summary>
    Public Class CADPenStyle
        Inherits Entity2D

#Region "Variables"
        Private m_color As Color
        Private m_width As Single
        Private m_dashStyle As DashStyle
#End Region

        ''' <summary>A pen of the colour, width in screen pixels and dash style.</summary>
        Public Sub New(ByVal color As Color, Optional ByVal width As Single = 1, Optional ByVal dashStyle As DashStyle = DashStyle.Solid)
            m_color = color
            m_width = width
            m_dashStyle = dashStyle
        End Sub

        ''' <summary>The pen colour.</summary>
        Public ReadOnly Property Color() As Color
            Get
                Return m_color
            End Get
        End Property

        ''' <summary>The pen width in screen pixels.</summary>
        Public ReadOnly Property Width() As Single
            Get
                Return m_width
            End Get
        End Property

        ''' <summary>The dash style.</summary>
        Public ReadOnly Property DashStyle() As DashStyle
            Get
                Return m_dashStyle
            End Get
        End Property

        Public Overrides Sub Render(ByVal target As IEntityRenderer2D)
            target.SetPen(m_color, m_width, m_dashStyle)
        End Sub

        Public Overrides Function Transform(ByVal matrix As Matrix) As Entity2D
            Return Me
        End Function

        Public Overrides Function ChangeColor(ByVal change As Func(Of Color, Color)) As Entity2D
            Return New CADPenStyle(change(m_color), m_width, m_dashStyle)
        End Function
    End Class

    ''' <summary>Sets the brush for the fills and text that follow it in the list.</summary>
    Public Class CADBrushStyle
        Inherits Entity2D

        Private m_color As Color

        ''' <summary>A solid brush of the colour.</summary>
        Public Sub New(ByVal color As Color)
            m_color = color
        End Sub

        ''' <summary>A solid brush of the colour made see-through to the alpha (0 clear to 255 solid).</summary>
        Public Sub New(ByVal color As Color, ByVal alpha As Integer)
            m_color = Color.FromArgb(Math.Max(0, Math.Min(255, alpha)), color)
        End Sub

        ''' <summary>The brush colour.</summary>
        Public ReadOnly Property Color() As Color
            Get
                Return m_color
            End Get
        End Property

        Public Overrides Sub Render(ByVal target As IEntityRenderer2D)
            target.SetBrush(m_color)
        End Sub

        Public Overrides Function Transform(ByVal matrix As Matrix) As Entity2D
            Return Me
        End Function

        Public Overrides Function ChangeColor(ByVal change As Func(Of Color, Color)) As Entity2D
            Return New CADBrushStyle(change(m_color))
        End Function
    End Class

    ''' <summary>An open chain of straight segments through its points.</summary>
    Public Class CADPolyline
        Inherits Entity2D

        Protected m_points As PointF()

        ''' <summary>A chain through the points in order.</summary>
        Public Sub New(ByVal points As PointF())
            m_points = points
        End Sub

        Public Overrides ReadOnly Property Points() As PointF()
            Get
                Return m_points
            End Get
        End Property

        Public Overrides Sub Render(ByVal target As IEntityRenderer2D)
            If m_points.Length > 1 Then target.DrawPolyline(m_points)
        End Sub

        Public Overrides Function Transform(ByVal matrix As Matrix) As Entity2D
            Return New CADPolyline(TransformPoints(m_points, matrix))
        End Function

        Public Overrides Function ToOutline() As Entity2D
            Return Me
        End Function
    End Class

    ''' <summary>A straight line between two points.</summary>
    Public Class CADLine
        Inherits CADPolyline

        ''' <summary>A line from x1, y1 to x2, y2.</summary>
        Public Sub New(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
            MyBase.New(New PointF() {New PointF(CSng(x1), CSng(y1)), New PointF(CSng(x2), CSng(y2))})
        End Sub

        ''' <summary>A line along the vector.</summary>
        Public Sub New(ByVal vector As Vector)
            Me.New(vector.X1, vector.Y1, vector.X2, vector.Y2)
        End Sub

        Public Overrides Function Transform(ByVal matrix As Matrix) As Entity2D
            Dim p As PointF() = TransformPoints(m_points, matrix)
            Return New CADLine(p(0).X, p(0).Y, p(1).X, p(1).Y)
        End Function
    End Class

    ''' <summary>A closed outline through its points.</summary>
    Public Class CADPolygon
        Inherits CADPolyline

        ''' <summary>An outline through the points, closed back to the first.</summary>
        Public Sub New(ByVal points As PointF())
            MyBase.New(points)
        End Sub

        ''' <summary>The outline of the rectangle.</summary>
        Public Sub New(ByVal rect As RectangleF)
            MyBase.New(New PointF() {rect.Location, New PointF(rect.Right, rect.Top), New PointF(rect.Right, rect.Bottom), New PointF(rect.Left, rect.Bottom)})
        End Sub

        Public Overrides Sub Render(ByVal target As IEntityRenderer2D)
            If m_points.Length > 1 Then target.DrawPolygon(m_points)
        End Sub

        Public Overrides Function Transform(ByVal matrix As Matrix) As Entity2D
            Return New CADPolygon(TransformPoints(m_points, matrix))
        End Function
    End Class

    ''' <summary>
    ''' A polygon filled with the current brush, or with FillColor when that is set.
    ''' </summary>
    Public Class CADFilledPolygon
        Inherits Entity2D

        Private m_points As PointF()
        Private m_fillColor As Color = Color.Empty

        ''' <summary>A filled area bounded by the points.</summary>
        Public Sub New(ByVal points As PointF())
            m_points = points
        End Sub

        ''' <summary>The fill colour; Color.Empty fills with the current brush.</summary>
        Public Property FillColor() As Color
            Get
                Return m_fillColor
            End Get
            Set(ByVal value As Color)
                m_fillColor = value
            End Set
        End Property

        Public Overrides ReadOnly Property Points() As PointF()
            Get
                Return m_points
            End Get
        End Property

        Public Overrides Sub Render(ByVal target As IEntityRenderer2D)
            If m_points.Length > 2 Then target.FillPolygon(m_points, m_fillColor)
        End Sub

        Public Overrides Function Transform(ByVal matrix As Matrix) As Entity2D
            Return New CADFilledPolygon(TransformPoints(m_points, matrix)) With {.FillColor = m_fillColor}
        End Function

        Public Overrides Function ToOutline() As Entity2D
            Return New CADPolygon(m_points)
        End Function

        Public Overrides Function ChangeColor(ByVal change As Func(Of Color, Color)) As Entity2D
            If m_fillColor.IsEmpty Then Return Me
            Return New CADFilledPolygon(m_points) With {.FillColor = change(m_fillColor)}
        End Function
    End Class

    ''' <summary>
    ''' A circular arc from the start angle through the sweep angle (radians, counter-clockwise).
    ''' It is drawn as a chain of short segments so that any transform applies to it.
    ''' </summary>
    Public Class CADArc
        Inherits CADPolyline

        ''' <summary>An arc about the centre.</summary>
        Public Sub New(ByVal center As PointF, ByVal radius As Double, ByVal startAngle As Double, ByVal sweepAngle As Double)
            MyBase.New(ArcPoints(center, radius, startAngle, sweepAngle))
        End Sub

        ''' <summary>Points along the arc, at most 5 degrees apart.</summary>
        Friend Shared Function ArcPoints(ByVal center As PointF, ByVal radius As Double, ByVal startAngle As Double, ByVal sweepAngle As Double) As PointF()
            Dim n As Integer = Math.Max(2, CInt(Math.Ceiling(Math.Abs(sweepAngle) / (2 * Math.PI) * SegmentsPerTurn)))
            Dim pts(n) As PointF
            For i As Integer = 0 To n
                Dim a As Double = startAngle + sweepAngle * i / n
                pts(i) = New PointF(CSng(center.X + radius * Math.Cos(a)), CSng(center.Y + radius * Math.Sin(a)))
            Next
            Return pts
        End Function
    End Class

    ''' <summary>A circle outline.</summary>
    Public Class CADCircle
        Inherits CADPolygon

        ''' <summary>A circle about the centre.</summary>
        Public Sub New(ByVal center As PointF, ByVal radius As Double)
            MyBase.New(CircleOutline(center, radius))
        End Sub

        Private Shared Function CircleOutline(ByVal center As PointF, ByVal radius As Double) As PointF()
            Dim pts As PointF() = CADArc.ArcPoints(center, radius, 0, 2 * Math.PI)
            ReDim Preserve pts(pts.Length - 2)
            Return pts
        End Function
    End Class

    ''' <summary>
    ''' Text placed at a point. Its height is in drawing units, so it grows and shrinks with
    ''' the zoom; the alignment says which part of the text sits on the point.
    ''' </summary>
    Public Class CADText
        Inherits Entity2D

#Region "Variables"
        Private m_point As PointF
        Private m_text As String
        Private m_height As Single
        Private m_alignment As ContentAlignment
        Private m_fontName As String
        Private m_fontStyle As FontStyle
        Private m_angle As Single
#End Region

        ''' <summary>Text of the height in drawing units at the point.</summary>
        Public Sub New(ByVal point As PointF, ByVal text As String, ByVal height As Single, Optional ByVal alignment As ContentAlignment = ContentAlignment.MiddleCenter, Optional ByVal fontName As String = "Arial", Optional ByVal style As FontStyle = FontStyle.Regular)
            Me.New(point, text, height, alignment, fontName, style, 0)
        End Sub

        Private Sub New(ByVal point As PointF, ByVal text As String, ByVal height As Single, ByVal alignment As ContentAlignment, ByVal fontName As String, ByVal style As FontStyle, ByVal angle As Single)
            m_point = point
            m_text = text
            m_height = height
            m_alignment = alignment
            m_fontName = fontName
            m_fontStyle = style
            m_angle = angle
        End Sub

        ''' <summary>The text.</summary>
        Public ReadOnly Property Text() As String
            Get
                Return m_text
            End Get
        End Property

        ''' <summary>The text height in drawing units.</summary>
        Public ReadOnly Property Height() As Single
            Get
                Return m_height
            End Get
        End Property

        Public Overrides ReadOnly Property Points() As PointF()
            Get
                Return New PointF() {m_point}
            End Get
        End Property

        Public Overrides Sub Render(ByVal target As IEntityRenderer2D)
            If Not String.IsNullOrEmpty(m_text) Then target.DrawText(m_point, m_text, m_height, m_alignment, m_fontName, m_fontStyle, m_angle)
        End Sub

        ''' <summary>
        ''' Moves the insertion point; the height follows the matrix's scale and the baseline its
        ''' rotation.
        ''' </summary>
        Public Overrides Function Transform(ByVal matrix As Matrix) As Entity2D
            Dim pts As PointF() = TransformPoints(New PointF() {m_point, New PointF(m_point.X + 1, m_point.Y)}, matrix)
            Dim dx As Double = pts(1).X - pts(0).X
            Dim dy As Double = pts(1).Y - pts(0).Y
            Dim scale As Double = Math.Sqrt(dx * dx + dy * dy)
            Return New CADText(pts(0), m_text, CSng(m_height * scale), m_alignment, m_fontName, m_fontStyle, CSng(m_angle + Math.Atan2(dy, dx)))
        End Function
    End Class

End Namespace
