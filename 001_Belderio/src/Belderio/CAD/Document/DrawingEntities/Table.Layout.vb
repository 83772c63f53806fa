Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Namespace Belderio.CAD.Document.DrawingEntities

    ' The title, header and data styles of a table.
    Partial Public Class TableStyle

        <NonSerialized()> Private m_TitleStyle As TableCellStyle
        <NonSerialized()> Private m_HeaderStyle As TableCellStyle

        ''' <summary>The style of the title above the table (bold, centred, unless changed).</summary>
        Public Property TitleStyle As TableCellStyle
            Get
                If m_TitleStyle Is Nothing Then m_TitleStyle = New TableCellStyle With {.FontStyle = FontStyle.Bold}
                Return m_TitleStyle
            End Get
            Set(value As TableCellStyle)
                m_TitleStyle = value
            End Set
        End Property

        ''' <summary>The style of the first row, the column headings (bold unless changed).</summary>
        Public Property HeaderStyle As TableCellStyle
            Get
                If m_HeaderStyle Is Nothing Then m_HeaderStyle = New TableCellStyle With {.FontStyle = FontStyle.Bold}
                Return m_HeaderStyle
            End Get
            Set(value As TableCellStyle)
                m_HeaderStyle = value
            End Set
        End Property

        ''' <summary>The style of the data rows: the cells' default style.</summary>
        Public Property DataStyle As TableCellStyle
            Get
                Return DefaultStyle
            End Get
            Set(value As TableCellStyle)
                DefaultStyle = value
            End Set
        End Property

        ''' <summary>A copy of the title and header styles for a cloned style.</summary>
        Friend Sub CopyTitleAndHeaderStylesFrom(ByVal source As TableStyle)
            m_TitleStyle = If(source.m_TitleStyle Is Nothing, Nothing, source.m_TitleStyle.Clone())
            m_HeaderStyle = If(source.m_HeaderStyle Is Nothing, Nothing, source.m_HeaderStyle.Clone())
        End Sub

    End Class

    ' Laying a table out and drawing it as lines and text.
    Partial Public Class Table

        ' Text is this wide per character, as a share of its height.
        Private Const CharacterWidthRatio As Double = 0.6

        ''' <summary>The table's top left corner (y grows upward: the rows go down from it).</summary>
        Public Property Point As PointG = New PointG(0, 0)

        ''' <summary>The least width of the table; wider columns share out what is missing.</summary>
        Public Property MinWidth As Double

        ''' <summary>
        ''' Adds the table to list as drawing entities: the title above, then the rows from the
        ''' top down, each cell's text (or entities, scaled to the row) in its style, the grid
        ''' lines around and between the cells, and the footer text below.
        ''' </summary>
        Public Sub Render2D(ByVal list As EntityList2D, ByVal context As EntityRenderingContext)
            Dim pad As Double = Style.CellPadding
            Dim widths(Math.Max(ColumnCount, 0) - 1) As Double
            Dim heights(Math.Max(RowCount, 0) - 1) As Double
            For r As Integer = 0 To RowCount - 1
                Dim rs = RowStyle(r)
                heights(r) = rs.FontSize + 2 * pad
                For c As Integer = 0 To ColumnCount - 1
                    Dim cell = Item(r, c)
                    If cell Is Nothing Then Continue For
                    heights(r) = Math.Max(heights(r), cell.MinHeight)
                    widths(c) = Math.Max(widths(c), TextWidth(cell.Text, rs.FontSize) + 2 * pad)
                Next
            Next
            Dim total As Double = widths.Sum()
            If ColumnCount > 0 AndAlso total < MinWidth Then
                Dim extra = (MinWidth - total) / ColumnCount
                For c As Integer = 0 To ColumnCount - 1
                    widths(c) += extra
                Next
                total = MinWidth
            End If
            total = Math.Max(total, MinWidth)

            Dim left As Double = Point.X
            Dim y As Double = Point.Y
            If Not String.IsNullOrEmpty(Title) Then
                Dim ts = Style.TitleStyle
                total = Math.Max(total, TextWidth(Title, ts.FontSize) + 2 * pad)
                AddText(list, Title, ts, ts.FontStyle, ts.Alignment, left, y, total, ts.FontSize + 2 * pad)
                y -= ts.FontSize + 2 * pad
            End If

            Dim top As Double = y
            For r As Integer = 0 To RowCount - 1
                Dim rs = RowStyle(r)
                Dim x As Double = left
                For c As Integer = 0 To ColumnCount - 1
                    Dim cell = Item(r, c)
                    If cell IsNot Nothing Then
                        If cell.Entities IsNot Nothing AndAlso cell.Entities.Count > 0 Then
                            Dim scale = (heights(r) - 2 * pad) / If(cell.EntitiesRefSize > 0, cell.EntitiesRefSize, 1.0)
                            list.AddRange(cell.Entities.Transform(scale, 0, New PointF(CSng(x + widths(c) / 2), CSng(y - heights(r) / 2))))
                        ElseIf Not String.IsNullOrEmpty(cell.Text) Then
                            ' The cell's own bold or other weight and its own placement win over the row's.
                            Dim fs = If(cell.TableCellStyle.FontStyle <> FontStyle.Regular, cell.TableCellStyle.FontStyle, rs.FontStyle)
                            Dim al = If(cell.TableCellStyle.Alignment <> ContentAlignment.MiddleCenter, cell.TableCellStyle.Alignment, rs.Alignment)
                            AddText(list, cell.Text, rs, fs, al, x, y, widths(c), heights(r))
                        End If
                    End If
                    x += widths(c)
                Next
                y -= heights(r)
                list.Add(New CADLine(left, y, left + total, y))
            Next

            If RowCount > 0 AndAlso ColumnCount > 0 Then
                list.Add(New CADLine(left, top, left + total, top))
                Dim x As Double = left
                list.Add(New CADLine(x, top, x, y))
                For c As Integer = 0 To ColumnCount - 1
                    x += widths(c)
                    list.Add(New CADLine(If(c = ColumnCount - 1, left + total, x), top, If(c = ColumnCount - 1, left + total, x), y))
                Next
            End If

            If Not String.IsNullOrEmpty(FooterText) Then
                Dim fst = Style.FooterStyle
                AddText(list, FooterText, fst, fst.FontStyle, fst.Alignment, left, y, total, fst.FontSize + 2 * pad)
            End If
        End Sub

        ' The style of a row: the header style for the first row, the data style for the rest.
        Private Function RowStyle(ByVal row As Integer) As TableCellStyle
            Return If(row = 0, Style.HeaderStyle, Style.DataStyle)
        End Function

        Private Shared Function TextWidth(ByVal text As String, ByVal height As Single) As Double
            Return If(text, String.Empty).Length * height * CharacterWidthRatio
        End Function

        ' Writes text in the box whose top left corner is (x, top), placed as alignment says.
        Private Sub AddText(ByVal list As EntityList2D, ByVal text As String, ByVal style As TableCellStyle, ByVal fontStyle As FontStyle,
                            ByVal alignment As ContentAlignment, ByVal x As Double, ByVal top As Double, ByVal width As Double, ByVal height As Double)
            Dim pad As Double = Me.Style.CellPadding
            Dim px As Double
            Select Case alignment
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft : px = x + pad
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight : px = x + width - pad
                Case Else : px = x + width / 2
            End Select
            Dim py As Double
            Select Case alignment
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight : py = top - pad
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight : py = top - height + pad
                Case Else : py = top - height / 2
            End Select
            list.Add(New CADText(New PointF(CSng(px), CSng(py)), text, style.FontSize, alignment, "Arial", fontStyle))
        End Sub

    End Class

End Namespace
