Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports DataDynamics.ActiveReports.Document
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace ReportPages

    ''' <summary>How the printed reports of a drawn, worked out design fill their pages.</summary>
    <Collection("Workspace")>
    Public Class ReportPagesTests

        ''' <summary>The texts of each page of the report of that name, on the two-room design after Update.</summary>
        Private Shared Function PageTexts(name As String) As List(Of List(Of String))
            Dim texts As List(Of List(Of String)) = Nothing
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim pages = ReportOutput.Run(App.AW.PrintReports().EnabledReports().First(Function(r) r.Name = name)).Document.Pages
                    texts = pages.Cast(Of Page)().Select(Function(p) p.Items.OfType(Of TextItem)().Select(Function(t) t.Text).ToList()).ToList()
                End Sub)
            Return texts
        End Function

        ''' <summary>MJ8 Load Summary, a one-page report, prints on one page with its table's caption below the table.</summary>
        <Fact>
        Public Sub The_MJ8_Load_Summary_prints_on_one_page()
            Dim pages = PageTexts("MJ8 Load Summary")
            Assert.Single(pages)
            Assert.Contains("*Average Load Procedure", pages(0))
        End Sub

        ''' <summary>Heating System Detail ends on a page that holds more than the page header and footer.</summary>
        <Fact>
        Public Sub The_Heating_System_Detail_prints_no_page_of_its_bands_alone()
            Dim pages = PageTexts("Heating System Detail")
            Dim bands = pages.Aggregate(Function(a, b) a.Intersect(b).ToList())
            Assert.All(pages, Sub(p) Assert.Contains(p, Function(t) Not bands.Contains(t) AndAlso Not t.StartsWith("Created using")))
        End Sub

    End Class

End Namespace
