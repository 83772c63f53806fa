' Checks the report model of the unit library. Item rows format measures through a template, and
' tables sort in natural number order. Groups of headings, items, tables and subgroups render to
' HTML, with and without value options.
Imports Belderio.Units

Namespace Units

    ''' <summary>
    ''' Report rows, tables and groups, and their HTML.
    ''' </summary>
    Public Class ReportTests

        <Fact>
        Public Sub ReportItemsWriteMeasuresThroughTemplates()
            Dim items As New ReportItemCollection
            items.AddNew("Load:", 1000 * UnitPower.Watts, New MeasureTemplate(Of UnitPower)(UnitPower.Btu_per_Hour, "#,##0"))
            items.AddBlankRow()
            ' 1000 W is 3,412 Btu/h under the "#,##0" format; the unit is kept apart in Suffix.
            Assert.Equal("3,412", items(0).Value)
            Assert.Equal("Btu/h", items(0).Suffix)
            Assert.Equal(String.Empty, items(1).Name)
        End Sub

        <Fact>
        Public Sub SortsRowsByNumberInText()
            Dim table As New ReportTable("Name,Value")
            table.AddRow("Room 10", 1)
            table.AddRow("Room 2", 2)
            table.AddRow("Room 1", 3)
            ' The sort compares digit runs as numbers, so "Room 2" comes before "Room 10", unlike
            ' a plain string sort.
            table.SortRows(0, Belderio.Library.SortAlphaNum.SortOrder.Ascending)
            Assert.Equal({"Room 1", "Room 2", "Room 10"}, table.Rows.Select(Function(r) CStr(r(0))).ToArray())
            table.SortRows(0, Belderio.Library.SortAlphaNum.SortOrder.Descending)
            Assert.Equal("Room 10", table.Rows(0)(0))
        End Sub

        <Fact>
        Public Sub RendersGroupsTablesAndMeasures()
            Dim first As New ReportTable("A,B") With {.Title = "First"}
            first.AddRow("<b>x</b>", 1)
            Dim more As New ReportTableCollection From {New ReportTable("C") With {.Title = "Second"}}

            Dim group As New ReportGroup With {.Title = "Report"}
            group.AddHeading("Conditions")
            group.AddItem("Indoor", 20 * UnitTemperature.Celcius)
            group.AddItem("Spare", 0 * UnitPower.Watts)
            group.Tables.Add(first)
            group.Tables.Add(more)
            Dim inner As New ReportGroup With {.Title = "Inner"}
            group.SubGroups.Add(inner)
            Assert.Equal(2, group.Tables.Count)

            Dim html = HTMLReportRenderer.Render(group)
            Assert.Contains("<h2>Report</h2>", html)
            Assert.Contains("<h3>Conditions</h3>", html)
            ' An item shows the main unit first and the alternate unit in parentheses.
            Assert.Contains("<td>68 °F (20.0 °C)</td>", html)
            Assert.Contains("<td>0 Btu/h (0 W)</td>", html)
            Assert.Contains("<th>A</th><th>B</th>", html)
            ' Table cell text goes into the HTML as it is, not encoded.
            Assert.Contains("<td><b>x</b></td><td>1</td>", html)
            Assert.Contains("<h3>Second</h3>", html)
            Assert.Contains("<h3>Inner</h3>", html)

            ' Zero rows are dropped, and with the alternate units swapped in and not shown beside
            ' them, only 20.0 °C is left.
            Dim options As New ReportValueOptions With {.HideZeroValues = True, .ShowAltUnits = False, .SwapAltUnits = True}
            html = HTMLReportRenderer.Render(group, options)
            Assert.Contains("<td>20.0 °C</td>", html)
            Assert.DoesNotContain("Spare", html)
        End Sub

    End Class

End Namespace
