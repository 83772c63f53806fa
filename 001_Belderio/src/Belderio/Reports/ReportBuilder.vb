Imports System.Collections.ObjectModel
Imports DataDynamics.ActiveReports

Namespace Belderio.Reports

#Region "Styles"

    ''' <summary>
    ''' Which sides of a block get a line.
    ''' </summary>
    Public Class ReportBorderStyle

        Public Property Left As Boolean
        Public Property Right As Boolean
        Public Property Top As Boolean
        Public Property Bottom As Boolean

        ''' <summary>True when every side has a line; setting it sets all four sides.</summary>
        Public Property All As Boolean
            Get
                Return Left AndAlso Right AndAlso Top AndAlso Bottom
            End Get
            Set(value As Boolean)
                Left = value
                Right = value
                Top = value
                Bottom = value
            End Set
        End Property

        ''' <summary>A copy that can be changed without changing this one.</summary>
        Public Function Clone() As ReportBorderStyle
            Return CType(MemberwiseClone(), ReportBorderStyle)
        End Function

        ''' <summary>Sets the sides of an ActiveReports border.</summary>
        Friend Sub ApplyTo(border As Border)
            border.LeftStyle = If(Left, BorderLineStyle.Solid, BorderLineStyle.None)
            border.RightStyle = If(Right, BorderLineStyle.Solid, BorderLineStyle.None)
            border.TopStyle = If(Top, BorderLineStyle.Solid, BorderLineStyle.None)
            border.BottomStyle = If(Bottom, BorderLineStyle.Solid, BorderLineStyle.None)
        End Sub

    End Class

    ''' <summary>
    ''' How a title or paragraph is printed: font, colours, alignment, border and the space
    ''' above and below it (inches).
    ''' </summary>
    Public Class ReportTextStyle

        Private m_Border As New ReportBorderStyle

        Public Property FontName As String = "Arial"
        ''' <summary>Font size in points.</summary>
        Public Property Size As Single = 9
        Public Property Style As FontStyle = FontStyle.Regular
        Public Property ForeColor As Color = Color.Black
        Public Property BackgroundColor As Color = Color.Transparent
        Public Property Alignment As StringAlignment = StringAlignment.Near
        ''' <summary>Space above the text, in inches.</summary>
        Public Property SpacingBefore As Single = 0.05F
        ''' <summary>Space below the text, in inches.</summary>
        Public Property SpacingAfter As Single = 0.05F

        ''' <summary>The lines around the text.</summary>
        Public ReadOnly Property Border As ReportBorderStyle
            Get
                Return m_Border
            End Get
        End Property

        ''' <summary>The font described by the style.</summary>
        Public Function CreateFont() As Font
            Return New Font(FontName, Math.Max(1.0F, Size), Style)
        End Function

        ''' <summary>The ActiveReports style text for alignment and colours.</summary>
        Friend Function CssText() As String
            Dim align = If(Alignment = StringAlignment.Center, "center", If(Alignment = StringAlignment.Far, "right", "left"))
            Dim css = "text-align: " & align & "; color: " & ColorTranslator.ToHtml(ForeColor) & ";"
            If BackgroundColor.A > 0 Then css &= " background-color: " & ColorTranslator.ToHtml(BackgroundColor) & ";"
            Return css
        End Function

    End Class

#End Region

#Region "Layout helpers"

    ''' <summary>
    ''' Measures text for the static layout of built reports.
    ''' </summary>
    Friend NotInheritable Class ReportLayout

        Private Sub New()
        End Sub

        ''' <summary>The height, in inches, of text wrapped to width inches.</summary>
        Public Shared Function TextHeight(text As String, font As Font, width As Single) As Single
            Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp)
                g.PageUnit = GraphicsUnit.Pixel
                Dim probe = If(String.IsNullOrEmpty(text), "X", text)
                Dim size = g.MeasureString(probe, font, New SizeF(Math.Max(0.1F, width) * g.DpiX, 100000.0F))
                ' A little extra so the printed (separately wrapped) text does not run into the
                ' next block.
                Return size.Height / g.DpiY * 1.1F + 0.02F
            End Using
        End Function

        ''' <summary>The width, in inches, of the widest line of text.</summary>
        Public Shared Function TextWidth(text As String, font As Font) As Single
            If String.IsNullOrEmpty(text) Then Return 0
            Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp)
                g.PageUnit = GraphicsUnit.Pixel
                Dim widest As Single = 0
                For Each line In text.Replace(vbCrLf, vbLf).Split(ChrW(10))
                    widest = Math.Max(widest, g.MeasureString(line, font, PointF.Empty, StringFormat.GenericTypographic).Width / g.DpiX)
                Next
                Return widest
            End Using
        End Function

        ''' <summary>Adds a text box showing text in style at (x, y) and returns its height.</summary>
        Public Shared Function AddText(section As Section, text As String, style As ReportTextStyle, x As Single, y As Single, width As Single) As Single
            Dim font = style.CreateFont()
            Dim h = TextHeight(text, font, width - 0.1F)
            Dim box As New TextBox With {.Text = If(text, String.Empty), .Left = x, .Top = y + style.SpacingBefore, .Width = width, .Height = h,
                .Font = font, .Style = style.CssText(), .CanGrow = True, .MultiLine = True, .Padding = New PaddingEx(3, 1, 3, 1)}
            style.Border.ApplyTo(box.Border)
            section.Controls.Add(box)
            Return style.SpacingBefore + h + style.SpacingAfter
        End Function

    End Class

#End Region

#Region "Elements"

    ''' <summary>
    ''' A block of a built report. Layout adds its controls to a section at (x, y), width inches
    ''' wide, and returns the height it took.
    ''' </summary>
    Public MustInherit Class ReportElement
        Public MustOverride Function Layout(section As Section, x As Single, y As Single, width As Single) As Single
    End Class

    ''' <summary>
    ''' A heading line.
    ''' </summary>
    Public Class ReportSectionTitle
        Inherits ReportElement

        Public Sub New(text As String, style As ReportTextStyle)
            Me.Text = text
            Me.Style = If(style, New ReportTextStyle With {.Style = FontStyle.Bold, .Size = 11})
        End Sub

        Public Property Text As String
        Public Property Style As ReportTextStyle

        Public Overrides Function Layout(section As Section, x As Single, y As Single, width As Single) As Single
            Return ReportLayout.AddText(section, Text, Style, x, y, width)
        End Function

    End Class

    ''' <summary>
    ''' A paragraph of text wrapped to the width it is given.
    ''' </summary>
    Public Class ReportParagraph
        Inherits ReportSectionTitle

        Public Sub New(text As String, style As ReportTextStyle)
            MyBase.New(text, If(style, New ReportTextStyle))
        End Sub

    End Class

    ''' <summary>
    ''' Empty space of a given height (inches).
    ''' </summary>
    Public Class ReportSpacer
        Inherits ReportElement

        Public Sub New(height As Single)
            Me.Height = height
        End Sub

        Public Property Height As Single

        Public Overrides Function Layout(section As Section, x As Single, y As Single, width As Single) As Single
            Return Math.Max(0, Height)
        End Function

    End Class

    ''' <summary>
    ''' A line across the width, with the given space (inches) above and below it.
    ''' </summary>
    Public Class ReportHorizontalRule
        Inherits ReportElement

        Public Sub New(spacing As Single)
            Me.Spacing = spacing
        End Sub

        Public Property Spacing As Single

        Public Overrides Function Layout(section As Section, x As Single, y As Single, width As Single) As Single
            Dim lineY = y + Math.Max(0, Spacing)
            section.Controls.Add(New Line With {.X1 = x, .Y1 = lineY, .X2 = x + width, .Y2 = lineY, .Left = x, .Top = lineY, .Width = width, .Height = 0})
            Return 2 * Math.Max(0, Spacing)
        End Function

    End Class

    ''' <summary>
    ''' A picture, scaled to fit its box (inches). Without a size the picture is as wide as the
    ''' space it gets, keeping its proportions. Nothing prints no picture and takes no space.
    ''' </summary>
    Public Class ReportImage
        Inherits ReportElement

        Public Sub New(image As Image, Optional width As Single = 0, Optional height As Single = 0)
            Me.Image = image
            Me.Width = width
            Me.Height = height
        End Sub

        Public Property Image As Image
        Public Property Width As Single
        Public Property Height As Single

        Public Overrides Function Layout(section As Section, x As Single, y As Single, width As Single) As Single
            If Image Is Nothing Then Return 0
            Dim w = If(Me.Width > 0, Math.Min(Me.Width, width), width)
            Dim h = If(Me.Height > 0, Me.Height, w * Image.Height / Math.Max(1, Image.Width))
            section.Controls.Add(New Picture With {.Image = Image, .Left = x, .Top = y, .Width = w, .Height = h, .SizeMode = SizeModes.Zoom})
            Return h
        End Function

    End Class

    ''' <summary>
    ''' One column of a <see cref="ReportMultiColumn"/>: its blocks, stacked.
    ''' </summary>
    Public Class ReportColumn
        Inherits ReportBuilderList

        ''' <summary>The width in inches; 0 shares the width left by the other columns.</summary>
        Public Property Width As Single

    End Class

    ''' <summary>
    ''' Columns side by side, each a stack of blocks.
    ''' </summary>
    Public Class ReportMultiColumn
        Inherits ReportElement

        Private m_Columns As New List(Of ReportColumn)

        Public Sub New(columnCount As Integer)
            For i = 1 To Math.Max(1, columnCount)
                m_Columns.Add(New ReportColumn)
            Next
        End Sub

        ''' <summary>The columns, left to right.</summary>
        Public ReadOnly Property COLS As IList(Of ReportColumn)
            Get
                Return m_Columns
            End Get
        End Property

        ''' <summary>Lines around the whole block.</summary>
        Public Property Border As New ReportBorderStyle

        ''' <summary>The column widths for the given total width.</summary>
        Public Function ColumnWidths(width As Single) As IList(Of Single)
            Dim fixedTotal = m_Columns.Where(Function(c) c.Width > 0).Sum(Function(c) c.Width)
            Dim freeCount = m_Columns.Where(Function(c) c.Width <= 0).Count
            Dim share = If(freeCount = 0, 0, Math.Max(0, width - fixedTotal) / freeCount)
            Return m_Columns.Select(Function(c) If(c.Width > 0, c.Width, share)).ToList
        End Function

        Public Overrides Function Layout(section As Section, x As Single, y As Single, width As Single) As Single
            Dim widths = ColumnWidths(width)
            Dim height As Single = 0
            Dim left = x
            For i = 0 To m_Columns.Count - 1
                height = Math.Max(height, m_Columns(i).Layout(section, left, y, widths(i)))
                left += widths(i)
            Next
            If Border.Left OrElse Border.Right OrElse Border.Top OrElse Border.Bottom Then
                Dim frame As New Label With {.Left = x, .Top = y, .Width = width, .Height = height}
                Border.ApplyTo(frame.Border)
                section.Controls.Add(frame)
            End If
            Return height
        End Function

    End Class

    ''' <summary>
    ''' Blocks printed one below the other: titles, paragraphs, tables (TableReport and
    ''' ItemTableReport), pictures, rules, spacers and multi-column blocks.
    ''' </summary>
    Public Class ReportBuilderList
        Inherits ReportElement

        Private m_Items As New List(Of Object)

        ''' <summary>Adds a block (a ReportElement or a TableReport).</summary>
        Public Sub Add(item As Object)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            If Not TypeOf item Is ReportElement AndAlso Not TypeOf item Is TableReport Then
                Throw New ArgumentException("A report block must be a ReportElement or a TableReport.", NameOf(item))
            End If
            m_Items.Add(item)
        End Sub

        ''' <summary>The blocks in order.</summary>
        Public ReadOnly Property Items As IList(Of Object)
            Get
                Return m_Items.AsReadOnly
            End Get
        End Property

        ''' <summary>Lays out one block and returns its height.</summary>
        Public Shared Function LayoutItem(item As Object, section As Section, x As Single, y As Single, width As Single) As Single
            If TypeOf item Is TableReport Then Return CType(item, TableReport).LayoutStatic(section, x, y, width)
            Return CType(item, ReportElement).Layout(section, x, y, width)
        End Function

        Public Overrides Function Layout(section As Section, x As Single, y As Single, width As Single) As Single
            Dim top = y
            For Each item In m_Items
                top += LayoutItem(item, section, x, top, width)
            Next
            Return top - y
        End Function

    End Class

#End Region

#Region "Report"

    ''' <summary>
    ''' A portrait report printing a <see cref="ReportBuilderList"/>: a page header with the
    ''' title, subtitle and date, the blocks one below the other (each kept on one page), and a
    ''' footer with the disclaimer, legend and additional footer text. A block that would start
    ''' within NewPageThreshold inches of the page bottom starts a new page.
    ''' </summary>
    Public Class ReportBuilderPortrait
        Inherits ActiveReport

#Region "Fields"
        Private m_Body As ReportBuilderList
        Private m_Index As Integer
        Private m_Current As Object
        Private WithEvents m_Detail As Detail
        Private m_Header As PageHeader
        Private m_Footer As ReportFooter
        Private m_PageFooter As PageFooter
#End Region

        ''' <summary>
        ''' A report of the blocks of body, for the given document (which may be Nothing).
        ''' </summary>
        Public Sub New(document As Object, body As ReportBuilderList)
            MyBase.New()
            Me.SourceDocument = document
            m_Body = If(body, New ReportBuilderList)
            Name = "ReportBuilderPortrait"
            PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
            PageSettings.Margins.Left = 0.5F
            PageSettings.Margins.Right = 0.5F
            PageSettings.Margins.Top = 0.5F
            PageSettings.Margins.Bottom = 0.5F
            PrintWidth = PageSettings.PaperWidth - 1.0F
            m_Header = New PageHeader With {.Name = "PageHeader"}
            m_Detail = New Detail With {.Name = "Detail", .CanGrow = True, .KeepTogether = True}
            m_Footer = New ReportFooter With {.Name = "ReportFooter", .CanGrow = True}
            m_PageFooter = New PageFooter With {.Name = "PageFooter"}
            Sections.Add(m_Header)
            Sections.Add(m_Detail)
            Sections.Add(m_Footer)
            Sections.Add(m_PageFooter)
        End Sub

#Region "Properties"
        ''' <summary>The document the report is about (may be Nothing).</summary>
        Public Property SourceDocument As Object
        Public Property ReportTitle As String = String.Empty
        Public Property ReportSubTitle As String = String.Empty
        Public Property ReportDateText As String = String.Empty
        Public Property Disclaimer As String = String.Empty
        ''' <summary>Font size of the disclaimer, in points.</summary>
        Public Property DisclaimerFontSize As Single = 7
        ''' <summary>Text printed at the bottom of every page.</summary>
        Public Property AdditionalFooter As String = String.Empty
        Public Property Legend As String = String.Empty
        ''' <summary>Inches from the page bottom within which no block starts; 0 for none.</summary>
        Public Property NewPageThreshold As Single

        ''' <summary>The blocks printed.</summary>
        Public ReadOnly Property Body As ReportBuilderList
            Get
                Return m_Body
            End Get
        End Property
#End Region

#Region "Events"

        Private Sub Me_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
            m_Index = 0
            m_Current = Nothing
            DataSource = m_Body.Items.ToList

            m_Header.Controls.Clear()
            Dim y As Single = 0
            Dim titleStyle As New ReportTextStyle With {.Size = 14, .Style = FontStyle.Bold, .SpacingBefore = 0, .SpacingAfter = 0}
            Dim plainStyle As New ReportTextStyle With {.Size = 9, .SpacingBefore = 0, .SpacingAfter = 0}
            y += ReportLayout.AddText(m_Header, ReportTitle, titleStyle, 0, y, PrintWidth * 0.7F)
            If Not String.IsNullOrEmpty(ReportSubTitle) Then y += ReportLayout.AddText(m_Header, ReportSubTitle, plainStyle, 0, y, PrintWidth * 0.7F)
            Dim dateStyle As New ReportTextStyle With {.Size = 9, .Alignment = StringAlignment.Far, .SpacingBefore = 0, .SpacingAfter = 0}
            ReportLayout.AddText(m_Header, ReportDateText, dateStyle, PrintWidth * 0.7F, 0, PrintWidth * 0.3F)
            m_Header.Height = y + 0.1F

            m_Footer.Controls.Clear()
            y = 0
            If Not String.IsNullOrEmpty(Legend) Then y += ReportLayout.AddText(m_Footer, Legend, plainStyle, 0, y, PrintWidth)
            If Not String.IsNullOrEmpty(Disclaimer) Then
                y += ReportLayout.AddText(m_Footer, Disclaimer, New ReportTextStyle With {.Size = DisclaimerFontSize, .SpacingAfter = 0}, 0, y, PrintWidth)
            End If
            m_Footer.Height = y
            m_Footer.Visible = y > 0

            m_PageFooter.Controls.Clear()
            m_PageFooter.Height = If(String.IsNullOrEmpty(AdditionalFooter), 0, ReportLayout.AddText(m_PageFooter, AdditionalFooter, New ReportTextStyle With {.Size = 7, .SpacingBefore = 0.05F}, 0, 0, PrintWidth))
        End Sub

        Private Sub Me_FetchData(sender As Object, eArgs As FetchEventArgs) Handles Me.FetchData
            If eArgs.EOF Then Return
            m_Current = If(m_Index < m_Body.Items.Count, m_Body.Items(m_Index), Nothing)
            m_Index += 1
        End Sub

        Private Sub m_Detail_Format(sender As Object, e As EventArgs) Handles m_Detail.Format
            m_Detail.Controls.Clear()
            m_Detail.Height = 0
            m_Detail.NewPage = NewPage.None
            If m_Current Is Nothing Then Return
            Dim h = ReportBuilderList.LayoutItem(m_Current, m_Detail, 0, 0, PrintWidth)
            m_Detail.Height = h
            If NewPageThreshold > 0 AndAlso CurrentPage IsNot Nothing Then
                Dim bottom = CurrentPage.Height - PageSettings.Margins.Bottom - m_PageFooter.Height
                If m_Detail.CurrentLocation.Y > bottom - NewPageThreshold Then m_Detail.NewPage = NewPage.Before
            End If
        End Sub

#End Region

    End Class

#End Region

End Namespace
