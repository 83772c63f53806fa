' Builds reports with the library's table and item-table builders. Each report is checked by
' running it and reading back the printed text items with their positions. Texts gathers every
' TextItem on every page, so Run must come before it. The first test covers a column table:
' natural and fitted widths, column lookup and the printed rows. The second covers the item-table
' row layout rules for span markers and bold tags, then a two-column builder report with title,
' disclaimer and a single page.
Imports Belderio.Reports
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Namespace Library

    Public Class ReportTests

        Public Class Row
            Public Property Name As String
            Public Property Load As String
        End Class

        ''' <summary>
        ''' Flattens the text items of all pages in page order. Their X and Y are compared against
        ''' column widths, so both are taken to be in the same units.
        ''' </summary>
        Private Shared Function Texts(report As ActiveReport) As List(Of TextItem)
            Return report.Document.Pages.Cast(Of Page).SelectMany(Function(p) p.Items.OfType(Of TextItem)).ToList
        End Function

        <Fact>
        Public Sub TablePrintsHeaderAndRowsAndFitsItsWidth()
            Dim table As New TableReport With {.DataSource = New List(Of Row) From {
                New Row With {.Name = "Kitchen", .Load = "1,200"}, New Row With {.Name = "Bedroom 2", .Load = "950"}}}
            ' This column has no fixed width, so its natural width is computed; the Load column is
            ' fixed at 1.0.
            Dim name = table.AddColumn("Room", "Name", TextAlignment.Left)
            table.AddColumn("Load" & vbCrLf & "Btu/h", 1.0F, "Load", TextAlignment.Right)
            table.Footnote = "Loads at design conditions."

            Dim natural = table.ColumnWidths()
            Assert.Equal(1.0F, natural(1))
            ' A computed width never falls below the table's MinimumColumnWidth.
            Assert.True(natural(0) >= table.MinimumColumnWidth)

            table.AutoSizeWidth = 4.0F
            ' With a total width of 4.0 and Room as the variable column, the fixed Load column
            ' stays 1.0 and Room takes the remaining 3.0.
            table.VariableWidthColumn = name
            Dim fitted = table.ColumnWidths()
            Assert.Equal(4.0F, fitted.Sum, 3)
            Assert.Equal(1.0F, fitted(1))
            ' Looking up a column by its header ignores case: "room" finds "Room".
            Assert.Same(name, table.Columns("room"))
            Assert.Same(name, table.Columns.FindByDataFieldName("Name"))

            Dim report = table.GenerateReport()
            report.Run()
            Dim printed = Texts(report).Select(Function(t) t.Text).ToList
            For Each expected In {"Room", "Kitchen", "1,200", "Bedroom 2", "950", "Loads at design conditions."}
                Assert.Contains(expected, printed)
            Next
            ' Rows print in the order of the DataSource.
            Assert.True(printed.IndexOf("Kitchen") < printed.IndexOf("Bedroom 2"))
            Dim kitchen = Texts(report).First(Function(t) t.Text = "Kitchen")
            Dim load = Texts(report).First(Function(t) t.Text = "1,200")
            ' Cells of one row share a Y position.
            Assert.Equal(kitchen.Y, load.Y, 2)
            ' The load cell starts past Kitchen's X plus the Room column's fitted width of about
            ' 3.0.
            Assert.True(load.X > kitchen.X + 2.9)
        End Sub

        <Fact>
        Public Sub ItemTablesMergeSpanCellsAndStandSideBySideInABuiltReport()
            ' Outputs filled by RowLayout: whether the row spans, and which of the three cells are
            ' bold.
            Dim spans As Boolean, bold As Boolean() = Nothing
            ' A SpanMarker in the second cell moves the value into it, leaves the third cell empty
            ' and sets spans.
            Assert.Equal({"Location", "Ottawa, ON", ""}, ItemTableReport.RowLayout("Location:".TrimEnd(":"c), ItemTableReport.SpanMarker, "Ottawa, ON", spans, bold))
            Assert.True(spans)
            ' Bold tags are stripped from the text and recorded per cell in bold; with no marker
            ' the row does not span.
            Assert.Equal({"Panel Type:", "Heating", ""}, ItemTableReport.RowLayout("<b>Panel Type:</b>", "<b>Heating</b>", "", spans, bold))
            Assert.Equal({True, True, False}, bold)
            Assert.False(spans)

            Dim left As New ItemTableReport(1.0F, 1.0F, 0.5F)
            left.ReportItems.AddNew("Area:", "1,500", "ft²")
            left.ReportItems.AddBlankRow(1)
            ' With an empty value nothing is added, so the count of 3 is Area, the blank row and
            ' Total.
            left.ReportItems.AddNewIfNotEmpty("Cell:", "")
            left.ReportItems.AddNew("<b>Total:</b>", "12,000", "Btu/h")
            Assert.Equal(3, left.ReportItems.Count)
            Dim right As New ItemTableReport(1.0F, 1.0F, 0.5F)
            right.ReportItems.AddNew("Location:", "Ottawa, ON", ItemTableReport.SpanMarker)

            Dim body As New ReportBuilderList
            body.Add(New ReportSectionTitle("Summary", Nothing))
            Dim columns As New ReportMultiColumn(2)
            ' The first column is 3 wide, so the second column's items start 3 units further
            ' right, as the X check below expects.
            columns.COLS(0).Width = 3
            columns.COLS(0).Add(left)
            columns.COLS(1).Add(right)
            body.Add(columns)
            Dim report As New ReportBuilderPortrait(Nothing, body) With {.ReportTitle = "Sheet", .Disclaimer = "Check all values."}
            report.Run()

            Dim printed = Texts(report)
            Dim area = printed.First(Function(t) t.Text = "Area:")
            Dim location = printed.First(Function(t) t.Text = "Location:")
            ' Items placed side by side start on the same line.
            Assert.Equal(area.Y, location.Y, 2)
            Assert.True(location.X >= area.X + 3.0F - 0.01F)
            Assert.True(printed.First(Function(t) t.Text = "Total:").Bold)
            ' No printed text contains "<", so the tag markup never reaches the page.
            Assert.DoesNotContain(printed, Function(t) t.Text.Contains("<"))
            Assert.True(printed.First(Function(t) t.Text = "Summary").Y < area.Y)
            ' All the content fits on one page.
            Assert.Equal(1, report.Document.Pages.Count)
            Assert.Contains(printed, Function(t) t.Text = "Check all values.")
            Assert.Contains(printed, Function(t) t.Text = "Sheet")
        End Sub

    End Class

End Namespace
