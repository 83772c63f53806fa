' Stands in for DevComponents DotNetBar (no registry serves it): the form, panels, labels, buttons and
' small controls of the DevComponents.DotNetBar namespace, each built on the matching WinForms control.
' Labels understand the simple text markup (bold, line breaks, links) and raise MarkupLinkClick.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace DevComponents.DotNetBar

    ''' <summary>A form with the Office 2007 look: a plain WinForms form here.</summary>
    Public Class Office2007Form
        Inherits Form
        ''' <summary>
        ''' These settings are stored, but nothing in this stub reads them, so the form keeps the
        ''' standard WinForms window frame and caption. DotNetBar's own Office2007Form uses them to
        ''' draw its styled caption, icon and title.
        ''' </summary>
        Public Property EnableGlass As Boolean = True
        Public Property RenderFormIcon As Boolean = True
        Public Property RenderFormText As Boolean = True
        Public Property TitleText As String = ""
        Public Property CaptionFont As Font
        Public Property FlattenMDIBorder As Boolean
    End Class

    ''' <summary>Arguments of MarkupLinkClick: the link's name and href.</summary>
    Public Class MarkupLinkClickEventArgs
        Inherits EventArgs

        Public Sub New(name As String, href As String)
            Me.Name = name
            Me.HRef = href
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property HRef As String
    End Class

    ''' <summary>Delegate of MarkupLinkClick.</summary>
    Public Delegate Sub MarkupLinkClickEventHandler(sender As Object, e As MarkupLinkClickEventArgs)

    ''' <summary>Arguments of a cancellable change of an integer value.</summary>
    Public Class CancelIntValueEventArgs
        Inherits CancelEventArgs

        Public Sub New(newValue As Integer, source As eEventSource)
            Me.NewValue = newValue
            Me.EventSource = source
        End Sub

        Public Property NewValue As Integer
        Public ReadOnly Property EventSource As eEventSource
    End Class

    ''' <summary>Delegate of the cancellable integer value change.</summary>
    Public Delegate Sub CancelIntValueEventHandler(sender As Object, e As CancelIntValueEventArgs)

    ''' <summary>A panel with a styled background, border and text.</summary>
    Public Class PanelEx
        Inherits Panel

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        Public Property Style As New ItemStyle
        Public Property StyleMouseDown As New ItemStyle
        Public Property StyleMouseOver As New ItemStyle
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property ColorScheme As New ColorScheme
        Public Property CanvasColor As Color = SystemColors.Control
        Public Property ShowFocusRectangle As Boolean
        Public Property AntiAlias As Boolean
        Public Property DisabledBackColor As Color = Color.Empty

        ''' <summary>Text painted in the panel.</summary>
        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            ' A style set transparent shows the colour of the panel it stands in.
            Dim behind = TryCast(Parent, PanelEx)
            Dim own = Style.BackColor1.GetColor()
            If behind Is Nothing OrElse own.IsEmpty OrElse own.A > 0 Then Return
            Dim shown = behind.Style.BackColor1.GetColor()
            If shown.IsEmpty OrElse shown.A = 0 Then Return
            Using b As New SolidBrush(shown)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Style.Paint(e.Graphics, ClientRectangle, Text, Font, ForeColor)
            MyBase.OnPaint(e)
        End Sub
    End Class

    ''' <summary>A label that shows markup text with a styled background; links raise MarkupLinkClick.</summary>
    Public Class LabelX
        Inherits Label
        Implements ISupportInitialize

        Private m_TextAlignment As StringAlignment = StringAlignment.Near
        Private m_TextLineAlignment As StringAlignment = StringAlignment.Center
        Private m_WordWrap As Boolean

        ''' <summary>Raised when a link of the markup text is clicked.</summary>
        Public Event MarkupLinkClick As MarkupLinkClickEventHandler

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Transparent
        End Sub

        Public Property BackgroundStyle As New ElementStyle
        Public Property Style As eDotNetBarStyle
        Public Property AntiAlias As Boolean
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property Symbol As String = ""
        Public Property SingleLineColor As Color = Color.Empty
        Public Property Shadow As Boolean

        ''' <summary>Horizontal text alignment.</summary>
        Public Property TextAlignment As StringAlignment
            Get
                Return m_TextAlignment
            End Get
            Set(value As StringAlignment)
                m_TextAlignment = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Vertical text alignment.</summary>
        Public Property TextLineAlignment As StringAlignment
            Get
                Return m_TextLineAlignment
            End Get
            Set(value As StringAlignment)
                m_TextLineAlignment = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Whether long text wraps onto more lines.</summary>
        Public Property WordWrap As Boolean
            Get
                Return m_WordWrap
            End Get
            Set(value As Boolean)
                m_WordWrap = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The text without markup, as shown.</summary>
        Public ReadOnly Property PlainText As String
            Get
                If Not EnableMarkup Then Return Text
                Return Markup.PlainText(Text)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Function TextRect() As Rectangle
            Return New Rectangle(PaddingLeft + Padding.Left, PaddingTop + Padding.Top, Math.Max(0, Width - PaddingLeft - PaddingRight - Padding.Horizontal), Math.Max(0, Height - PaddingTop - PaddingBottom - Padding.Vertical))
        End Function

        Private Function Format() As StringFormat
            Dim sf As New StringFormat With {.Alignment = m_TextAlignment, .LineAlignment = m_TextLineAlignment, .Trimming = StringTrimming.EllipsisCharacter}
            If Not m_WordWrap AndAlso Not PlainText.Contains(vbLf) Then sf.FormatFlags = StringFormatFlags.NoWrap
            sf.HotkeyPrefix = If(UseMnemonic, Drawing.Text.HotkeyPrefix.Show, Drawing.Text.HotkeyPrefix.None)
            Return sf
        End Function

        Private Function TextFont() As Font
            ' Only text that is wholly wrapped in b tags comes out bold, and then all of it is
            ' bold. DotNetBar's markup renderer bolds just the tagged span and keeps the rest of
            ' the text in the regular font.
            If EnableMarkup AndAlso Text IsNot Nothing AndAlso Text.TrimStart().StartsWith("<b>", StringComparison.OrdinalIgnoreCase) AndAlso Text.TrimEnd().EndsWith("</b>", StringComparison.OrdinalIgnoreCase) Then
                Return New Font(Font, FontStyle.Bold)
            End If
            Return Font
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            BackgroundStyle.Paint(e.Graphics, ClientRectangle)
            Dim fc = If(Enabled, ForeColor, SystemColors.GrayText)
            Dim tc = BackgroundStyle.GetTextColor()
            If Not tc.IsEmpty AndAlso ForeColor = DefaultForeColor Then fc = tc
            If Image IsNot Nothing Then e.Graphics.DrawImage(Image, 0, (Height - Image.Height) \ 2)
            Dim hasLinks = EnableMarkup AndAlso Markup.Links(Text).Count > 0
            Using b As New SolidBrush(If(hasLinks AndAlso Enabled, Color.Blue, fc)), sf = Format()
                If hasLinks Then
                    Using b2 As New SolidBrush(fc)
                        e.Graphics.DrawString(PlainText, TextFont(), b2, TextRect(), sf)
                    End Using
                Else
                    e.Graphics.DrawString(PlainText, TextFont(), b, TextRect(), sf)
                End If
            End Using
        End Sub

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            ' Measured on a bitmap: CreateGraphics would make the window of a label not yet shown,
            ' and Mono then keeps it off its parent's window (a link shown later stayed unseen).
            Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp), sf = Format()
                Dim maxW = If(m_WordWrap AndAlso proposedSize.Width > 0 AndAlso proposedSize.Width < Integer.MaxValue, proposedSize.Width, If(MaximumSize.Width > 0, MaximumSize.Width, 100000))
                Dim s = g.MeasureString(If(PlainText = "", " ", PlainText), TextFont(), maxW, sf)
                Return New Size(CInt(Math.Ceiling(s.Width)) + PaddingLeft + PaddingRight + Padding.Horizontal + 2, CInt(Math.Ceiling(s.Height)) + PaddingTop + PaddingBottom + Padding.Vertical)
            End Using
        End Function

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If AutoSize Then Size = GetPreferredSize(New Size(Width, 0))
            Invalidate()
        End Sub

        ''' <summary>
        ''' In this stub, any click on a label whose text has links raises MarkupLinkClick. It picks
        ''' the link only by the line under the mouse and falls back to the first link. DotNetBar's
        ''' label raises the event only when the click lands on a link's own text.
        ''' </summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim links = Markup.Links(Text)
            If links.Count = 0 Then Return
            ' The link clicked is the one on the line under the mouse, else the first.
            Dim lines = PlainText.Split({vbCrLf, vbLf}, StringSplitOptions.None)
            Dim lineHeight = Math.Max(1, TextFont().Height)
            Dim row = Math.Max(0, Math.Min(lines.Length - 1, (e.Y - PaddingTop) \ lineHeight))
            Dim link = If(links.FirstOrDefault(Function(l) lines(row).Contains(l.Text)), links(0))
            RaiseEvent MarkupLinkClick(Me, New MarkupLinkClickEventArgs(link.Name, link.HRef))
        End Sub
    End Class

    ''' <summary>A button with the DotNetBar look: a WinForms button; its sub items pop up below it when clicked.</summary>
    Public Class ButtonX
        Inherits Button

        Private ReadOnly m_Holder As ButtonHolderItem

        Public Sub New()
            m_Holder = New ButtonHolderItem(Me)
        End Sub

        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        Public Property Shape As ShapeDescriptor
        Public Property PopupSide As ePopupSide
        Public Property ImageTextSpacing As Integer
        Public Property FocusCuesEnabled As Boolean = True
        Public Property AutoExpandOnClick As Boolean
        Public Property Tooltip As String = ""
        Public Property Checked As Boolean
        Public Property ImagePosition As eImagePosition

        ''' <summary>Items that pop up below the button when it is clicked.</summary>
        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return m_Holder.SubItems
            End Get
        End Property

        ''' <summary>Raises PopupOpen; returns False when a handler cancels the popup.</summary>
        Protected Overridable Function OnPopupOpen() As Boolean
            Return True
        End Function

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If SubItems.Count > 0 AndAlso OnPopupOpen() Then m_Holder.Popup(PointToScreen(New Point(0, Height)))
        End Sub
    End Class

    ''' <summary>Holds the sub items of a button control and passes picked colours to it.</summary>
    Friend Class ButtonHolderItem
        Inherits ButtonItem
        Implements IColorPicker

        Private ReadOnly m_Owner As Control

        Public Sub New()
        End Sub

        Public Sub New(owner As Control)
            m_Owner = owner
        End Sub

        Public Sub ColorPicked(c As Color) Implements IColorPicker.ColorPicked
            Dim p = TryCast(m_Owner, IColorPicker)
            If p IsNot Nothing Then p.ColorPicked(c)
        End Sub

        Public Sub PickMoreColors() Implements IColorPicker.PickMoreColors
            Dim p = TryCast(m_Owner, IColorPicker)
            If p IsNot Nothing Then p.PickMoreColors()
        End Sub
    End Class

    ''' <summary>Shape of a button.</summary>
    Public Class ShapeDescriptor
    End Class

    ''' <summary>A rounded rectangle shape of a button.</summary>
    Public Class RoundRectangleShapeDescriptor
        Inherits ShapeDescriptor

        Public Sub New()
        End Sub

        Public Sub New(cornerSize As Integer)
            TopLeft = cornerSize : TopRight = cornerSize : BottomLeft = cornerSize : BottomRight = cornerSize
        End Sub

        Public Sub New(topLeft As Integer, topRight As Integer, bottomLeft As Integer, bottomRight As Integer)
            Me.TopLeft = topLeft : Me.TopRight = topRight : Me.BottomLeft = bottomLeft : Me.BottomRight = bottomRight
        End Sub

        Public Property TopLeft As Integer
        Public Property TopRight As Integer
        Public Property BottomLeft As Integer
        Public Property BottomRight As Integer
    End Class

    ''' <summary>A button whose popup is a colour palette; picking a colour sets SelectedColor.</summary>
    Public Class ColorPickerButton
        Inherits ButtonX
        Implements IColorPicker

        Private m_SelectedColor As Color = Color.Empty

        ''' <summary>Raised before the palette opens; Cancel keeps it closed.</summary>
        Public Event PopupOpen As DotNetBarPopupEventHandler
        ''' <summary>Raised when the user picked a colour.</summary>
        Public Event SelectedColorChanged As EventHandler

        Public Sub New()
            ColorItem.FillPalette(SubItems, Me)
        End Sub

        Public Property DisplayThemeColors As Boolean = True
        Public Property DisplayStandardColors As Boolean = True
        Public Property SelectedColorImageRectangle As Rectangle

        ''' <summary>The colour picked last; it is shown in the image rectangle.</summary>
        Public Property SelectedColor As Color
            Get
                Return m_SelectedColor
            End Get
            Set(value As Color)
                If value = m_SelectedColor Then Return
                m_SelectedColor = value
                Invalidate()
                RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub ColorPicked(c As Color) Implements IColorPicker.ColorPicked
            SelectedColor = c
        End Sub

        Public Sub PickMoreColors() Implements IColorPicker.PickMoreColors
            Using d As New ColorDialog With {.Color = If(m_SelectedColor.IsEmpty, Color.Black, m_SelectedColor), .FullOpen = True}
                If d.ShowDialog(Me) = DialogResult.OK Then SelectedColor = d.Color
            End Using
        End Sub

        Protected Overrides Function OnPopupOpen() As Boolean
            Dim pe As New PopupOpenEventArgs
            RaiseEvent PopupOpen(Me, pe)
            Return Not pe.Cancel
        End Function

        Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            If m_SelectedColor.IsEmpty Then Return
            Dim r = If(SelectedColorImageRectangle.IsEmpty, New Rectangle(4, Height - 8, Width - 8, 4), SelectedColorImageRectangle)
            If Image IsNot Nothing AndAlso Not SelectedColorImageRectangle.IsEmpty Then r.Offset((Width - Image.Width) \ 2, (Height - Image.Height) \ 2)
            Using b As New SolidBrush(m_SelectedColor)
                pevent.Graphics.FillRectangle(b, r)
            End Using
        End Sub
    End Class

    ''' <summary>Style of the line chart of a MicroChart.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class MicroChartLineStyle
        Public Property LineColor As Color = Color.Black
        Public Property HighPointColor As Color = Color.Empty
        Public Property LowPointColor As Color = Color.Empty
        Public Property DrawZeroLine As Boolean
        Public Property ZeroLineColor As Color = Color.Gray
        Public Property DrawControlLine1 As Boolean
        Public Property DrawControlLine2 As Boolean
        Public Property ControlLine1Color As Color = Color.Red
        Public Property ControlLine2Color As Color = Color.Green
        Public Property ControlLine1StartValue As Double
        Public Property ControlLine1EndValue As Double
        Public Property ControlLine2StartValue As Double
        Public Property ControlLine2EndValue As Double
    End Class

    Public Enum eMicroChartType
        LineChart
        ColumnChart
    End Enum

    ''' <summary>A small line chart of a list of values, with two control lines.</summary>
    Public Class MicroChart
        Inherits Control

        Private m_DataPoints As List(Of Double) = New List(Of Double)

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        Public Property BackgroundStyle As New ElementStyle
        Public Property LineChartStyle As New MicroChartLineStyle
        Public Property Style As eDotNetBarStyle
        Public Property ChartType As eMicroChartType
        Public Property TooltipValueFormatString As String = ""
        Public Property DataPointTooltips As New List(Of String)

        ''' <summary>The values drawn, left to right.</summary>
        Public Property DataPoints As List(Of Double)
            Get
                Return m_DataPoints
            End Get
            Set(value As List(Of Double))
                m_DataPoints = If(value, New List(Of Double))
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' This stub always draws a line chart. ChartType, LowPointColor and the tooltip settings
        ''' are never read. DotNetBar's MicroChart draws columns for ColumnChart and marks the
        ''' lowest point in LowPointColor.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            BackgroundStyle.Paint(e.Graphics, ClientRectangle)
            Dim pts = m_DataPoints
            If pts.Count = 0 Then Return
            Dim s = LineChartStyle
            Dim values As New List(Of Double)(pts)
            If s.DrawControlLine1 Then values.AddRange({s.ControlLine1StartValue, s.ControlLine1EndValue})
            If s.DrawControlLine2 Then values.AddRange({s.ControlLine2StartValue, s.ControlLine2EndValue})
            If s.DrawZeroLine Then values.Add(0)
            Dim lo = values.Min(), hi = values.Max()
            If hi = lo Then hi = lo + 1
            Dim r = New RectangleF(2, 2, Width - 5, Height - 5)
            Dim Y = Function(v As Double) CSng(r.Bottom - (v - lo) / (hi - lo) * r.Height)
            Dim X = Function(i As Integer) CSng(r.Left + If(pts.Count = 1, r.Width / 2, i * r.Width / (pts.Count - 1)))
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            If s.DrawZeroLine Then
                Using p As New Pen(s.ZeroLineColor) : e.Graphics.DrawLine(p, r.Left, Y(0), r.Right, Y(0)) : End Using
            End If
            If s.DrawControlLine1 Then
                Using p As New Pen(s.ControlLine1Color) : e.Graphics.DrawLine(p, r.Left, Y(s.ControlLine1StartValue), r.Right, Y(s.ControlLine1EndValue)) : End Using
            End If
            If s.DrawControlLine2 Then
                Using p As New Pen(s.ControlLine2Color) : e.Graphics.DrawLine(p, r.Left, Y(s.ControlLine2StartValue), r.Right, Y(s.ControlLine2EndValue)) : End Using
            End If
            Using p As New Pen(s.LineColor)
                For i = 1 To pts.Count - 1
                    e.Graphics.DrawLine(p, X(i - 1), Y(pts(i - 1)), X(i), Y(pts(i)))
                Next
            End Using
            If Not s.HighPointColor.IsEmpty Then
                Dim iMax = pts.IndexOf(pts.Max())
                Using b As New SolidBrush(s.HighPointColor) : e.Graphics.FillEllipse(b, X(iMax) - 2, Y(pts(iMax)) - 2, 4, 4) : End Using
            End If
        End Sub
    End Class

End Namespace
