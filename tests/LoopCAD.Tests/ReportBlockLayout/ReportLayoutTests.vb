Imports Belderio.CAD.Application
Imports Belderio.LoopCAD
Imports DataDynamics.ActiveReports.Document
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace ReportBlockLayout

    ''' <summary>Side-by-side blocks and what lies below them, and the drawing's title block, as the reports of a new project print.</summary>
    <Collection("Workspace")>
    Public Class ReportLayoutTests

        ''' <summary>The pages of the report of that name, as the Print dialog lays it out, in a new project.</summary>
        Private Shared Function PagesOf(name As String) As PagesCollection
            Dim pages As PagesCollection = Nothing
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    pages = ReportOutput.Run(App.AW.PrintReports().EnabledReports().First(Function(r) r.Name = name)).Document.Pages
                End Sub)
            Return pages
        End Function

        ''' <summary>
        ''' Heating System Summary: the project summary's left and right blocks (side by side in the
        ''' designer) start on one line, and the Zone Heating Summary title, which the designer puts
        ''' below the summary, prints below both blocks' last rows.
        ''' </summary>
        <Fact>
        Public Sub Side_by_side_blocks_print_side_by_side_and_a_title_below_them_follows_them()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim texts = ReportOutput.Run(App.AW.PrintReports().EnabledReports().First(Function(r) r.Name = "Heating System Summary")).Document.Pages(0).Items.OfType(Of TextItem)().ToList()
                    Dim y = Function(text As String) texts.First(Function(t) t.Text = text).Y
                    Assert.Equal(y("Design Location:"), y("Component Losses:"), 3)
                    Assert.True(y("Zone Heating Summary") > Math.Max(y("Total Zones:"), y("Surface Temperature:")), "Zone Heating Summary over the project summary")
                End Sub)
        End Sub

        ''' <summary>Drawing, Show Legend ticked (its default): the title block prints on the page of the plan, below the plan and above the page's foot.</summary>
        <Fact>
        Public Sub The_drawings_title_block_prints_below_the_plan_on_its_page()
            Dim page = Assert.Single(PagesOf("Drawing").Cast(Of Page)())
            Dim plan = Assert.Single(page.Items.OfType(Of ImageItem)())
            Dim title = page.Items.OfType(Of TextItem)().First(Function(t) t.Text = "Project Number:")
            Assert.InRange(title.Y, plan.Bounds.Bottom, page.Height)
        End Sub

    End Class

End Namespace
