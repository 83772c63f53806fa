' Checks three pieces of printed text. A report's footer line joins the additional footer, the
' pricing version and the page number. A measure converts to a chosen unit and format, followed by
' the unit's symbol. A measure collection's range text skips unset entries and spans the smallest
' to the largest value.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Units
Imports DataDynamics.ActiveReports.Document

Namespace ReportFooterAndUnitsText

    Public Class ReportFooterAndUnitsTextTests

        <Fact>
        Public Sub The_footer_line_starts_with_the_additional_footer_and_names_the_pricing_version()
            Dim report As New Application.TallRowsReport(New CADDocument, 1)
            report.AdditionalFooter = "Prices are estimates"
            report.PricingVersion = "4.2"
            ' Both footer properties are set before Run, because Run lays out the pages the footer
            ' is read from.
            report.Run()
            Dim texts = report.Document.Pages(0).Items.OfType(Of TextItem)().Select(Function(t) t.Text).ToList()
            ' Single needs exactly one text ending in "Page 1", so the whole footer must print as
            ' one text item.
            Dim footer = texts.Single(Function(t) t.EndsWith("Page 1"))
            Assert.StartsWith("Prices are estimates", footer)
            Assert.Contains("Pricing version 4.2", footer)
        End Sub

        <Fact>
        Public Sub A_measure_in_a_unit_and_format_is_followed_by_the_units_symbol()
            ' 1 foot is 12 inches, and the "0.00" format gives 12.00, followed by " in".
            Assert.Equal("12.00 in", (1 * UnitLength.Feet).toStringWithUnits(UnitLength.Inches, "0.00"))
        End Sub

        <Fact>
        Public Sub A_measure_list_shows_the_range_of_its_set_values()
            Dim template As New MeasureTemplate(Of UnitLength)(UnitLength.Inches, "0.0")
            Dim spacings As New MeasureCollection(Of UnitLength)
            Assert.Equal("", spacings.RangeText(template))
            spacings.Add(12 * UnitLength.Inches)
            ' The Nothing entry is ignored, and the two equal 12-inch values collapse to one
            ' "12.0" instead of a range.
            spacings.Add(Nothing)
            spacings.Add(12 * UnitLength.Inches)
            Assert.Equal("12.0", spacings.RangeText(template))
            spacings.Add(6 * UnitLength.Inches)
            ' 1 foot equals 12 inches, so the range stays 6.0 - 12.0, compared as lengths whatever
            ' unit each value was entered in.
            spacings.Add(1 * UnitLength.Feet)
            Assert.Equal("6.0 - 12.0", spacings.RangeText(template))
        End Sub

    End Class

End Namespace
