Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Namespace Application

    ''' <summary>A report of one tall detail per record, on the shared frame.</summary>
    Public Class TallRowsReport
        Inherits MasterReportPortrait

        Public Sub New(project As CADDocument, rows As Integer)
            MyBase.New(project)
            Dim detail As New Detail With {.Height = 4.0!}
            detail.Controls.Add(New DataDynamics.ActiveReports.TextBox With {.Name = "Row", .Text = "row", .Width = 2, .Height = 0.2!})
            Sections.Add(detail)
            DataSource = Enumerable.Range(1, rows).ToList()
            ReportTitle = "Rows"
            Legend = "* marked"
        End Sub
    End Class

    Public Class MasterReportTests

        <Fact>
        Public Sub Every_page_gets_the_title_the_project_and_its_own_number()
            Dim doc As New CADDocument
            doc.Header.Name = "Smith House"
            doc.Header.Number = "P-7"
            Dim report As New TallRowsReport(doc, 5)
            report.Run()
            Dim pages = report.Document.Pages
            Assert.True(pages.Count >= 2)
            For i = 0 To pages.Count - 1
                Dim texts = pages(i).Items.OfType(Of TextItem)().Select(Function(t) t.Text).ToList()
                Assert.Contains("Rows", texts)
                Assert.Contains("Smith House - P-7", texts)
                Assert.Contains("* marked", texts)
                Assert.Contains(texts, Function(t) t.EndsWith("Page " & (i + 1)))
            Next
            Assert.Equal(8.5!, report.PageSettings.PaperWidth)
        End Sub

    End Class

End Namespace
