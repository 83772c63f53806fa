' Stand-in for the report controls of DataDynamics ActiveReports (Label, TextBox, Line, Picture,
' RichTextBox, PageBreak, SubReport): sizes in inches, each lays itself out on a Document page.
Imports System.ComponentModel
Imports DataDynamics.ActiveReports.Document

Namespace DataDynamics.ActiveReports

#Region "Enums and small types"

    ''' <summary>Horizontal alignment of text.</summary>
    Public Enum TextAlignment
        Left = 0
        Right = 1
        Center = 2
        Justify = 3
    End Enum

    ''' <summary>Style of one side of a control's border.</summary>
    Public Enum BorderLineStyle
        None = 0
        Solid = 1
    End Enum

    ''' <summary>How a picture fits its box.</summary>
    Public Enum SizeModes
        Clip = 0
        Stretch = 1
        Zoom = 2
    End Enum

    ''' <summary>Where a clipped or zoomed picture sits in its box.</summary>
    Public Enum PictureAlignment
        TopLeft = 0
        TopRight = 1
        Center = 2
        BottomLeft = 3
    End Enum

    ''' <summary>
    ''' Inner spacing of a text control, in points.
    ''' </summary>
    Public Structure PaddingEx
        ''' <summary>Creates the padding from its four sides, in points.</summary>
        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' The four sides of a control's border.
    ''' </summary>
    Public Class Border
        Public Property TopStyle() As BorderLineStyle
        Public Property BottomStyle() As BorderLineStyle
        Public Property LeftStyle() As BorderLineStyle
        Public Property RightStyle() As BorderLineStyle
        Public Property TopColor() As Color = Color.Black
        Public Property BottomColor() As Color = Color.Black
        Public Property LeftColor() As Color = Color.Black
        Public Property RightColor() As Color = Color.Black

        ''' <summary>
        ''' Lays the visible sides around r.
        ''' </summary>
        Friend Sub Render(ByVal page As Page, ByVal r As RectangleF)
            Side(page, TopStyle, TopColor, r.Left, r.Top, r.Right, r.Top)
            Side(page, BottomStyle, BottomColor, r.Left, r.Bottom, r.Right, r.Bottom)
            Side(page, LeftStyle, LeftColor, r.Left, r.Top, r.Left, r.Bottom)
            Side(page, RightStyle, RightColor, r.Right, r.Top, r.Right, r.Bottom)
        End Sub

        Private Shared Sub Side(ByVal page As Page, ByVal style As BorderLineStyle, ByVal color As Color, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
            If style = BorderLineStyle.None Then Return
            page.Items.Add(New LineItem With {.X1 = x1, .Y1 = y1, .X2 = x2, .Y2 = y2, .Weight = 1, .Color = color})
        End Sub
    End Class

#End Region

#Region "ARControl"

    ''' <summary>
    ''' Base of every report control: a box in inches inside its section.
    ''' </summary>
    Public MustInherit Class ARControl
        Inherits Component
        Implements ISupportInitialize

        Private m_Border As New Border

        ''' <summary>The control's name.</summary>
        Public Property Name() As String = String.Empty
        ''' <summary>Left edge inside the section, in inches.</summary>
        Public Property Left() As Single
        ''' <summary>Top edge inside the section, in inches.</summary>
        Public Property Top() As Single
        ''' <summary>Width in inches.</summary>
        Public Overridable Property Width() As Single
        ''' <summary>Height in inches.</summary>
        Public Overridable Property Height() As Single
        ''' <summary>Whether the control prints.</summary>
        Public Property Visible() As Boolean = True
        ''' <summary>Free data for the caller.</summary>
        Public Property Tag() As Object
        ''' <summary>The field whose value the control shows.</summary>
        Public Property DataField() As String = String.Empty
        ''' <summary>The control's border.</summary>
        Public ReadOnly Property Border() As Border
            Get
                Return m_Border
            End Get
        End Property
        ''' <summary>The section the control sits in.</summary>
        Public Property Parent() As Section

        ''' <summary>Top left inside the section.</summary>
        Public Property Location() As PointF
            Get
                Return New PointF(Left, Top)
            End Get
            Set(ByVal value As PointF)
                Left = value.X
                Top = value.Y
            End Set
        End Property

        ''' <summary>Width and height.</summary>
        Public Property Size() As SizeF
            Get
                Return New SizeF(Width, Height)
            End Get
            Set(ByVal value As SizeF)
                Width = value.Width
                Height = value.Height
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' Takes the bound field's value, before the section's Format event.
        ''' </summary>
        Friend Overridable Sub Bind(ByVal value As Object)
        End Sub

        ''' <summary>
        ''' The height the control needs when printed; by default its designed height.
        ''' </summary>
        Friend Overridable Function LayoutHeight() As Single
            Return Height
        End Function

        ''' <summary>
        ''' Lays the control on page with its top left at x, y, h inches high.
        ''' </summary>
        Friend MustOverride Sub Render(ByVal page As Page, ByVal x As Single, ByVal y As Single, ByVal h As Single)

        ''' <summary>
        ''' The report's default style with a control's style on top.
        ''' </summary>
        Friend Function ResolveStyle(ByVal style As String, ByVal font As Font) As TextStyle
            Dim ts As New TextStyle
            If Parent IsNot Nothing AndAlso Parent.Report IsNot Nothing Then ts.Apply(Parent.Report.StyleSheet.NormalStyle)
            ts.Apply(style)
            ts.Apply(font)
            Return ts
        End Function

        ''' <summary>
        ''' Height of wrapped text in a box w wide, padding included.
        ''' </summary>
        Friend Shared Function TextHeight(ByVal text As String, ByVal ts As TextStyle, ByVal w As Single, ByVal pad As PaddingEx, ByVal spacing As Single) As Single
            Dim lines = TextLayout.Wrap(text, w - (pad.Left + pad.Right) / 72.0F, ts.FontSize, ts.Bold, ts.NoWrap)
            Return lines.Count * (TextLayout.LineHeight(ts.FontSize) + spacing / 72.0F) + (pad.Top + pad.Bottom) / 72.0F
        End Function

        ''' <summary>
        ''' Lays wrapped, aligned text into the box (x, y, w, h), with its background and border.
        ''' </summary>
        Friend Sub RenderText(ByVal page As Page, ByVal text As String, ByVal ts As TextStyle, ByVal r As RectangleF, ByVal pad As PaddingEx, ByVal spacing As Single, ByVal angle As Single)
            If ts.BackColor.A > 0 Then page.Items.Add(New RectItem With {.Bounds = r, .Fill = ts.BackColor})
            Dim inner As New RectangleF(r.X + pad.Left / 72.0F, r.Y + pad.Top / 72.0F, r.Width - (pad.Left + pad.Right) / 72.0F, r.Height - (pad.Top + pad.Bottom) / 72.0F)
            Dim lh As Single = TextLayout.LineHeight(ts.FontSize) + spacing / 72.0F
            If angle <> 0 Then
                ' Rotated text is one run turned about the box's bottom left, angle in degrees (90 reads upwards).
                page.Items.Add(New TextItem With {.X = inner.X, .Y = inner.Bottom, .Text = If(text, "").Replace(vbCrLf, " "), .Size = ts.FontSize, .Bold = ts.Bold, .Italic = ts.Italic, .Color = ts.Color, .Angle = angle})
            Else
                Dim lines = TextLayout.Wrap(text, inner.Width, ts.FontSize, ts.Bold, ts.NoWrap)
                Dim y As Single = inner.Y
                Dim block As Single = lines.Count * lh
                If ts.VAlign = "middle" Then y += Math.Max(0, (inner.Height - block) / 2) Else If ts.VAlign = "bottom" Then y += Math.Max(0, inner.Height - block)
                For Each line As String In lines
                    Dim lw As Single = TextLayout.Measure(line, ts.FontSize, ts.Bold)
                    Dim x As Single = inner.X
                    If ts.Align = "right" Then x = inner.Right - lw Else If ts.Align = "center" Then x = inner.X + (inner.Width - lw) / 2
                    If line.Length > 0 Then page.Items.Add(New TextItem With {.X = x, .Y = y, .Text = line, .Size = ts.FontSize, .Bold = ts.Bold, .Italic = ts.Italic, .Underline = ts.Underline, .Color = ts.Color})
                    y += lh
                Next
            End If
            Border.Render(page, r)
        End Sub

    End Class

    ''' <summary>
    ''' The controls of a section.
    ''' </summary>
    Public Class ControlCollection
        Inherits CollectionBase

        Private m_Owner As Section

        Friend Sub New(ByVal owner As Section)
            m_Owner = owner
        End Sub

        ''' <summary>The control at index.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ARControl
            Get
                Return CType(List(index), ARControl)
            End Get
        End Property

        ''' <summary>Adds a control to the section.</summary>
        Public Function Add(ByVal control As ARControl) As Integer
            control.Parent = m_Owner
            Return List.Add(control)
        End Function

        ''' <summary>Adds controls to the section.</summary>
        Public Sub AddRange(ByVal controls As ARControl())
            For Each c As ARControl In controls
                Add(c)
            Next
        End Sub

    End Class

#End Region

#Region "Text controls"

    ''' <summary>
    ''' Fixed text (or a bound field's value); it does not grow.
    ''' </summary>
    Public Class Label
        Inherits ARControl

        ''' <summary>The text printed.</summary>
        Public Property Text() As String = String.Empty
        ''' <summary>A link target; printed as plain text here.</summary>
        Public Property HyperLink() As String
        ''' <summary>Rotation in tenths of a degree, counter-clockwise (900 reads upwards).</summary>
        Public Property Angle() As Single
        ''' <summary>Whether the text wraps onto more lines.</summary>
        Public Property MultiLine() As Boolean = True
        ''' <summary>Inner spacing in points.</summary>
        Public Property Padding() As PaddingEx
        ''' <summary>CSS-like style (font-size, font-weight, text-align, color ...).</summary>
        Public Property Style() As String = String.Empty
        ''' <summary>Font overriding the style's font.</summary>
        Public Property Font() As Font

        Friend Overrides Sub Bind(ByVal value As Object)
            Text = If(value Is Nothing OrElse IsDBNull(value), String.Empty, value.ToString())
        End Sub

        Friend Overrides Sub Render(ByVal page As Page, ByVal x As Single, ByVal y As Single, ByVal h As Single)
            Dim ts As TextStyle = ResolveStyle(Style, Font)
            ts.NoWrap = ts.NoWrap OrElse Not MultiLine
            RenderText(page, Text, ts, New RectangleF(x, y, Width, h), Padding, 0, Angle / 10)
        End Sub
    End Class

    ''' <summary>
    ''' Text, usually bound to a field, that grows downwards to fit.
    ''' </summary>
    Public Class TextBox
        Inherits ARControl

        ''' <summary>The text printed.</summary>
        Public Property Text() As String = String.Empty
        ''' <summary>Extra space between lines, in points.</summary>
        Public Property LineSpacing() As Single
        ''' <summary>CSS-like style.</summary>
        Public Property Style() As String = String.Empty
        ''' <summary>Font overriding the style's font.</summary>
        Public Property Font() As Font
        ''' <summary>Inner spacing in points.</summary>
        Public Property Padding() As PaddingEx
        ''' <summary>Whether the text wraps onto more lines.</summary>
        Public Property MultiLine() As Boolean = True
        ''' <summary>Whether the box grows downwards to fit its text.</summary>
        Public Property CanGrow() As Boolean = True

        Friend Overrides Sub Bind(ByVal value As Object)
            Text = If(value Is Nothing OrElse IsDBNull(value), String.Empty, value.ToString())
        End Sub

        Private Function PrintStyle() As TextStyle
            Dim ts As TextStyle = ResolveStyle(Style, Font)
            ts.NoWrap = ts.NoWrap OrElse Not MultiLine
            Return ts
        End Function

        Friend Overrides Function LayoutHeight() As Single
            If Not CanGrow OrElse String.IsNullOrEmpty(Text) Then Return Height
            Return Math.Max(Height, TextHeight(Text, PrintStyle(), Width, Padding, LineSpacing))
        End Function

        Friend Overrides Sub Render(ByVal page As Page, ByVal x As Single, ByVal y As Single, ByVal h As Single)
            RenderText(page, Text, PrintStyle(), New RectangleF(x, y, Width, h), Padding, LineSpacing, 0)
        End Sub
    End Class

    ''' <summary>
    ''' Rich text, printed as its plain text in the control's font.
    ''' </summary>
    Public Class RichTextBox
        Inherits ARControl

        Private m_Text As String = String.Empty

        ''' <summary>The document as RTF; setting it keeps its plain text.</summary>
        Public WriteOnly Property RTF() As String
            Set(ByVal value As String)
                m_Text = TextLayout.RtfToText(value)
            End Set
        End Property
        ''' <summary>The document as HTML; setting it keeps its plain text.</summary>
        Public WriteOnly Property Html() As String
            Set(ByVal value As String)
                m_Text = TextLayout.HtmlToText(value)
            End Set
        End Property
        ''' <summary>The plain text.</summary>
        Public Property Text() As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = If(value, String.Empty)
            End Set
        End Property
        ''' <summary>Whether the text wraps onto more lines.</summary>
        Public Property Multiline() As Boolean = True
        ''' <summary>Whether new paragraphs get bullets; paragraphs print without them here.</summary>
        Public Property SelectionBullet() As Boolean
        ''' <summary>Whether [!FieldName] markers are replaced by field values when printed.</summary>
        Public Property AutoReplaceFields() As Boolean
        ''' <summary>Font of the text.</summary>
        Public Property Font() As Font
        ''' <summary>Whether the box grows to fit its text.</summary>
        Public Property CanGrow() As Boolean = True
        ''' <summary>Whether the box shrinks to fit its text.</summary>
        Public Property CanShrink() As Boolean

        Private Function PrintedText() As String
            If Not AutoReplaceFields OrElse Parent Is Nothing OrElse Parent.Report Is Nothing Then Return m_Text
            Dim t As String = m_Text
            For Each f As Field In Parent.Report.Fields
                t = t.Replace("[!" & f.Name & "]", If(f.Value Is Nothing, String.Empty, f.Value.ToString()))
            Next
            Return t
        End Function

        Friend Overrides Function LayoutHeight() As Single
            Dim need As Single = TextHeight(PrintedText(), ResolveStyle(Nothing, Font), Width, Nothing, 0)
            If need > Height AndAlso CanGrow Then Return need
            If need < Height AndAlso CanShrink Then Return need
            Return Height
        End Function

        Friend Overrides Sub Render(ByVal page As Page, ByVal x As Single, ByVal y As Single, ByVal h As Single)
            RenderText(page, PrintedText(), ResolveStyle(Nothing, Font), New RectangleF(x, y, Width, h), Nothing, 0, 0)
        End Sub
    End Class

#End Region

#Region "Graphic controls"

    ''' <summary>
    ''' A straight line between two points given in section inches.
    ''' </summary>
    Public Class Line
        Inherits ARControl

        ''' <summary>Ends of the line inside the section, in inches.</summary>
        Public Property X1() As Single
        Public Property Y1() As Single
        Public Property X2() As Single
        Public Property Y2() As Single
        ''' <summary>Width in points.</summary>
        Public Property LineWeight() As Single = 1

        Friend Overrides Sub Render(ByVal page As Page, ByVal x As Single, ByVal y As Single, ByVal h As Single)
            ' x, y place the section; the line's own points are section coordinates.
            Dim ox As Single = x - Left, oy As Single = y - Top
            page.Items.Add(New LineItem With {.X1 = ox + X1, .Y1 = oy + Y1, .X2 = ox + X2, .Y2 = oy + Y2, .Weight = LineWeight})
        End Sub
    End Class

    ''' <summary>
    ''' An image.
    ''' </summary>
    Public Class Picture
        Inherits ARControl

        ''' <summary>The picture printed.</summary>
        Public Property Image() As Image
        ''' <summary>Fit of the picture in its box.</summary>
        Public Property SizeMode() As SizeModes
        ''' <summary>Place of a clipped or zoomed picture.</summary>
        Public Property PictureAlignment() As PictureAlignment = PictureAlignment.Center
        ''' <summary>Fill behind the picture.</summary>
        Public Property BackColor() As Color = Color.Transparent
        ''' <summary>A link target; unused in print.</summary>
        Public Property HyperLink() As String

        ''' <summary>The picture's encoded bytes; setting it loads the image.</summary>
        Public Property ImageData() As IO.Stream
            Get
                If Image Is Nothing Then Return Nothing
                Dim ms As New IO.MemoryStream
                Image.Save(ms, Imaging.ImageFormat.Png)
                ms.Position = 0
                Return ms
            End Get
            Set(ByVal value As IO.Stream)
                Image = If(value Is Nothing, Nothing, Drawing.Image.FromStream(value))
            End Set
        End Property

        Friend Overrides Sub Render(ByVal page As Page, ByVal x As Single, ByVal y As Single, ByVal h As Single)
            Dim box As New RectangleF(x, y, Width, h)
            If BackColor.A > 0 Then page.Items.Add(New RectItem With {.Bounds = box, .Fill = BackColor})
            If Image Is Nothing OrElse Width <= 0 OrElse h <= 0 Then
                Border.Render(page, box)
                Return
            End If
            Dim r As RectangleF = box
            If SizeMode <> SizeModes.Stretch Then
                ' Zoom keeps the aspect ratio inside the box; Clip keeps the picture's own size.
                Dim iw As Single = CSng(Image.Width / Math.Max(Image.HorizontalResolution, 1)), ih As Single = CSng(Image.Height / Math.Max(Image.VerticalResolution, 1))
                If SizeMode = SizeModes.Zoom Then
                    Dim s As Single = Math.Min(Width / iw, h / ih)
                    iw *= s : ih *= s
                Else
                    iw = Math.Min(iw, Width) : ih = Math.Min(ih, h)
                End If
                Dim px As Single = x, py As Single = y
                Select Case PictureAlignment
                    Case PictureAlignment.Center : px = x + (Width - iw) / 2 : py = y + (h - ih) / 2
                    Case PictureAlignment.TopRight : px = x + Width - iw
                    Case PictureAlignment.BottomLeft : py = y + h - ih
                End Select
                r = New RectangleF(px, py, iw, ih)
            End If
            page.Items.Add(New ImageItem With {.Bounds = r, .Image = Image})
            Border.Render(page, box)
        End Sub
    End Class

    ''' <summary>
    ''' Starts a new page at its place in the section.
    ''' </summary>
    Public Class PageBreak
        Inherits ARControl

        Friend Overrides Sub Render(ByVal page As Page, ByVal x As Single, ByVal y As Single, ByVal h As Single)
        End Sub
    End Class

    ''' <summary>
    ''' Runs another report inside the section, at the control's place.
    ''' </summary>
    Public Class SubReport
        Inherits ARControl

        ''' <summary>The report run here.</summary>
        Public Property Report() As ActiveReport
        ''' <summary>The report's name in the designer.</summary>
        Public Property ReportName() As String = String.Empty
        ''' <summary>Whether the border closes at page breaks.</summary>
        Public Property CloseBorder() As Boolean
        ''' <summary>Whether the control shrinks to fit the report.</summary>
        Public Property CanShrink() As Boolean = True

        Friend Overrides Sub Render(ByVal page As Page, ByVal x As Single, ByVal y As Single, ByVal h As Single)
            Border.Render(page, New RectangleF(x, y, Width, h))
        End Sub
    End Class

#End Region

End Namespace
