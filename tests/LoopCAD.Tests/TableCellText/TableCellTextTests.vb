Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.ReportValuesAndPrices
Imports LoopCAD.Tests.RadiantRun

Namespace TableCellText

    ''' <summary>How the tables of the printed reports of the calculated two-room design print their cells.</summary>
    <Collection("Workspace")>
    Public Class TableCellTextTests

        ''' <summary>The runs of text the report of that name prints, all pages.</summary>
        Private Shared Function Texts(reportName As String) As List(Of String)
            Dim pages = ReportOutput.Run(App.AW.PrintReports().EnabledReports().First(Function(r) r.Name = reportName)).Document.Pages
            Return pages.Cast(Of DataDynamics.ActiveReports.Document.Page)().SelectMany(Function(p) p.Items.OfType(Of DataDynamics.ActiveReports.Document.TextItem)()).Select(Function(t) t.Text).ToList()
        End Function

        ''' <summary>
        ''' Update, then the Heating System Detail prints its units ("°F" and "ft²" in the 0.2 in units
        ''' column of the design summary, "US gal" in a 0.5 in one) and its manifold table's cells
        ''' sized to their text ("Temp" header, "Manifold" control type) each on one line, none cut.
        ''' </summary>
        <Fact>
        Public Sub Narrow_and_text_sized_columns_print_their_text_on_one_line()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim runs = Texts("Heating System Detail")
                    Assert.Equal({"°F", "ft²", "US gal", "Manifold", "Temp"}, {"°F", "ft²", "US gal", "Manifold", "Temp"}.Where(Function(t) runs.Contains(t)))
                    Assert.Empty(runs.Intersect({"°", "²", "US", "gal", "Manifol", "Tem"}))
                End Sub)
        End Sub

        ''' <summary>Update, then the Water Supply Summary's head-loss headers break where their literal "\n" stands.</summary>
        <Fact>
        Public Sub Head_loss_headers_break_at_their_literal_line_breaks()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim runs = Texts("Water Supply Summary")
                    Assert.DoesNotContain(runs, Function(t) t.Contains("\n"))
                    Assert.Equal(2, runs.Where(Function(t) t = "Head Loss").Count)
                    Assert.Contains("Head Loss²", runs)
                End Sub)
        End Sub

        ''' <summary>Update, then the Water Supply Summary's circuit rows name their tube as the provider does (1/2" PEX), not by its id.</summary>
        <Fact>
        Public Sub Circuit_rows_print_the_tubes_name()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    For Each circuit In doc.CurrentFloorplan.Circuits
                        Dim row = ReportValuesAndPricesTests.RowsOf("Water Supply Summary", circuit.FullNumber).Single()
                        Assert.Contains(LoopCADAddOnBase.RadiantProvider.TubeTypes(circuit.TubeTypeID).Text, row)
                        Assert.DoesNotContain(circuit.TubeTypeID, row)
                    Next
                End Sub)
        End Sub

    End Class

End Namespace
