Imports System.Net
Imports System.Text

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>A table written as an HTML page, for the count reports the tools show.</summary>
    Partial Public Class Table

        ''' <summary>
        ''' The table as an HTML page: the title as a heading, the first row as the header row, the
        ''' other rows as data rows and the footer text below. Cell text is HTML-encoded.
        ''' </summary>
        Public Function ToHtml() As String
            Dim sb As New StringBuilder
            sb.Append("<html><body>")
            If Not String.IsNullOrEmpty(Title) Then sb.Append("<h3>").Append(WebUtility.HtmlEncode(Title)).Append("</h3>")
            sb.Append("<table border=""1"" cellspacing=""0"" cellpadding=""").Append(CInt(Style.CellPadding)).Append(""">")
            For r = 0 To RowCount - 1
                Dim tag = If(r = 0, "th", "td")
                sb.Append("<tr>")
                For c = 0 To ColumnCount - 1
                    Dim cell = m_Cells(r)(c)
                    sb.Append("<").Append(tag).Append(">")
                    sb.Append(WebUtility.HtmlEncode(If(cell Is Nothing, "", cell.Text)))
                    sb.Append("</").Append(tag).Append(">")
                Next
                sb.Append("</tr>")
            Next
            sb.Append("</table>")
            If Not String.IsNullOrEmpty(FooterText) Then sb.Append("<p>").Append(WebUtility.HtmlEncode(FooterText)).Append("</p>")
            sb.Append("</body></html>")
            Return sb.ToString()
        End Function

    End Class

End Namespace
