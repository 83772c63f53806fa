Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DataDynamics.ActiveReports

Namespace Belderio.Reports

    ''' <summary>
    ''' A table printed in a report: columns bound to fields (properties) of the records of its
    ''' DataSource, with an optional header row and footnote. GenerateReport builds the report
    ''' that prints it, usually shown in a SubReport control of a larger report.
    ''' Widths are in inches. A column added without a width is as wide as its widest text,
    ''' within the minimum and maximum widths; with AutoSizeWidth set the table is stretched or
    ''' shrunk to that width through its VariableWidthColumn (or all columns in proportion).
    ''' </summary>
    Public Class TableReport

#Region "Nested types"

        ''' <summary>
        ''' One column of the table.
        ''' </summary>
        Public Class TableColumn

            Public Sub New(headerText As String, dataField As String, width As Single, alignment As TextAlignment)
                Me.HeaderText = headerText?.Replace("\n", vbCrLf)
                Me.DataField = dataField
                Me.Width = width
                Me.Alignment = alignment
            End Sub

            ''' <summary>The header text; a line break (or a literal "\n" given to New) gives a two-line header.</summary>
            Public Property HeaderText As String
            ''' <summary>The field (property path) of the records shown in the column.</summary>
            Public Property DataField As String
            ''' <summary>The width in inches; 0 sizes the column to its text.</summary>
            Public Property Width As Single
            ''' <summary>The smallest width when sized to its text (0 takes the table's).</summary>
            Public Property MinimumColumnWidth As Single
            ''' <summary>The largest width when sized to its text (0 for no limit); longer text wraps.</summary>
            Public Property MaximumColumnWidth As Single
            ''' <summary>The alignment of header and cells.</summary>
            Public Property Alignment As TextAlignment
            ''' <summary>Whether the column is printed.</summary>
            Public Property Visible As Boolean = True

        End Class

        ''' <summary>
        ''' The columns of the table, found by position or by header text.
        ''' </summary>
        Public Class TableColumnCollection
            Inherits Collection(Of TableColumn)

            ''' <summary>The column whose header text (or field) is name, or Nothing.</summary>
            Default Public Overloads ReadOnly Property Item(name As String) As TableColumn
                Get
                    Dim found = Me.FirstOrDefault(Function(c) String.Equals(c.HeaderText, name, StringComparison.OrdinalIgnoreCase))
                    If found Is Nothing Then found = Me.FirstOrDefault(Function(c) String.Equals(c.DataField, name, StringComparison.OrdinalIgnoreCase))
                    Return found
                End Get
            End Property

            ''' <summary>True when a column has the header text (or field) name.</summary>
            Public Overloads Function Contains(name As String) As Boolean
                Return Item(name) IsNot Nothing
            End Function

            ''' <summary>The first column showing the field, or Nothing.</summary>
            Public Function FindByDataFieldName(dataField As String) As TableColumn
                Return Me.FirstOrDefault(Function(c) String.Equals(c.DataField, dataField, StringComparison.OrdinalIgnoreCase))
            End Function

        End Class

#End Region

#Region "Fields"
        Private m_Columns As New TableColumnCollection
        Private m_DefaultCellFont As New Font("Arial", 8.0F, FontStyle.Regular)
        Private m_DefaultHeaderFont As New Font("Arial", 8.0F, FontStyle.Bold)
#End Region

#Region "Properties"

        ''' <summary>The columns in printed order.</summary>
        Public ReadOnly Property Columns As TableColumnCollection
            Get
                Return m_Columns
            End Get
        End Property

        ''' <summary>The records: a list, array, DataTable or anything enumerable.</summary>
        Public Property DataSource As Object

        ''' <summary>Whether the header row is printed.</summary>
        Public Property ShowHeader As Boolean = True

        ''' <summary>Whether the footnote is printed below the table.</summary>
        Public Property ShowFooter As Boolean = True

        ''' <summary>Text printed below the table; nothing is printed when empty.</summary>
        Public Property Footnote As String = String.Empty

        ''' <summary>Space left of and right of the text of each cell, in inches.</summary>
        Public Property HorizontalPadding As Single = 0.05F

        ''' <summary>Extra inner space at the left of each cell, in points.</summary>
        Public Property CellLeftMargin As Integer = 2

        ''' <summary>Extra inner space at the right of each cell, in points.</summary>
        Public Property CellRightMargin As Integer = 2

        ''' <summary>The smallest width of a column sized to its text, in inches.</summary>
        Public Property MinimumColumnWidth As Single = 0.3F

        ''' <summary>The width the whole table is fitted to, in inches; 0 keeps the columns' widths.</summary>
        Public Property AutoSizeWidth As Single

        ''' <summary>The column that takes up the difference when the table is fitted to AutoSizeWidth.</summary>
        Public Property VariableWidthColumn As TableColumn

        ''' <summary>The font of the cells.</summary>
        Public Property DefaultCellFont As Font
            Get
                Return m_DefaultCellFont
            End Get
            Set(value As Font)
                If value IsNot Nothing Then m_DefaultCellFont = value
            End Set
        End Property

        ''' <summary>The font of the header row.</summary>
        Public Property DefaultHeaderFont As Font
            Get
                Return m_DefaultHeaderFont
            End Get
            Set(value As Font)
                If value IsNot Nothing Then m_DefaultHeaderFont = value
            End Set
        End Property

#End Region

#Region "Columns"

        ''' <summary>
        ''' Adds a column sized to its text.
        ''' </summary>
        Public Function AddColumn(headerText As String, dataField As String, Optional alignment As TextAlignment = TextAlignment.Left) As TableColumn
            Return AddColumn(headerText, 0.0F, dataField, alignment)
        End Function

        ''' <summary>
        ''' Adds a column of the given width in inches.
        ''' </summary>
        Public Function AddColumn(headerText As String, width As Single, dataField As String, Optional alignment As TextAlignment = TextAlignment.Left) As TableColumn
            Dim column As New TableColumn(headerText, dataField, width, alignment)
            m_Columns.Add(column)
            Return column
        End Function

#End Region

#Region "Records"

        ''' <summary>
        ''' The records of the DataSource, in order.
        ''' </summary>
        Protected Overridable Function GetRecords() As IList
            Dim src As Object = DataSource
            If TypeOf src Is DataSet Then src = If(CType(src, DataSet).Tables.Count > 0, CType(src, DataSet).Tables(0), Nothing)
            If TypeOf src Is IListSource Then src = CType(src, IListSource).GetList()
            Dim rows As New ArrayList
            If TypeOf src Is IEnumerable AndAlso Not TypeOf src Is String Then
                For Each row In CType(src, IEnumerable)
                    rows.Add(row)
                Next
            End If
            Return rows
        End Function

        ''' <summary>
        ''' The text a record shows in a column: the value of its field (a dotted property path,
        ''' a DataRow column or a dictionary key).
        ''' </summary>
        Public Shared Function CellText(record As Object, dataField As String) As String
            Dim value As Object = record
            If String.IsNullOrEmpty(dataField) Then Return String.Empty
            For Each part In dataField.Split("."c)
                If value Is Nothing Then Exit For
                If TypeOf value Is DataRowView Then value = CType(value, DataRowView).Row
                If TypeOf value Is DataRow Then
                    Dim dr = CType(value, DataRow)
                    value = If(dr.Table.Columns.Contains(part), dr(part), Nothing)
                ElseIf TypeOf value Is IDictionary Then
                    value = CType(value, IDictionary)(part)
                Else
                    Dim pd = TypeDescriptor.GetProperties(value).Find(part, True)
                    value = If(pd Is Nothing, Nothing, pd.GetValue(value))
                End If
            Next
            If value Is Nothing OrElse value Is DBNull.Value Then Return String.Empty
            Return value.ToString
        End Function

        ''' <summary>
        ''' The text a record prints in a column (what a derived table's rows print there).
        ''' </summary>
        Protected Overridable Function PrintedText(record As Object, column As TableColumn) As String
            Return CellText(record, column.DataField)
        End Function

#End Region

#Region "Layout"

        ''' <summary>
        ''' The printed width of each visible column, in inches, in column order.
        ''' </summary>
        Public Function ColumnWidths() As IList(Of Single)
            Dim shown = m_Columns.Where(Function(c) c.Visible).ToList
            Dim records = GetRecords()
            Dim widths As New List(Of Single)
            Dim extra = (CellLeftMargin + CellRightMargin + 2 * CInt(HorizontalPadding * 72)) / 72.0F
            For Each column In shown
                If column.Width > 0 Then
                    widths.Add(column.Width)
                    Continue For
                End If
                Dim w = TextWidth(column, records) + extra
                Dim min = If(column.MinimumColumnWidth > 0, column.MinimumColumnWidth, MinimumColumnWidth)
                w = Math.Max(w, min)
                If column.MaximumColumnWidth > 0 Then w = Math.Min(w, column.MaximumColumnWidth)
                widths.Add(w)
            Next

            If AutoSizeWidth > 0 AndAlso widths.Count > 0 Then
                Dim total = widths.Sum
                Dim index = If(VariableWidthColumn Is Nothing, -1, shown.IndexOf(VariableWidthColumn))
                If index >= 0 Then
                    widths(index) = Math.Max(MinimumColumnWidth, widths(index) + AutoSizeWidth - total)
                ElseIf total > 0 Then
                    Dim scale = AutoSizeWidth / total
                    For i = 0 To widths.Count - 1
                        widths(i) *= scale
                    Next
                End If
            End If
            Return widths
        End Function

        ''' <summary>
        ''' The width, in inches, that the widest text of the column (its header too when shown)
        ''' takes, with a little extra, as ReportLayout.TextHeight allows, so that the printed
        ''' (separately measured) text keeps to one line.
        ''' </summary>
        Private Function TextWidth(column As TableColumn, records As IList) As Single
            Dim widest As Single = 0
            If ShowHeader Then widest = ReportLayout.TextWidth(column.HeaderText, m_DefaultHeaderFont)
            For Each record In records
                widest = Math.Max(widest, ReportLayout.TextWidth(PrintedText(record, column), m_DefaultCellFont))
            Next
            Return widest * 1.1F + 0.02F
        End Function

        ''' <summary>
        ''' The inner space of the cells of a column width inches wide whose text takes textWidth
        ''' inches: the table's padding, or what the column can spare beside its text when that is less.
        ''' </summary>
        Private Function CellPadding(width As Single, textWidth As Single) As PaddingEx
            Dim spare = CInt(Math.Max(0, Math.Floor((width - textWidth) * 72 / 2)))
            Return New PaddingEx(Math.Min(spare, CellLeftMargin + CInt(HorizontalPadding * 72)), 0, Math.Min(spare, CellRightMargin + CInt(HorizontalPadding * 72)), 0)
        End Function

        ''' <summary>Height of one printed line of text in the font, in inches, before it grows.</summary>
        Private Shared Function RowHeight(font As Font) As Single
            Return ReportLayout.TextHeight(String.Empty, font, 1.0F)
        End Function

        Private Shared Function AlignStyle(alignment As TextAlignment) As String
            Select Case alignment
                Case TextAlignment.Right : Return "text-align: right;"
                Case TextAlignment.Center : Return "text-align: center;"
                Case TextAlignment.Justify : Return "text-align: justify;"
            End Select
            Return "text-align: left;"
        End Function

#End Region

#Region "Report"

        ''' <summary>
        ''' Builds the report printing the table: a header row (when ShowHeader is set), one
        ''' detail row per record, and the footnote (when ShowFooter is set and there is one).
        ''' </summary>
        Public Overridable Function GenerateReport() As ActiveReport
            Dim report As New ActiveReport With {.Name = "TableReport"}
            Dim header As New ReportHeader With {.Name = "TableHeader", .CanGrow = True}
            Dim detail As New Detail With {.Name = "TableDetail", .CanGrow = True}
            Dim footer As New ReportFooter With {.Name = "TableFooter", .CanGrow = True}
            report.Sections.Add(header)
            report.Sections.Add(detail)
            report.Sections.Add(footer)

            Dim shown = m_Columns.Where(Function(c) c.Visible).ToList
            Dim widths = ColumnWidths()
            Dim records = GetRecords()
            Dim textWidths = shown.Select(Function(c) TextWidth(c, records)).ToList
            Dim x As Single = 0
            Dim headerHeight As Single = 0
            For i = 0 To shown.Count - 1
                Dim column = shown(i)
                Dim style = AlignStyle(column.Alignment)
                If ShowHeader Then
                    Dim lines = If(column.HeaderText, String.Empty).Replace(vbCrLf, vbLf).Split(ChrW(10)).Length
                    Dim label As New Label With {.Name = "Header" & i, .Text = column.HeaderText, .Left = x, .Top = 0, .Width = widths(i), .Height = RowHeight(m_DefaultHeaderFont) * lines,
                        .Font = m_DefaultHeaderFont, .Style = style & " vertical-align: bottom;", .Padding = CellPadding(widths(i), textWidths(i)), .MultiLine = True}
                    header.Controls.Add(label)
                    headerHeight = Math.Max(headerHeight, label.Height)
                End If
                Dim box As New TextBox With {.Name = "Cell" & i, .DataField = column.DataField, .Left = x, .Top = 0, .Width = widths(i), .Height = RowHeight(m_DefaultCellFont),
                    .Font = m_DefaultCellFont, .Style = style, .Padding = CellPadding(widths(i), textWidths(i)), .CanGrow = True, .MultiLine = True}
                detail.Controls.Add(box)
                x += widths(i)
            Next
            header.Height = headerHeight
            header.Visible = ShowHeader AndAlso shown.Count > 0
            detail.Height = RowHeight(m_DefaultCellFont)

            If ShowFooter AndAlso Not String.IsNullOrEmpty(Footnote) Then
                footer.Controls.Add(New TextBox With {.Name = "Footnote", .Text = Footnote, .Left = 0, .Top = 0, .Width = Math.Max(x, 1.0F), .Height = RowHeight(m_DefaultCellFont),
                    .Font = m_DefaultCellFont, .CanGrow = True, .MultiLine = True})
                footer.Height = RowHeight(m_DefaultCellFont)
            Else
                footer.Height = 0
                footer.Visible = False
            End If

            report.PrintWidth = x
            report.DataSource = records
            Return report
        End Function

#End Region

#Region "Static layout"

        ''' <summary>
        ''' Lets a derived table change how one row prints: its cell texts, widths, fonts and
        ''' which cells are shown.
        ''' </summary>
        Protected Overridable Sub ArrangeRow(texts As String(), widths As Single(), fonts As Font(), shown As Boolean())
        End Sub

        ''' <summary>
        ''' Lays the whole table out as fixed text boxes in a section at (x, y), at most width
        ''' inches wide (narrower columns are scaled down to fit), and returns its height. Used
        ''' where tables stand beside other blocks, as in a built report.
        ''' </summary>
        Friend Function LayoutStatic(section As Section, x As Single, y As Single, width As Single) As Single
            Dim shown = m_Columns.Where(Function(c) c.Visible).ToList
            Dim widths = ColumnWidths().ToArray
            Dim total = widths.Sum
            If total > width AndAlso total > 0 Then
                For i = 0 To widths.Length - 1
                    widths(i) *= width / total
                Next
            End If
            Dim records = GetRecords()
            Dim textWidths = shown.Select(Function(c) TextWidth(c, records)).ToArray
            Dim top = y

            If ShowHeader AndAlso shown.Count > 0 Then
                Dim h As Single = 0
                For i = 0 To shown.Count - 1
                    h = Math.Max(h, ReportLayout.TextHeight(shown(i).HeaderText, m_DefaultHeaderFont, widths(i)))
                Next
                Dim left = x
                For i = 0 To shown.Count - 1
                    section.Controls.Add(New Label With {.Text = shown(i).HeaderText, .Left = left, .Top = top, .Width = widths(i), .Height = h,
                        .Font = m_DefaultHeaderFont, .Style = AlignStyle(shown(i).Alignment) & " vertical-align: bottom;", .Padding = CellPadding(widths(i), textWidths(i)), .MultiLine = True})
                    left += widths(i)
                Next
                top += h
            End If

            For Each record In records
                Dim texts = shown.Select(Function(c) CellText(record, c.DataField)).ToArray
                Dim cellWidths = CType(widths.Clone, Single())
                Dim fonts = shown.Select(Function(c) m_DefaultCellFont).ToArray
                Dim visible = shown.Select(Function(c) True).ToArray
                ArrangeRow(texts, cellWidths, fonts, visible)
                Dim h As Single = 0
                For i = 0 To shown.Count - 1
                    If visible(i) Then h = Math.Max(h, ReportLayout.TextHeight(texts(i), fonts(i), cellWidths(i)))
                Next
                Dim left = x
                For i = 0 To shown.Count - 1
                    If visible(i) Then
                        section.Controls.Add(New TextBox With {.Text = texts(i), .Left = left, .Top = top, .Width = cellWidths(i), .Height = h,
                            .Font = fonts(i), .Style = AlignStyle(shown(i).Alignment), .Padding = CellPadding(cellWidths(i), textWidths(i)), .CanGrow = True, .MultiLine = True})
                    End If
                    left += widths(i)
                Next
                top += h
            Next

            If ShowFooter AndAlso Not String.IsNullOrEmpty(Footnote) Then
                Dim h = ReportLayout.TextHeight(Footnote, m_DefaultCellFont, Math.Max(widths.Sum, 1.0F))
                section.Controls.Add(New TextBox With {.Text = Footnote, .Left = x, .Top = top, .Width = Math.Max(widths.Sum, 1.0F), .Height = h,
                    .Font = m_DefaultCellFont, .CanGrow = True, .MultiLine = True})
                top += h
            End If
            Return top - y
        End Function

#End Region

    End Class

End Namespace
