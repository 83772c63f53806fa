Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class TableStyle

        Private m_TitleStyle As TableCellStyle
        Private m_HeaderStyle As TableCellStyle
        Private m_DataStyle As TableCellStyle

        ''' <summary>The style of the title; until first asked for, a copy of the default style.</summary>
        Public Property TitleStyle As TableCellStyle
            Get
                If m_TitleStyle Is Nothing Then m_TitleStyle = m_DefaultStyle.Clone()
                Return m_TitleStyle
            End Get
            Set(value As TableCellStyle)
                m_TitleStyle = value
            End Set
        End Property

        ''' <summary>The style of the first row (the column headings); until first asked for, a copy of the default style.</summary>
        Public Property HeaderStyle As TableCellStyle
            Get
                If m_HeaderStyle Is Nothing Then m_HeaderStyle = m_DefaultStyle.Clone()
                Return m_HeaderStyle
            End Get
            Set(value As TableCellStyle)
                m_HeaderStyle = value
            End Set
        End Property

        ''' <summary>The style of the rows after the first; until first asked for, a copy of the default style.</summary>
        Public Property DataStyle As TableCellStyle
            Get
                If m_DataStyle Is Nothing Then m_DataStyle = m_DefaultStyle.Clone()
                Return m_DataStyle
            End Get
            Set(value As TableCellStyle)
                m_DataStyle = value
            End Set
        End Property

    End Class

    ' Where a table is drawn and how it is laid out into lines and text.
    Partial Public Class Table

        ''' <summary>The share of the text height an average character is wide (Arial).</summary>
        Private Const CharacterWidthFactor As Double = 0.6

        Private m_Point As New PointG(0, 0)

        ''' <summary>The table's top left corner; rows run down from it (toward smaller Y).</summary>
        Public Property Point As PointG
            Get
                Return m_Point
            End Get
            Set(value As PointG)
                m_Point = If(value, New PointG(0, 0))
            End Set
        End Property

        ''' <summary>The least width of the table; narrower columns are widened evenly to reach it.</summary>
        Public Property MinWidth As Double

        ''' <summary>The width of each column: the widest text in it plus padding, widened to MinWidth.</summary>
        Public Function ColumnWidths() As Double()
            Dim pad = Style.CellPadding
            Dim widths(ColumnCount - 1) As Double
            For c = 0 To ColumnCount - 1
                For r = 0 To RowCount - 1
                    Dim cell = Item(r, c)
                    If cell Is Nothing Then Continue For
                    widths(c) = Math.Max(widths(c), TextWidth(cell.Text, CellStyle(r, cell).FontSize) + 2 * pad)
                Next
            Next
            Dim total = widths.Sum()
            Dim titleWidth = If(String.IsNullOrEmpty(Title), 0.0, TextWidth(Title, Style.TitleStyle.FontSize) + 2 * pad)
            Dim needed = Math.Max(MinWidth, titleWidth)
            If ColumnCount > 0 AndAlso total < needed Then
                Dim extra = (needed - total) / ColumnCount
                For c = 0 To ColumnCount - 1
                    widths(c) += extra
                Next
            End If
            Return widths
        End Function

        ''' <summary>The height of each row: its tallest text plus padding, or a cell's least height when more.</summary>
        Public Function RowHeights() As Double()
            Dim pad = Style.CellPadding
            Dim heights(RowCount - 1) As Double
            For r = 0 To RowCount - 1
                For c = 0 To ColumnCount - 1
                    Dim cell = Item(r, c)
                    If cell Is Nothing Then Continue For
                    heights(r) = Math.Max(heights(r), Math.Max(CellStyle(r, cell).FontSize + 2 * pad, cell.MinHeight))
                Next
            Next
            Return heights
        End Function

        ''' <summary>
        ''' Adds the table to the render list: the title above, each cell's fill, border and text
        ''' placed from Point down, and the footer below.
        ''' </summary>
        Public Sub Render2D(ByVal renderList As EntityList2D, ByVal context As EntityRenderingContext)
            Dim widths = ColumnWidths(), heights = RowHeights()
            Dim totalWidth = widths.Sum()
            Dim x0 = m_Point.X, y = m_Point.Y
            Dim pen = If(context = EntityRenderingContext.Invert, Color.White, Color.Black)

            If Not String.IsNullOrEmpty(Title) Then
                Dim ts = Style.TitleStyle
                Dim h = ts.FontSize + 2 * Style.CellPadding
                AddText(renderList, Title, ts, x0, y - h, totalWidth, h, pen)
                y -= h
            End If

            For r = 0 To RowCount - 1
                Dim x = x0
                For c = 0 To ColumnCount - 1
                    Dim cell = Item(r, c)
                    Dim cs = CellStyle(r, cell)
                    Dim rect As New RectangleF(CSng(x), CSng(y - heights(r)), CSng(widths(c)), CSng(heights(r)))
                    If Not cs.BackColor.IsEmpty Then
                        renderList.Add(New CADBrushStyle(cs.BackColor))
                        renderList.Add(New CADFilledPolygon(RectanglePoints(rect)))
                    End If
                    renderList.Add(New CADPenStyle(pen, 1))
                    renderList.Add(New CADPolygon(rect))
                    If cell IsNot Nothing Then AddText(renderList, cell.Text, cs, x, y - heights(r), widths(c), heights(r), pen)
                    x += widths(c)
                Next
                y -= heights(r)
            Next

            If Not String.IsNullOrEmpty(FooterText) Then
                Dim fs = Style.FooterStyle
                Dim h = fs.FontSize + 2 * Style.CellPadding
                AddText(renderList, FooterText, fs, x0, y - h, totalWidth, h, pen)
            End If
        End Sub

        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            Render2D(renderList, context)
        End Sub

        ' The style a cell is written in: the row's (header or data) with the cell's own text size.
        Private Function CellStyle(ByVal row As Integer, ByVal cell As TableCell) As TableCellStyle
            Dim s = If(row = 0 AndAlso RowCount > 1, Style.HeaderStyle, Style.DataStyle).Clone()
            If cell IsNot Nothing AndAlso cell.TableCellStyle IsNot Nothing Then s.FontSize = cell.TableCellStyle.FontSize
            Return s
        End Function

        Private Shared Function TextWidth(ByVal text As String, ByVal height As Single) As Double
            If String.IsNullOrEmpty(text) Then Return 0
            Return text.Length * height * CharacterWidthFactor
        End Function

        Private Shared Function RectanglePoints(ByVal rect As RectangleF) As PointF()
            Return {New PointF(rect.Left, rect.Top), New PointF(rect.Right, rect.Top), New PointF(rect.Right, rect.Bottom), New PointF(rect.Left, rect.Bottom)}
        End Function

        ' Writes text in the box (left, bottom, width, height) at the style's alignment.
        Private Sub AddText(ByVal renderList As EntityList2D, ByVal text As String, ByVal s As TableCellStyle, ByVal left As Double, ByVal bottom As Double, ByVal width As Double, ByVal height As Double, ByVal color As Color)
            If String.IsNullOrEmpty(text) Then Exit Sub
            Dim pad = Style.CellPadding
            Dim a = s.Alignment
            Dim px As Double
            Select Case a
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft : px = left + pad
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight : px = left + width - pad
                Case Else : px = left + width / 2
            End Select
            Dim py As Double
            Select Case a
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight : py = bottom + height - pad
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight : py = bottom + pad
                Case Else : py = bottom + height / 2
            End Select
            renderList.Add(New CADBrushStyle(color))
            renderList.Add(New CADText(New PointF(CSng(px), CSng(py)), text, s.FontSize, a, s.FontName, s.FontStyle))
        End Sub

    End Class

End Namespace
