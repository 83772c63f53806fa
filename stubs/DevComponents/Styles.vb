' Stands in for DevComponents DotNetBar (no registry serves it): the style objects the designers fill
' in (ElementStyle, ItemStyle) and the colour scheme that turns a scheme part into a system colour.
' The controls of the stand-in paint their background, border and text from these.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions

Namespace DevComponents.DotNetBar

    ''' <summary>Maps a colour scheme part to a colour.</summary>
    Public Class ColorScheme

        ''' <summary>Back colour of popup bars.</summary>
        Public Property BarPopupBackground As Color = SystemColors.Menu
        ''' <summary>Back colour of menus.</summary>
        Public Property MenuBackground As Color = SystemColors.Menu
        ''' <summary>Back colour of the unused part of menus.</summary>
        Public Property MenuUnusedBackground As Color = SystemColors.Menu

        ''' <summary>The colour that stands for a scheme part.</summary>
        Public Shared Function GetColor(part As eColorSchemePart) As Color
            ' This shared method ignores the scheme's own properties, such as MenuBackground, so
            ' setting them changes no part colour in this stub, and every part it does not list
            ' falls to SystemColors.ControlDark; a DotNetBar ColorScheme takes each part's colour
            ' from the scheme instance.
            Select Case part
                Case eColorSchemePart.None : Return Color.Empty
                Case eColorSchemePart.PanelBackground, eColorSchemePart.BarBackground, eColorSchemePart.ItemBackground
                    Return SystemColors.Control
                Case eColorSchemePart.PanelBackground2, eColorSchemePart.BarBackground2, eColorSchemePart.ItemBackground2
                    Return SystemColors.ControlLight
                Case eColorSchemePart.PanelText, eColorSchemePart.ItemText
                    Return SystemColors.ControlText
                Case eColorSchemePart.ItemPressedBackground
                    Return SystemColors.Highlight
                Case Else
                    Return SystemColors.ControlDark
            End Select
        End Function

    End Class

    ''' <summary>A colour given directly or as a part of the colour scheme.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ColorEx
        ''' <summary>The colour given directly.</summary>
        Public Property Color As Color = Color.Empty
        ''' <summary>The scheme part used when no colour is given.</summary>
        Public Property ColorSchemePart As eColorSchemePart = eColorSchemePart.None
        ''' <summary>Transparency, 255 is opaque.</summary>
        Public Property Alpha As Integer = 255

        ''' <summary>The colour in effect.</summary>
        Public Function GetColor() As Color
            Dim c As Color = If(Color.IsEmpty, ColorScheme.GetColor(ColorSchemePart), Color)
            If c.IsEmpty OrElse Alpha >= 255 Then Return c
            Return Color.FromArgb(Alpha, c)
        End Function
    End Class

    ''' <summary>Style of a panel (PanelEx, PanelDockContainer): colours, border, text alignment.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ItemStyle
        Public Property BackColor1 As New ColorEx
        Public Property BackColor2 As New ColorEx
        Public Property BorderColor As New ColorEx
        Public Property ForeColor As New ColorEx
        Public Property Alignment As StringAlignment = StringAlignment.Near
        Public Property LineAlignment As StringAlignment = StringAlignment.Center
        Public Property Border As eBorderType = eBorderType.None
        Public Property BorderSide As eBorderSide = eBorderSide.All
        Public Property BorderWidth As Integer = 1
        Public Property CornerDiameter As Integer
        Public Property CornerType As eCornerType = eCornerType.Square
        Public Property Font As Font
        Public Property GradientAngle As Integer
        Public Property MarginLeft As Integer
        Public Property MarginRight As Integer
        Public Property MarginTop As Integer
        Public Property MarginBottom As Integer
        Public Property WordWrap As Boolean
        Public Property BackgroundImage As Image
        Public Property BackgroundImagePosition As eBackgroundImagePosition
        Public Property BorderDashStyle As DashStyle

        ''' <summary>Paints the background, border and text of the style in a rectangle.</summary>
        Public Sub Paint(g As Graphics, r As Rectangle, text As String, defaultFont As Font, defaultForeColor As Color)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Dim c1 = BackColor1.GetColor(), c2 = BackColor2.GetColor()
            If Not c1.IsEmpty Then
                If c2.IsEmpty OrElse c2 = c1 Then
                    Using b As New SolidBrush(c1) : g.FillRectangle(b, r) : End Using
                Else
                    Using b As New LinearGradientBrush(r, c1, c2, GradientAngle) : g.FillRectangle(b, r) : End Using
                End If
            End If
            If BackgroundImage IsNot Nothing Then g.DrawImage(BackgroundImage, r)
            Dim bc = BorderColor.GetColor()
            ' CornerType and CornerDiameter are never read, so this stub always draws square
            ' edges; DotNetBar rounds the corners of a style whose CornerType is Rounded.
            If Border <> eBorderType.None AndAlso Not bc.IsEmpty Then
                Using p As New Pen(bc, Math.Max(1, BorderWidth))
                    p.DashStyle = BorderDashStyle
                    If Border = eBorderType.DashLineBorder Then p.DashStyle = DashStyle.Dash
                    Dim rr As New Rectangle(r.X, r.Y, r.Width - 1, r.Height - 1)
                    If (BorderSide And eBorderSide.Left) <> 0 Then g.DrawLine(p, rr.Left, rr.Top, rr.Left, rr.Bottom)
                    If (BorderSide And eBorderSide.Right) <> 0 Then g.DrawLine(p, rr.Right, rr.Top, rr.Right, rr.Bottom)
                    If (BorderSide And eBorderSide.Top) <> 0 Then g.DrawLine(p, rr.Left, rr.Top, rr.Right, rr.Top)
                    If (BorderSide And eBorderSide.Bottom) <> 0 Then g.DrawLine(p, rr.Left, rr.Bottom, rr.Right, rr.Bottom)
                End Using
            End If
            If Not String.IsNullOrEmpty(text) Then
                Dim fc = ForeColor.GetColor()
                If fc.IsEmpty Then fc = defaultForeColor
                Dim tr As New Rectangle(r.X + MarginLeft, r.Y + MarginTop, r.Width - MarginLeft - MarginRight, r.Height - MarginTop - MarginBottom)
                Using sf As New StringFormat With {.Alignment = Alignment, .LineAlignment = LineAlignment}, b As New SolidBrush(fc)
                    If Not WordWrap Then sf.FormatFlags = StringFormatFlags.NoWrap
                    ' Tags are stripped and the whole text is drawn in one font and colour in this
                    ' stub; DotNetBar renders the markup with its bold, italic, font and link
                    ' formatting.
                    g.DrawString(Markup.PlainText(text), If(Font, defaultFont), b, tr, sf)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>Style of an element: background, borders per side, corners, text and padding.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ElementStyle
        Inherits Component

        ''' <summary>Raised when the style is changed through StyleChanged.</summary>
        Public Event StyleChanged As EventHandler

        Public Property Name As String = ""
        Public Property [Class] As String = ""
        Public Property CornerType As eCornerType = eCornerType.Square
        Public Property CornerDiameter As Integer = 4
        Public Property CornerTypeTopLeft As eCornerType
        Public Property CornerTypeTopRight As eCornerType
        Public Property CornerTypeBottomLeft As eCornerType
        Public Property CornerTypeBottomRight As eCornerType
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property BackColorGradientAngle As Integer
        Public Property BackColorGradientType As eGradientType
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackgroundImage As Image
        Public Property Border As eStyleBorderType
        Public Property BorderColor As Color = Color.Empty
        Public Property BorderColorSchemePart As eColorSchemePart
        Public Property BorderWidth As Integer = 1
        Public Property BorderTop As eStyleBorderType
        Public Property BorderBottom As eStyleBorderType
        Public Property BorderLeft As eStyleBorderType
        Public Property BorderRight As eStyleBorderType
        Public Property BorderTopWidth As Integer
        Public Property BorderBottomWidth As Integer
        Public Property BorderLeftWidth As Integer
        Public Property BorderRightWidth As Integer
        Public Property BorderTopColor As Color = Color.Empty
        Public Property BorderBottomColor As Color = Color.Empty
        Public Property BorderLeftColor As Color = Color.Empty
        Public Property BorderRightColor As Color = Color.Empty
        Public Property BorderTopColorSchemePart As eColorSchemePart
        Public Property BorderBottomColorSchemePart As eColorSchemePart
        Public Property BorderLeftColorSchemePart As eColorSchemePart
        Public Property BorderRightColorSchemePart As eColorSchemePart
        Public Property TextColor As Color = Color.Empty
        Public Property TextColorSchemePart As eColorSchemePart
        Public Property TextAlignment As eStyleTextAlignment = eStyleTextAlignment.Near
        Public Property TextLineAlignment As eStyleTextAlignment = eStyleTextAlignment.Center
        Public Property TextTrimming As eStyleTextTrimming
        Public Property WordWrap As Boolean
        Public Property Font As Font
        Public Property PaddingTop As Integer
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property MarginTop As Integer
        Public Property MarginBottom As Integer
        Public Property MarginLeft As Integer
        Public Property MarginRight As Integer

        ''' <summary>Raises StyleChanged so owners repaint.</summary>
        Public Sub Invalidate()
            RaiseEvent StyleChanged(Me, EventArgs.Empty)
        End Sub

        Private Shared Function Pick(c As Color, part As eColorSchemePart) As Color
            Return If(c.IsEmpty, ColorScheme.GetColor(part), c)
        End Function

        ''' <summary>The back colour in effect (direct colour or scheme part).</summary>
        Public Function GetBackColor() As Color
            Return Pick(BackColor, BackColorSchemePart)
        End Function

        ''' <summary>The text colour in effect, or Color.Empty when none is given.</summary>
        Public Function GetTextColor() As Color
            Return Pick(TextColor, TextColorSchemePart)
        End Function

        ''' <summary>Paints background and borders of the style in a rectangle.</summary>
        Public Sub Paint(g As Graphics, r As Rectangle)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Dim c1 = GetBackColor(), c2 = Pick(BackColor2, BackColor2SchemePart)
            If Not c1.IsEmpty Then
                If c2.IsEmpty OrElse c2 = c1 Then
                    Using b As New SolidBrush(c1) : g.FillRectangle(b, r) : End Using
                Else
                    Using b As New LinearGradientBrush(r, c1, c2, BackColorGradientAngle) : g.FillRectangle(b, r) : End Using
                End If
            End If
            Dim all = Pick(BorderColor, BorderColorSchemePart)
            ' Corner settings, BackgroundImage and BackColorGradientType are not read by this
            ' Paint, so the background is a plain fill or linear gradient with square corners;
            ' DotNetBar also rounds corners of a Rounded style and draws the background image.
            Dim rr As New Rectangle(r.X, r.Y, r.Width - 1, r.Height - 1)
            DrawSide(g, If(Border <> eStyleBorderType.None, Border, BorderLeft), BorderLeftWidth, Pick(BorderLeftColor, BorderLeftColorSchemePart), all, rr.Left, rr.Top, rr.Left, rr.Bottom)
            DrawSide(g, If(Border <> eStyleBorderType.None, Border, BorderRight), BorderRightWidth, Pick(BorderRightColor, BorderRightColorSchemePart), all, rr.Right, rr.Top, rr.Right, rr.Bottom)
            DrawSide(g, If(Border <> eStyleBorderType.None, Border, BorderTop), BorderTopWidth, Pick(BorderTopColor, BorderTopColorSchemePart), all, rr.Left, rr.Top, rr.Right, rr.Top)
            DrawSide(g, If(Border <> eStyleBorderType.None, Border, BorderBottom), BorderBottomWidth, Pick(BorderBottomColor, BorderBottomColorSchemePart), all, rr.Left, rr.Bottom, rr.Right, rr.Bottom)
        End Sub

        Private Sub DrawSide(g As Graphics, type As eStyleBorderType, width As Integer, c As Color, all As Color, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
            If type = eStyleBorderType.None Then Return
            If c.IsEmpty Then c = all
            If c.IsEmpty Then c = SystemColors.ControlDark
            Using p As New Pen(c, Math.Max(1, If(width > 0, width, BorderWidth)))
                Select Case type
                    Case eStyleBorderType.Dash : p.DashStyle = DashStyle.Dash
                    Case eStyleBorderType.Dot : p.DashStyle = DashStyle.Dot
                    Case eStyleBorderType.DashDot : p.DashStyle = DashStyle.DashDot
                    Case eStyleBorderType.DashDotDot : p.DashStyle = DashStyle.DashDotDot
                End Select
                g.DrawLine(p, x1, y1, x2, y2)
            End Using
        End Sub

        ''' <summary>A copy of the style with the same settings.</summary>
        Public Function Copy() As ElementStyle
            Dim c = CType(MemberwiseClone(), ElementStyle)
            c.StyleChangedEvent = Nothing
            Return c
        End Function

        ''' <summary>The rectangle inside the padding.</summary>
        Public Function ContentRectangle(r As Rectangle) As Rectangle
            Return New Rectangle(r.X + PaddingLeft, r.Y + PaddingTop, Math.Max(0, r.Width - PaddingLeft - PaddingRight), Math.Max(0, r.Height - PaddingTop - PaddingBottom))
        End Function
    End Class

    ''' <summary>Named element styles of a control.</summary>
    Public Class ElementStyleCollection
        Inherits CollectionBase

        ''' <summary>Adds a style.</summary>
        Public Function Add(style As ElementStyle) As Integer
            Return List.Add(style)
        End Function

        ''' <summary>The style at an index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As ElementStyle
            Get
                Return CType(List(index), ElementStyle)
            End Get
        End Property

        ''' <summary>The style with a name, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As ElementStyle
            Get
                For Each s As ElementStyle In List
                    If s.Name = name Then Return s
                Next
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>The simple text markup of DotNetBar labels: &lt;b&gt;, &lt;i&gt;, &lt;br/&gt;, &lt;a name=...&gt;, &lt;font ...&gt;.</summary>
    Public NotInheritable Class Markup

        Private Sub New()
        End Sub

        ''' <summary>True when the text holds markup tags.</summary>
        Public Shared Function IsMarkup(text As String) As Boolean
            Return text IsNot Nothing AndAlso Regex.IsMatch(text, "<\s*/?\s*(b|i|u|br|a|font|div|span|p|expand|strong|em)\b[^>]*>", RegexOptions.IgnoreCase)
        End Function

        ''' <summary>The text without tags: line breaks for &lt;br/&gt; and &lt;/p&gt;, entities decoded.</summary>
        Public Shared Function PlainText(text As String) As String
            If Not IsMarkup(text) Then Return text
            Dim s = Regex.Replace(text, "<\s*br\s*/?\s*>|<\s*/\s*(p|div)\s*>", vbCrLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]*>", "")
            Return s.Replace("&nbsp;", " ").Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&").Replace("&quot;", """")
        End Function

        ''' <summary>The links of the markup, in order.</summary>
        Public Shared Function Links(text As String) As List(Of MarkupLink)
            Dim result As New List(Of MarkupLink)
            If String.IsNullOrEmpty(text) Then Return result
            For Each m As Match In Regex.Matches(text, "<\s*a\b([^>]*)>(.*?)<\s*/\s*a\s*>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                result.Add(New MarkupLink(Attribute(m.Groups(1).Value, "name"), Attribute(m.Groups(1).Value, "href"), PlainText(m.Groups(2).Value)))
            Next
            Return result
        End Function

        Private Shared Function Attribute(attrs As String, name As String) As String
            Dim m = Regex.Match(attrs, "\b" & name & "\s*=\s*(""([^""]*)""|'([^']*)'|(\S+))", RegexOptions.IgnoreCase)
            Return If(m.Success, m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value, "")
        End Function
    End Class

    ''' <summary>A link of markup text: its name, href and the text shown.</summary>
    Public Class MarkupLink
        Public Sub New(name As String, href As String, text As String)
            Me.Name = name
            Me.HRef = href
            Me.Text = text
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property HRef As String
        Public ReadOnly Property Text As String
    End Class

End Namespace
