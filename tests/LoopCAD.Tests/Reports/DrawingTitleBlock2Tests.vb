Imports System.Text.RegularExpressions
Imports DataDynamics.ActiveReports.Document

Namespace Reports

    ''' <summary>
    ''' Runs the first commit's DrawingTitleBlock2 report on the report engine.
    ''' </summary>
    Public Class DrawingTitleBlock2Tests

        ''' <summary>
        ''' Two records give two details, 2 in apart under the page and report headers, on one page, and the
        ''' PDF holds the laid text of both.
        ''' </summary>
        <Fact>
        Public Sub RunOverTwoRecordsLaysOneDetailPerRecordAndExportsThemToPdf()
            Dim report As New Belderio.LoopCAD.DrawingTitleBlock2()
            report.DataSource = New String() {"first", "second"}
            report.Run()

            Assert.Equal(1, report.Document.Pages.Count)
            Dim boxes = report.Document.Pages(0).Items.OfType(Of TextItem)().Where(Function(t) t.Text = "TextBox1").ToList()
            Assert.Equal(2, boxes.Count)
            ' 1 in margin + 0.25 page header + 0.25 report header + the box's 0.094 top; the detail is 2 in high.
            Assert.Equal(1.594, boxes(0).Y, 3)
            Assert.Equal(3.594, boxes(1).Y, 3)
            Assert.Equal(1.375, boxes(0).X, 3)
            Dim label = report.Document.Pages(0).Items.OfType(Of TextItem)().First(Function(t) t.Text = "Project:")
            Assert.Equal(90.0, label.Angle, 3)

            Dim pdf As New IO.MemoryStream
            Call New DataDynamics.ActiveReports.Export.Pdf.PdfExport().Export(report.Document, pdf)
            Dim body As String = Text.Encoding.GetEncoding(1252).GetString(pdf.ToArray())
            Assert.StartsWith("%PDF-1.4", body)
            Assert.Equal(2, Regex.Matches(body, "\(TextBox1\) Tj").Count)
            Assert.Equal(2, Regex.Matches(body, "\(Project:\) Tj").Count)
        End Sub

    End Class

End Namespace
