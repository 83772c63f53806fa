' Stand-in for the chart of DataDynamics ActiveReports (ChartControl with DataDynamics.ActiveReports.Chart
' and .Chart.Graphics): the chart's object model, drawn with GDI+ as a picture on the report page.
Imports System.Drawing.Drawing2D
Imports DataDynamics.ActiveReports.Chart
Imports DataDynamics.ActiveReports.Document

Namespace DataDynamics.ActiveReports.Chart.Graphics

    Public Enum LineStyle
        None = 0
        Solid = 1
    End Enum

    Public Enum GradientType
        Vertical = 0
    End Enum

    Public Enum BackdropStyle
        Transparent = 0
        Solid = 1
        Gradient = 2
    End Enum

    Public Enum PicturePutStyle
        Normal = 0
        Stretched = 1
    End Enum

    Public Enum AntiAliasMode
        None = 0
        Graphics = 1
    End Enum

    Public Enum ProjectionType
        Orthogonal = 0
    End Enum

    ''' <summary>
    ''' A pen: colour, width in pixels and style.
    ''' </summary>
    Public Class Line
        Public Sub New()
            Me.New(Drawing.Color.Black, 1, LineStyle.Solid)
        End Sub
        Public Sub New(ByVal color As Color, ByVal style As LineStyle)
            Me.New(color, 1, style)
        End Sub
        Public Sub New(ByVal color As Color, ByVal weight As Integer)
            Me.New(color, weight, LineStyle.Solid)
        End Sub
        Public Sub New(ByVal color As Color, ByVal weight As Integer, ByVal style As LineStyle)
            Me.Color = color : Me.Weight = weight : Me.Style = style
        End Sub
        Public Property Color() As Color
        Public Property Weight() As Integer
        Public Property Style() As LineStyle
        ''' <summary>Whether the line draws at all.</summary>
        Friend ReadOnly Property Shows() As Boolean
            Get
                Return Style <> LineStyle.None AndAlso Color.A > 0 AndAlso Weight > 0
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A fill: style, two colours for gradients, hatch and picture.
    ''' </summary>
    Public Class Backdrop
        Public Sub New(ByVal style As BackdropStyle, ByVal color As Color, ByVal color2 As Color, ByVal gradient As GradientType, ByVal hatch As HatchStyle, ByVal picture As Image, ByVal putStyle As PicturePutStyle)
            Me.Style = style : Me.Color = color : Me.Color2 = color2 : Me.Gradient = gradient : Me.Hatch = hatch : Me.Picture = picture : Me.PicturePutStyle = putStyle
        End Sub
        Public Sub New(ByVal color As Color)
            Me.New(BackdropStyle.Solid, color, color, GradientType.Vertical, HatchStyle.DottedGrid, Nothing, PicturePutStyle.Stretched)
        End Sub
        Public Sub New(ByVal color As Color, ByVal alpha As Byte)
            Me.New(Drawing.Color.FromArgb(alpha, color))
        End Sub
        Public Property Style() As BackdropStyle
        Public Property Color() As Color
        Public Property Color2() As Color
        Public Property Gradient() As GradientType
        Public Property Hatch() As HatchStyle
        Public Property Picture() As Image
        Public Property PicturePutStyle() As PicturePutStyle

        ''' <summary>Fills r with the backdrop.</summary>
        Friend Sub Fill(ByVal g As Drawing.Graphics, ByVal r As RectangleF)
            ' This stub paints only solid fills and gradients, the gradient always running top to
            ' bottom from Color to Color2 whatever Gradient says; Hatch, Picture and
            ' PicturePutStyle are never drawn, unlike the ActiveReports backdrop, which can fill
            ' with a hatch pattern or a picture.
            If Style = BackdropStyle.Transparent OrElse r.Width <= 0 OrElse r.Height <= 0 Then Return
            Using b As Brush = If(Style = BackdropStyle.Gradient, CType(New LinearGradientBrush(r, Color, Color2, 90.0F), Brush), New SolidBrush(Color))
                g.FillRectangle(b, r)
            End Using
        End Sub
    End Class

    ''' <summary>A point in 3D.</summary>
    Public Structure Point3d
        Public Sub New(ByVal x As Single, ByVal y As Single, ByVal z As Single)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public X As Single
        Public Y As Single
        Public Z As Single
    End Structure

End Namespace

Namespace DataDynamics.ActiveReports.Chart

    Public Enum ChartType
        Bar2D = 0
        Line = 1
        Doughnut = 2
    End Enum

    Public Enum Alignment
        TopLeft = 0
        TopCenter = 1
        TopRight = 2
        Left = 3
        Center = 4
        Right = 5
        BottomLeft = 6
        BottomCenter = 7
        BottomRight = 8
    End Enum

    Public Enum DockType
        Top = 0
        Bottom = 1
        Left = 2
        Right = 3
    End Enum

    Public Enum AxisType
        Numerical = 0
        Categorical = 1
    End Enum

    Public Enum LightType
        InfiniteDirectional = 0
    End Enum

    <Flags()> Public Enum UIOptions
        None = 0
        ForceHitTesting = 1
    End Enum

    Public Enum MarkerStyle
        None = 0
        Labeled = 1
    End Enum

    ''' <summary>A fill used by chart areas, legends and points.</summary>
    Public Class BackdropItem
        Inherits Graphics.Backdrop
        Public Sub New(ByVal style As Graphics.BackdropStyle, ByVal color As Color, ByVal color2 As Color, ByVal gradient As Graphics.GradientType, ByVal hatch As HatchStyle, ByVal picture As Image, ByVal putStyle As Graphics.PicturePutStyle)
            MyBase.New(style, color, color2, gradient, hatch, picture, putStyle)
        End Sub
        Public Sub New(ByVal color As Color)
            MyBase.New(color)
        End Sub
        Public Sub New(ByVal color As Color, ByVal alpha As Byte)
            MyBase.New(color, alpha)
        End Sub
    End Class

    ''' <summary>An outline with a shadow.</summary>
    Public Class Border
        Public Sub New(ByVal line As Graphics.Line, ByVal shadow As Integer, ByVal shadowColor As Color)
            Me.Line = line : Me.Shadow = shadow : Me.ShadowColor = shadowColor
        End Sub
        Public Property Line() As Graphics.Line
        Public Property Shadow() As Integer
        Public Property ShadowColor() As Color
        ''' <summary>The outline's line style.</summary>
        Public Property Style() As Graphics.LineStyle
            Get
                Return Line.Style
            End Get
            Set(ByVal value As Graphics.LineStyle)
                Line.Style = value
            End Set
        End Property
    End Class

    ''' <summary>A colour and a font, optionally turned.</summary>
    Public Class FontInfo
        Public Sub New(ByVal color As Color, ByVal font As Font)
            Me.New(color, font, 0)
        End Sub
        Public Sub New(ByVal color As Color, ByVal font As Font, ByVal angle As Single)
            Me.Color = color : Me.Font = font : Me.Angle = angle
        End Sub
        Public Property Color() As Color
        Public Property Font() As Font
        Public Property Angle() As Single
    End Class

    ''' <summary>Tick marks and grid lines of an axis.</summary>
    Public Class Tick
        Public Sub New(ByVal gridLine As Graphics.Line, ByVal tickLine As Graphics.Line, ByVal [step] As Double, ByVal length As Single, ByVal visible As Boolean)
            Me.GridLine = gridLine : Me.TickLine = tickLine : Me.Step = [step] : Me.Length = length : Me.Visible = visible
        End Sub
        Public Property GridLine() As Graphics.Line
        Public Property TickLine() As Graphics.Line
        Public Property [Step]() As Double
        Public Property Length() As Single
        Public Property Visible() As Boolean
    End Class

    Public Class Light
        Public Sub New(ByVal source As Graphics.Point3d, ByVal type As LightType, ByVal ambient As Single)
            Me.Source = source : Me.Type = type : Me.Ambient = ambient
        End Sub
        Public Property Source() As Graphics.Point3d
        Public Property Type() As LightType
        Public Property Ambient() As Single
    End Class

    Public Class Projection
        Public Sub New(ByVal type As Graphics.ProjectionType, ByVal horizontal As Single, ByVal vertical As Single, ByVal zDepth As Single, ByVal angle As Single)
            Me.Type = type : Me.HorizontalRotation = horizontal : Me.VerticalRotation = vertical : Me.ZDepthRatio = zDepth : Me.Angle = angle
        End Sub
        Public Property Type() As Graphics.ProjectionType
        Public Property HorizontalRotation() As Single
        Public Property VerticalRotation() As Single
        Public Property ZDepthRatio() As Single
        Public Property Angle() As Single
    End Class

    Public Class GridLayout
        Public Sub New(ByVal rows As Integer, ByVal columns As Integer)
            Me.Rows = rows : Me.Columns = columns
        End Sub
        Public Property Rows() As Integer
        Public Property Columns() As Integer
    End Class

    ''' <summary>Base of an axis.</summary>
    Public Class AxisBase
        Public Property Name() As String = String.Empty
        Public Property Visible() As Boolean = True
        Public Property Title() As String = String.Empty
        Public Property TitleFont() As FontInfo = New FontInfo(Color.Black, New Font("Arial", 8))
        Public Property LabelFont() As FontInfo = New FontInfo(Color.Black, New Font("Arial", 8))
        Public Property LabelsVisible() As Boolean = True
        Public Property LabelsGap() As Integer
        Public Property Line() As Graphics.Line = New Graphics.Line()
        Public Property MajorTick() As Tick = New Tick(New Graphics.Line(), New Graphics.Line(), 0, 5, True)
        Public Property MinorTick() As Tick = New Tick(New Graphics.Line(), New Graphics.Line(), 0, 0, False)
        Public Property Position() As Double
        Public Property TickOffset() As Double
        Public Property SmartLabels() As Boolean = True
        Public Property AxisType() As AxisType
    End Class

    ''' <summary>An axis of a chart area.</summary>
    Public Class Axis
        Inherits AxisBase
    End Class

    ''' <summary>A list of named chart objects.</summary>
    Public Class NamedList(Of T)
        Inherits CollectionBase
        Private m_Name As Func(Of T, String)
        Friend Sub New(ByVal name As Func(Of T, String))
            m_Name = name
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                Return CType(List(index), T)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal name As String) As T
            Get
                Return List.Cast(Of T)().FirstOrDefault(Function(x) String.Equals(m_Name(x), name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Function Add(ByVal item As T) As Integer
            Return List.Add(item)
        End Function
        Public Sub AddRange(ByVal items As T())
            For Each i As T In items
                List.Add(i)
            Next
        End Sub
    End Class

    ''' <summary>The plot area of a chart.</summary>
    Public Class ChartArea
        Private m_Axes As New NamedList(Of AxisBase)(Function(a) a.Name)
        Public ReadOnly Property Axes() As NamedList(Of AxisBase)
            Get
                Return m_Axes
            End Get
        End Property
        Public Property Name() As String = String.Empty
        Public Property AntiAliasMode() As Graphics.AntiAliasMode
        Public Property Backdrop() As Graphics.Backdrop
        Public Property Border() As Border
        Public Property Light() As Light
        Public Property Projection() As Projection
    End Class

    ''' <summary>A text above, below or beside the chart.</summary>
    Public Class Title
        Public Property Name() As String = String.Empty
        Public Property Text() As String = String.Empty
        Public Property Alignment() As Alignment = Alignment.TopCenter
        Public Property Backdrop() As Graphics.Backdrop
        Public Property Border() As Border
        Public Property DockArea() As ChartArea
        Public Property Docking() As DockType = DockType.Top
        Public Property Font() As FontInfo = New FontInfo(Color.Black, New Font("Arial", 8))
        Public Property Visible() As Boolean = True
    End Class

    ''' <summary>The key of series or points.</summary>
    Public Class Legend
        Public Property Name() As String = String.Empty
        Public Property Alignment() As Alignment = Alignment.Right
        Public Property Backdrop() As Graphics.Backdrop
        Public Property Border() As Border
        Public Property DockArea() As ChartArea
        Public Property Header() As Title
        Public Property Footer() As Title
        Public Property GridLayout() As GridLayout
        Public Property LabelsFont() As FontInfo = New FontInfo(Color.Black, New Font("Arial", 8))
        Public Property MarginX() As Integer
        Public Property MarginY() As Integer
        Public Property Visible() As Boolean = True
    End Class

    ''' <summary>The text shown at a marker.</summary>
    Public Class LabelInfo
        Public Property Backdrop() As Graphics.Backdrop = New Graphics.Backdrop(Color.Transparent)
        Public Property Border() As Border = New Border(New Graphics.Line(), 0, Color.Black)
        Public Property Alignment() As Alignment = Alignment.Center
        ''' <summary>Label format: {Name} for the point's name, {Value} for its value.</summary>
        Public Property Format() As String = "{Value}"
        Public Property Font() As FontInfo = New FontInfo(Color.Black, New Font("Arial", 8))
    End Class

    ''' <summary>The mark drawn at each point.</summary>
    Public Class Marker
        Public Property Style() As MarkerStyle
        Public Property Label() As LabelInfo
    End Class

    ''' <summary>Y values of a point.</summary>
    Public Class DoubleArray
        Inherits List(Of Double)
        Public Sub New(ByVal values As Double())
            MyBase.New(values)
        End Sub
    End Class

    ''' <summary>One value of a series.</summary>
    Public Class DataPoint
        Public Sub New(ByVal xValue As Object, ByVal yValues As DoubleArray, ByVal empty As Boolean)
            Me.XValue = xValue : Me.YValues = yValues : Me.IsEmpty = empty
        End Sub
        Public Property XValue() As Object
        Public Property YValues() As DoubleArray
        Public Property IsEmpty() As Boolean
        Public Property LegendText() As String = String.Empty
        Public Property Backdrop() As Graphics.Backdrop
    End Class

    ''' <summary>The points of a series.</summary>
    Public Class DataPointCollection
        Inherits List(Of DataPoint)
        ''' <summary>Replaces the points with one point per pair of x and y values.</summary>
        Public Sub DataBindXY(ByVal xValues As IEnumerable, ByVal yValues As IEnumerable)
            Clear()
            Dim ys = yValues.Cast(Of Object)().ToList()
            Dim i As Integer = 0
            For Each x As Object In xValues
                If i >= ys.Count Then Exit For
                Add(New DataPoint(x, New DoubleArray({CDbl(ys(i))}), False))
                i += 1
            Next
        End Sub
    End Class

    ''' <summary>A data series and how it is drawn.</summary>
    Public Class Series
        Private m_Points As New DataPointCollection
        Private m_Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Public Property Name() As String = String.Empty
        Public Property Type() As ChartType
        ''' <summary>The series' pen and colour; Nothing takes a colour of the chart's palette.</summary>
        Public Property Line() As Graphics.Line
        Public Property Legend() As Legend = New Legend()
        Public Property Marker() As Marker
        Public ReadOnly Property Points() As DataPointCollection
            Get
                Return m_Points
            End Get
        End Property
        ''' <summary>Custom properties of the chart type (HoleSize, Radius ...).</summary>
        Public ReadOnly Property Properties() As Dictionary(Of String, Object)
            Get
                Return m_Properties
            End Get
        End Property
    End Class

    ''' <summary>The series of a chart.</summary>
    Public Class SeriesCollection
        Inherits List(Of Series)
    End Class

End Namespace

Namespace DataDynamics.ActiveReports

    ''' <summary>
    ''' A chart on the report page: titles, one plot area and its series, drawn as a picture.
    ''' </summary>
    Public Class ChartControl
        Inherits ARControl

        Private m_Areas As New NamedList(Of ChartArea)(Function(a) a.Name)
        Private m_Legends As New NamedList(Of Legend)(Function(l) l.Name)
        Private m_Titles As New NamedList(Of Title)(Function(t) t.Name)
        Private m_Series As New SeriesCollection

        Public ReadOnly Property ChartAreas() As NamedList(Of ChartArea)
            Get
                Return m_Areas
            End Get
        End Property
        Public ReadOnly Property Legends() As NamedList(Of Legend)
            Get
                Return m_Legends
            End Get
        End Property
        Public ReadOnly Property Titles() As NamedList(Of Title)
            Get
                Return m_Titles
            End Get
        End Property
        Public ReadOnly Property Series() As SeriesCollection
            Get
                Return m_Series
            End Get
        End Property
        Public Property AutoRefresh() As Boolean
        Public Property Backdrop() As Chart.Graphics.Backdrop
        Public Property ChartBorder() As Chart.Border
        Public Property UIOptions() As UIOptions

        Private Shared ReadOnly Palette As Color() = {Color.SteelBlue, Color.DarkOrange, Color.ForestGreen, Color.Firebrick, Color.MediumPurple, Color.Goldenrod}

        ''' <summary>
        ''' In this stub the chart's Axes, Light, Projection, AntiAliasMode, ChartBorder and every
        ''' Border and shadow are ignored, and the result is always a flat 2D picture, whereas
        ''' ActiveReports draws axis lines, titles and ticks from the area's axes and honours 3D
        ''' projection and borders.
        ''' </summary>
        Friend Overrides Sub Render(ByVal page As Page, ByVal x As Single, ByVal y As Single, ByVal h As Single)
            If Width <= 0 OrElse h <= 0 Then Return
            Const dpi As Single = 150
            Dim bmp As New Bitmap(Math.Max(1, CInt(Width * dpi)), Math.Max(1, CInt(h * dpi)))
            bmp.SetResolution(dpi, dpi)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.Clear(Color.White)
                Dim r As New RectangleF(0, 0, bmp.Width, bmp.Height)
                If Backdrop IsNot Nothing Then Backdrop.Fill(g, r)
                For Each t As Title In m_Titles
                    If Not t.Visible OrElse String.IsNullOrEmpty(t.Text) Then Continue For
                    Using f As New Font(t.Font.Font.FontFamily, t.Font.Font.SizeInPoints * dpi / 72, t.Font.Font.Style, GraphicsUnit.Pixel), b As New SolidBrush(t.Font.Color)
                        Dim th As Single = g.MeasureString(t.Text, f).Height
                        Dim tr As New RectangleF(r.X, If(t.Docking = DockType.Bottom, r.Bottom - th, r.Y), r.Width, th)
                        g.DrawString(t.Text, f, b, tr, New StringFormat With {.Alignment = StringAlignment.Center})
                        ' Titles are always centred, and any docking other than Bottom stacks them
                        ' at the top in this stub; ActiveReports places a title by its Alignment
                        ' and can dock it to the left or right side.
                        If t.Docking = DockType.Bottom Then r.Height -= th Else r = New RectangleF(r.X, r.Y + th, r.Width, r.Height - th)
                    End Using
                Next
                Dim legend As Legend = m_Legends.Cast(Of Legend)().FirstOrDefault(Function(l) l.Visible)
                Dim entries As New List(Of KeyValuePair(Of String, Color))
                Dim plot As RectangleF = RectangleF.Inflate(r, -0.08F * dpi, -0.08F * dpi)
                Using f As New Font("Arial", 7 * dpi / 72, GraphicsUnit.Pixel)
                    If m_Series.Count > 0 AndAlso m_Series(0).Type = ChartType.Doughnut Then
                        ' The pie and its labels keep left of a shown legend.
                        DrawDoughnut(g, If(legend Is Nothing, plot, New RectangleF(plot.X, plot.Y, plot.Width - 1.2F * dpi, plot.Height)), m_Series(0), f, entries)
                    Else
                        DrawBars(g, plot, f, entries)
                    End If
                    ' The legend is always a plain column at the right edge of the plot in this
                    ' stub, with Alignment, Backdrop, Border, Header, Footer and GridLayout
                    ' ignored; ActiveReports lays out its legend from these settings.
                    If legend IsNot Nothing Then
                        Dim ly As Single = plot.Y
                        For Each e In entries
                            Using b As New SolidBrush(e.Value)
                                g.FillRectangle(b, plot.Right - 1.2F * dpi, ly, 0.08F * dpi, 0.08F * dpi)
                            End Using
                            g.DrawString(e.Key.Replace(vbCrLf, " "), f, Brushes.Black, plot.Right - 1.1F * dpi, ly - 0.02F * dpi)
                            ly += f.Height
                        Next
                    End If
                End Using
            End Using
            page.Items.Add(New ImageItem With {.Bounds = New RectangleF(x, y, Width, h), .Image = bmp})
        End Sub

        Private Shared Sub DrawDoughnut(ByVal g As Drawing.Graphics, ByVal plot As RectangleF, ByVal s As Series, ByVal f As Font, ByVal entries As List(Of KeyValuePair(Of String, Color)))
            Dim total As Double = s.Points.Where(Function(p) p IsNot Nothing).Sum(Function(p) Math.Max(0, p.YValues(0)))
            ' The labels lie 0.56 of the pie's width from its centre: the pie is sized so the widest and tallest fit beside it.
            Dim labels As SizeF() = If(s.Marker IsNot Nothing AndAlso s.Marker.Label IsNot Nothing, s.Points.Where(Function(p) p IsNot Nothing).Select(Function(p) g.MeasureString(s.Marker.Label.Format.Replace("{Name}", CStr(p.XValue)).Replace("{Value}", p.YValues(0).ToString()), f)).ToArray(), {})
            Dim lw As Single = If(labels.Length > 0, labels.Max(Function(z) z.Width), 0), lh As Single = If(labels.Length > 0, labels.Max(Function(z) z.Height), 0)
            Dim d As Single = Math.Max(0, Math.Min(plot.Width - 2 * lw, plot.Height - lh) / 1.12F)
            Dim pie As New RectangleF(plot.X + (plot.Width - d) / 2, plot.Y + (plot.Height - d) / 2, d, d)
            Dim start As Single = -90, i As Integer = 0
            For Each p As DataPoint In s.Points
                If p Is Nothing Then Continue For
                Dim c As Color = If(p.Backdrop IsNot Nothing, p.Backdrop.Color, Palette(i Mod Palette.Length))
                Dim sweep As Single = If(total > 0, CSng(360 * Math.Max(0, p.YValues(0)) / total), 0)
                Using b As New SolidBrush(c)
                    If sweep > 0 Then g.FillPie(b, pie.X, pie.Y, pie.Width, pie.Height, start, sweep)
                End Using
                entries.Add(New KeyValuePair(Of String, Color)(If(p.LegendText <> String.Empty, p.LegendText, CStr(p.XValue)), c))
                If s.Marker IsNot Nothing AndAlso s.Marker.Label IsNot Nothing AndAlso sweep > 0 Then
                    ' The marker label ({Name}, {Value}) sits outside the middle of its slice.
                    Dim text As String = s.Marker.Label.Format.Replace("{Name}", CStr(p.XValue)).Replace("{Value}", p.YValues(0).ToString())
                    Dim mid As Double = (start + sweep / 2) * Math.PI / 180
                    Dim size As SizeF = g.MeasureString(text, f)
                    Dim lx As Single = CSng(pie.X + d / 2 + Math.Cos(mid) * d * 0.56), ly As Single = CSng(pie.Y + d / 2 + Math.Sin(mid) * d * 0.56)
                    g.DrawString(text, f, Brushes.Black, lx - If(Math.Cos(mid) < 0, size.Width, 0), ly - size.Height / 2)
                End If
                start += sweep : i += 1
            Next
            Dim hole As Single = d * CSng(If(s.Properties.ContainsKey("HoleSize"), s.Properties("HoleSize"), 0.3))
            g.FillEllipse(Brushes.White, pie.X + (d - hole) / 2, pie.Y + (d - hole) / 2, hole, hole)
        End Sub

        Private Sub DrawBars(ByVal g As Drawing.Graphics, ByVal plot As RectangleF, ByVal f As Font, ByVal entries As List(Of KeyValuePair(Of String, Color)))
            Dim pts = m_Series.SelectMany(Function(s) s.Points).Where(Function(p) p IsNot Nothing).ToList()
            If pts.Count = 0 Then Return
            Dim max As Double = Math.Max(pts.Max(Function(p) p.YValues(0)), 0)
            Dim min As Double = Math.Min(pts.Min(Function(p) p.YValues(0)), 0)
            If max = min Then max = min + 1
            Dim n As Integer = m_Series.Max(Function(s) s.Points.Count)
            Dim area As New RectangleF(plot.X + f.Height * 4, plot.Y, plot.Width - f.Height * 4 - If(m_Legends.Count > 0, 1.3F * 150, 0), plot.Height - f.Height * 1.5F)
            g.DrawLine(Pens.Black, area.Left, area.Top, area.Left, area.Bottom)
            g.DrawLine(Pens.Black, area.Left, area.Bottom, area.Right, area.Bottom)
            ' Only the minimum and maximum are labelled here, and MajorTick and MinorTick are
            ' never read, unlike ActiveReports, which draws tick marks, grid lines and labels
            ' along the value axis.
            g.DrawString(max.ToString("0"), f, Brushes.Black, plot.X, area.Top)
            g.DrawString(min.ToString("0"), f, Brushes.Black, plot.X, area.Bottom - f.Height)
            Dim slot As Single = area.Width / Math.Max(n, 1)
            Dim bars = m_Series.Where(Function(s) s.Type = ChartType.Bar2D).ToList()
            Dim toY = Function(v As Double) CSng(area.Bottom - (v - min) / (max - min) * area.Height)
            For k As Integer = 0 To m_Series.Count - 1
                Dim s As Series = m_Series(k)
                Dim c As Color = If(s.Line IsNot Nothing AndAlso s.Line.Color.A > 0, s.Line.Color, Palette(k Mod Palette.Length))
                entries.Add(New KeyValuePair(Of String, Color)(s.Name, c))
                Dim prev As PointF? = Nothing
                For i As Integer = 0 To s.Points.Count - 1
                    Dim v As Double = s.Points(i).YValues(0)
                    If s.Type = ChartType.Bar2D Then
                        Dim bw As Single = slot * 0.8F / Math.Max(bars.Count, 1)
                        Dim bx As Single = area.Left + i * slot + slot * 0.1F + bars.IndexOf(s) * bw
                        Using b As New SolidBrush(c)
                            g.FillRectangle(b, bx, Math.Min(toY(v), toY(0)), bw, Math.Abs(toY(v) - toY(0)))
                        End Using
                    Else
                        Dim pt As New PointF(area.Left + (i + 0.5F) * slot, toY(v))
                        Using p As New Pen(c, If(s.Line Is Nothing, 1, Math.Max(1, s.Line.Weight)) * 1.5F)
                            If prev.HasValue Then g.DrawLine(p, prev.Value, pt)
                        End Using
                        prev = pt
                    End If
                    If k = 0 Then g.DrawString(CStr(s.Points(i).XValue), f, Brushes.Black, area.Left + i * slot, area.Bottom + 2)
                Next
            Next
        End Sub

    End Class

End Namespace
