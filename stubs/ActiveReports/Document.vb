' Stand-in for DataDynamics.ActiveReports.Document (ActiveReports' page document): the pages a report run
' lays out, each holding text runs, lines, rectangles and images placed in inches.
Imports System.ComponentModel

Namespace DataDynamics.ActiveReports.Document

    ''' <summary>
    ''' Orientation of the paper.
    ''' </summary>
    Public Enum PageOrientation
        [Default] = 0
        Portrait = 1
        Landscape = 2
    End Enum

    ''' <summary>
    ''' The pages produced by one report run.
    ''' </summary>
    Public Class Document
        Implements IDisposable

        Private m_Pages As New PagesCollection

        ''' <summary>
        ''' The laid-out pages, in print order.
        ''' </summary>
        Public ReadOnly Property Pages() As PagesCollection
            Get
                Return m_Pages
            End Get
        End Property

        ''' <summary>
        ''' The document's name, taken from the report.
        ''' </summary>
        Public Property Name() As String = String.Empty

        ''' <summary>
        ''' Releases the images the pages hold.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            m_Pages.Clear()
        End Sub

    End Class

    ''' <summary>
    ''' A list of pages.
    ''' </summary>
    Public Class PagesCollection
        Inherits CollectionBase

        ''' <summary>
        ''' The page at index.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As Page
            Get
                Return CType(List(index), Page)
            End Get
        End Property

        ''' <summary>
        ''' Appends a page.
        ''' </summary>
        Public Function Add(ByVal page As Page) As Integer
            Return List.Add(page)
        End Function

        ''' <summary>
        ''' Appends the pages of another document (used when reports are merged).
        ''' </summary>
        Public Sub AddRange(ByVal pages As PagesCollection)
            For Each p As Page In pages
                List.Add(p)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' One page: a size in inches and the items drawn on it.
    ''' </summary>
    Public Class Page

        Private m_Items As New List(Of PageItem)

        ''' <summary>
        ''' Creates a page of the given size in inches.
        ''' </summary>
        Public Sub New(ByVal width As Single, ByVal height As Single)
            Me.Width = width
            Me.Height = height
        End Sub

        ''' <summary>
        ''' Width in inches.
        ''' </summary>
        Public Property Width() As Single

        ''' <summary>
        ''' Height in inches.
        ''' </summary>
        Public Property Height() As Single

        ''' <summary>
        ''' The items laid on this page, in drawing order.
        ''' </summary>
        Public ReadOnly Property Items() As List(Of PageItem)
            Get
                Return m_Items
            End Get
        End Property

        ''' <summary>
        ''' All the text on the page, a run a line, top to bottom and left to right.
        ''' </summary>
        Public ReadOnly Property Text() As String
            Get
                Dim runs = m_Items.OfType(Of TextItem)().OrderBy(Function(t) Math.Round(t.Y, 2)).ThenBy(Function(t) t.X)
                Return String.Join(vbCrLf, runs.Select(Function(t) t.Text))
            End Get
        End Property

        ''' <summary>
        ''' Draws the page on g at dpi pixels per inch, from g's origin.
        ''' </summary>
        Public Sub Draw(ByVal g As Graphics, ByVal dpi As Single)
            g.FillRectangle(Brushes.White, 0, 0, Width * dpi, Height * dpi)
            For Each item As PageItem In m_Items
                item.Draw(g, dpi)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Something drawn on a page; positions are inches from the page's top left.
    ''' </summary>
    Public MustInherit Class PageItem
        ''' <summary>
        ''' Draws the item at dpi pixels per inch.
        ''' </summary>
        Public MustOverride Sub Draw(ByVal g As Graphics, ByVal dpi As Single)
    End Class

    ''' <summary>
    ''' One line of text; X, Y is the top left of the line box.
    ''' </summary>
    Public Class TextItem
        Inherits PageItem

        ''' <summary>Left edge in inches.</summary>
        Public Property X() As Single
        ''' <summary>Top of the line box in inches.</summary>
        Public Property Y() As Single
        ''' <summary>The text of the line.</summary>
        Public Property Text() As String
        ''' <summary>Font size in points.</summary>
        Public Property Size() As Single
        ''' <summary>Bold face.</summary>
        Public Property Bold() As Boolean
        ''' <summary>Italic face.</summary>
        Public Property Italic() As Boolean
        ''' <summary>Underlined.</summary>
        Public Property Underline() As Boolean
        ''' <summary>Text colour.</summary>
        Public Property Color() As Color = Drawing.Color.Black
        ''' <summary>Rotation in degrees, counter-clockwise.</summary>
        Public Property Angle() As Single

        ''' <summary>
        ''' Baseline below the top of the line box, in inches (Arial/Helvetica ascent).
        ''' </summary>
        Public ReadOnly Property Ascent() As Single
            Get
                Return Size * 0.905F / 72.0F
            End Get
        End Property

        Public Overrides Sub Draw(ByVal g As Graphics, ByVal dpi As Single)
            Dim style As FontStyle = If(Bold, FontStyle.Bold, FontStyle.Regular) Or If(Italic, FontStyle.Italic, FontStyle.Regular) Or If(Underline, FontStyle.Underline, FontStyle.Regular)
            Using f As New Font("Arial", Math.Max(Size * dpi / 72.0F, 1.0F), style, GraphicsUnit.Pixel), b As New SolidBrush(Color)
                Dim state = g.Save()
                g.TranslateTransform(X * dpi, Y * dpi)
                If Angle <> 0 Then g.RotateTransform(-Angle)
                g.DrawString(Text, f, b, 0, 0, StringFormat.GenericTypographic)
                g.Restore(state)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' A straight line.
    ''' </summary>
    Public Class LineItem
        Inherits PageItem

        ''' <summary>Start and end, in inches.</summary>
        Public Property X1() As Single
        Public Property Y1() As Single
        Public Property X2() As Single
        Public Property Y2() As Single
        ''' <summary>Width in points.</summary>
        Public Property Weight() As Single = 1
        ''' <summary>Line colour.</summary>
        Public Property Color() As Color = Drawing.Color.Black

        Public Overrides Sub Draw(ByVal g As Graphics, ByVal dpi As Single)
            Using p As New Pen(Color, Math.Max(Weight * dpi / 72.0F, 1.0F))
                g.DrawLine(p, X1 * dpi, Y1 * dpi, X2 * dpi, Y2 * dpi)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' A rectangle or ellipse, filled and/or outlined.
    ''' </summary>
    Public Class RectItem
        Inherits PageItem

        ''' <summary>Bounds in inches.</summary>
        Public Property Bounds() As RectangleF
        ''' <summary>Fill colour; Transparent for none.</summary>
        Public Property Fill() As Color = Color.Transparent
        ''' <summary>Outline colour; Transparent for none.</summary>
        Public Property Stroke() As Color = Color.Transparent
        ''' <summary>Outline width in points.</summary>
        Public Property Weight() As Single = 1
        ''' <summary>Draws an ellipse in the bounds instead of a rectangle.</summary>
        Public Property Ellipse() As Boolean

        Public Overrides Sub Draw(ByVal g As Graphics, ByVal dpi As Single)
            Dim r As New RectangleF(Bounds.X * dpi, Bounds.Y * dpi, Bounds.Width * dpi, Bounds.Height * dpi)
            If Fill.A > 0 Then
                Using b As New SolidBrush(Fill)
                    If Ellipse Then g.FillEllipse(b, r) Else g.FillRectangle(b, r)
                End Using
            End If
            If Stroke.A > 0 Then
                Using p As New Pen(Stroke, Math.Max(Weight * dpi / 72.0F, 1.0F))
                    If Ellipse Then g.DrawEllipse(p, r) Else g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>
    ''' An image stretched over its bounds.
    ''' </summary>
    Public Class ImageItem
        Inherits PageItem

        ''' <summary>Bounds in inches.</summary>
        Public Property Bounds() As RectangleF
        ''' <summary>The picture.</summary>
        Public Property Image() As Image

        Public Overrides Sub Draw(ByVal g As Graphics, ByVal dpi As Single)
            g.DrawImage(Image, Bounds.X * dpi, Bounds.Y * dpi, Bounds.Width * dpi, Bounds.Height * dpi)
        End Sub
    End Class

End Namespace
