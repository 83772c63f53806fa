' Exercises the shared portrait report frame and the report output helpers. TallRowsReport puts
' one 4 inch detail per integer record, so even five records overflow a page and the frame's
' header and footer repeat. TallRowsItem wraps it as an IReport whose enabled state depends on its
' row count. The tests check each page's title, project line, legend and page number, the stacking
' of multi-line footer texts, the filtering of disabled reports, printing page by page and PDF
' export.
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
            ' At 4 inches per record, five records need 20 inches, so at least two pages follow.
            Dim detail As New Detail With {.Height = 4.0!}
            detail.Controls.Add(New DataDynamics.ActiveReports.TextBox With {.Name = "Row", .Text = "row", .Width = 2, .Height = 0.2!})
            Sections.Add(detail)
            ' One record per integer from 1 to rows; the detail prints the same text for each.
            DataSource = Enumerable.Range(1, rows).ToList()
            ReportTitle = "Rows"
            Legend = "* marked"
        End Sub
    End Class

    Public Class TallRowsItem
        Implements IReport
        Public Rows As Integer = 5
        Public ReadOnly Property Category As String Implements IReport.Category
            Get
                Return "Test"
            End Get
        End Property
        ''' <summary>
        ''' Each read builds a fresh report on a new, empty document.
        ''' </summary>
        Public ReadOnly Property CreateReport As ActiveReport Implements IReport.CreateReport
            Get
                Return New TallRowsReport(New CADDocument, Rows)
            End Get
        End Property
        Public ReadOnly Property Description As String Implements IReport.Description
            Get
                Return "Rows"
            End Get
        End Property
        Public ReadOnly Property Enabled As String Implements IReport.Enabled
            Get
                ' Reported as the text "True" or "False"; zero rows disables the item.
                Return (Rows > 0).ToString()
            End Get
        End Property
        Public ReadOnly Property ID As String Implements IReport.ID
            Get
                Return "ROWS"
            End Get
        End Property
        Public ReadOnly Property Name As String Implements IReport.Name
            Get
                Return "Rows"
            End Get
        End Property
        Public ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
            Get
                Return Nothing
            End Get
        End Property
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
                ' The project line joins the header name and number with " - ".
                Assert.Contains("Smith House - P-7", texts)
                Assert.Contains("* marked", texts)
                Assert.Contains(texts, Function(t) t.EndsWith("Page " & (i + 1)))
            Next
            Assert.Equal(8.5!, report.PageSettings.PaperWidth)
        End Sub

        <Fact>
        Public Sub Footer_texts_of_several_lines_stand_one_under_the_other()
            Dim report As New TallRowsReport(New CADDocument, 1) With {.Legend = "L1" & vbCrLf & "L2" & vbCrLf & "L3", .Disclaimer = "D1", .AdditionalFooter = "F1" & vbCrLf & "F2"}
            report.Run()
            Dim texts = report.Document.Pages(0).Items.OfType(Of TextItem)().ToList()
            ' Finds the Y of the one text item starting with each line, in the order legend,
            ' disclaimer, additional footer.
            Dim ys = {"L1", "L2", "L3", "D1", "F1", "F2"}.Select(Function(t) texts.Single(Function(i) i.Text.StartsWith(t)).Y).ToList()
            For i = 1 To ys.Count - 1
                ' Each line must sit more than 0.05 below the previous one, so the lines of one
                ' text are split and stacked rather than printed over each other.
                Assert.True(ys(i) > ys(i - 1) + 0.05, String.Join(", ", ys))
            Next
        End Sub

        <Fact>
        Public Sub Reports_print_every_page_in_order_and_save_as_pdf_and_only_enabled_ones_are_listed()
            Dim item As New TallRowsItem
            Dim none As New TallRowsItem With {.Rows = 0}
            ' The item with zero rows is left out of the enabled list.
            Assert.Equal({item}, New ReportCollection From {none, item}.EnabledReports())

            Dim laidOut = ReportOutput.Run(item)
            Dim pageCount = laidOut.Document.Pages.Count
            Using job = ReportOutput.CreatePrintDocument(laidOut)
                ' The job is driven as a print controller drives it (this machine has no printer).
                Dim raise = Function(name As String, args As Object) GetType(System.Drawing.Printing.PrintDocument).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(job, {args})
                ' A second pass checks that the job starts again from the first page at each
                ' begin.
                For pass = 1 To 2
                    raise("OnBeginPrint", New System.Drawing.Printing.PrintEventArgs)
                    Dim sheets As Integer = 0
                    Using sheet As New Bitmap(850, 1100), g = Graphics.FromImage(sheet)
                        Dim e As System.Drawing.Printing.PrintPageEventArgs
                        Do
                            e = New System.Drawing.Printing.PrintPageEventArgs(g, New Rectangle(0, 0, 850, 1100), New Rectangle(0, 0, 850, 1100), New System.Drawing.Printing.PageSettings)
                            raise("OnPrintPage", e)
                            sheets += 1
                        Loop While e.HasMorePages AndAlso sheets < 100
                    End Using
                    Assert.Equal(pageCount, sheets)
                Next
            End Using

            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "rows_" & Guid.NewGuid.ToString("N") & ".pdf")
            ReportOutput.ExportPdf(laidOut, file)
            ' A PDF file begins with the "%PDF" header.
            Assert.StartsWith("%PDF", IO.File.ReadAllText(file))
            IO.File.Delete(file)
        End Sub

    End Class

End Namespace
