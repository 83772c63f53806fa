' Stand-in for DataDynamics.ActiveReports.Export.Pdf.PdfExport: writes a report's Document pages as a
' PDF 1.4 file, text in the standard Helvetica fonts (Greek letters and math signs in the standard Symbol font)
' where it was laid, lines, fills and JPEG images.
Imports System.IO
Imports System.Text
Imports DataDynamics.ActiveReports.Document

Namespace DataDynamics.ActiveReports.Export

    ''' <summary>
    ''' Writes a report document to a file format.
    ''' </summary>
    Public Interface IDocumentExport
        ''' <summary>Writes the document to a file.</summary>
        Sub Export(ByVal document As Document.Document, ByVal filePath As String)
        ''' <summary>Writes the document to a stream.</summary>
        Sub Export(ByVal document As Document.Document, ByVal stream As Stream)
    End Interface

End Namespace

Namespace DataDynamics.ActiveReports.Export.Pdf

    ''' <summary>
    ''' Writes a report document as PDF.
    ''' </summary>
    Public Class PdfExport
        Implements Export.IDocumentExport

        ''' <summary>Writes the document to a PDF file.</summary>
        Public Sub Export(ByVal document As Document.Document, ByVal filePath As String) Implements Export.IDocumentExport.Export
            Using fs As New FileStream(filePath, FileMode.Create, FileAccess.Write)
                Export(document, fs)
            End Using
        End Sub

        ''' <summary>Writes the document as PDF to a stream.</summary>
        Public Sub Export(ByVal document As Document.Document, ByVal stream As Stream) Implements Export.IDocumentExport.Export
            Dim enc As Encoding = Encoding.GetEncoding(1252)
            Dim offsets As New List(Of Long)
            Dim out As New MemoryStream
            Dim write = Sub(s As String)
                            Dim b As Byte() = enc.GetBytes(s)
                            out.Write(b, 0, b.Length)
                        End Sub
            Dim beginObj = Sub(n As Integer)
                               While offsets.Count < n : offsets.Add(0) : End While
                               offsets(n - 1) = out.Position
                               write(n & " 0 obj" & vbLf)
                           End Sub
            write("%PDF-1.4" & vbLf & "%" & ChrW(226) & ChrW(227) & ChrW(207) & ChrW(211) & vbLf)
            ' 1 catalog, 2 pages, 3-7 fonts (7 Symbol, in its own encoding), then per page: page, content; then images.
            Dim fonts As String() = {"Helvetica", "Helvetica-Bold", "Helvetica-Oblique", "Helvetica-BoldOblique", "Symbol"}
            Dim pages As PagesCollection = document.Pages
            Dim firstPage As Integer = 8
            Dim images As New List(Of ImageItem)
            For Each p As Page In pages
                images.AddRange(p.Items.OfType(Of ImageItem)().Where(Function(i) i.Image IsNot Nothing))
            Next
            Dim firstImage As Integer = firstPage + pages.Count * 2

            beginObj(1) : write("<< /Type /Catalog /Pages 2 0 R >>" & vbLf & "endobj" & vbLf)
            beginObj(2)
            write("<< /Type /Pages /Count " & pages.Count & " /Kids [" & String.Join(" ", Enumerable.Range(0, pages.Count).Select(Function(i) (firstPage + i * 2) & " 0 R")) & "] >>" & vbLf & "endobj" & vbLf)
            For i As Integer = 0 To 4
                beginObj(3 + i) : write("<< /Type /Font /Subtype /Type1 /BaseFont /" & fonts(i) & If(i < 4, " /Encoding /WinAnsiEncoding", "") & " >>" & vbLf & "endobj" & vbLf)
            Next
            Dim imageIndex As Integer = 0
            For pi As Integer = 0 To pages.Count - 1
                Dim page As Page = pages(pi)
                Dim pageImages = page.Items.OfType(Of ImageItem)().Where(Function(i) i.Image IsNot Nothing).ToList()
                Dim xobjects As String = String.Join(" ", pageImages.Select(Function(img, k) "/Im" & (imageIndex + k) & " " & (firstImage + imageIndex + k) & " 0 R"))
                Dim content As Byte() = enc.GetBytes(PageContent(page, imageIndex))
                beginObj(firstPage + pi * 2)
                write("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & Num(page.Width * 72) & " " & Num(page.Height * 72) & "] /Contents " & (firstPage + pi * 2 + 1) & " 0 R /Resources << /Font << /F0 3 0 R /F1 4 0 R /F2 5 0 R /F3 6 0 R /F4 7 0 R >> /XObject << " & xobjects & " >> >> >>" & vbLf & "endobj" & vbLf)
                beginObj(firstPage + pi * 2 + 1)
                write("<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf)
                out.Write(content, 0, content.Length)
                write(vbLf & "endstream" & vbLf & "endobj" & vbLf)
                imageIndex += pageImages.Count
            Next
            For k As Integer = 0 To images.Count - 1
                Dim img As Image = images(k).Image
                Dim jpeg As New MemoryStream
                Using flat As New Bitmap(img.Width, img.Height)
                    Using g As Drawing.Graphics = Drawing.Graphics.FromImage(flat)
                        g.Clear(Color.White)
                        g.DrawImage(img, 0, 0, img.Width, img.Height)
                    End Using
                    flat.Save(jpeg, Imaging.ImageFormat.Jpeg)
                End Using
                beginObj(firstImage + k)
                write("<< /Type /XObject /Subtype /Image /Width " & img.Width & " /Height " & img.Height & " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length " & jpeg.Length & " >>" & vbLf & "stream" & vbLf)
                jpeg.WriteTo(out)
                write(vbLf & "endstream" & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Long = out.Position
            write("xref" & vbLf & "0 " & (offsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o As Long In offsets
                write(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            write("trailer" & vbLf & "<< /Size " & (offsets.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            out.WriteTo(stream)
        End Sub

        ''' <summary>
        ''' The content stream of a page; y runs up from the bottom in points.
        ''' </summary>
        Private Shared Function PageContent(ByVal page As Page, ByVal firstImage As Integer) As String
            Dim sb As New StringBuilder
            Dim h As Single = page.Height * 72
            Dim img As Integer = firstImage
            For Each item As PageItem In page.Items
                If TypeOf item Is TextItem Then
                    Dim t As TextItem = CType(item, TextItem)
                    ' The font is always a standard Helvetica face, chosen only from Bold and
                    ' Italic, and no font is embedded. The ActiveReports PDF export writes each
                    ' run in the font its control uses.
                    Dim font As Integer = If(t.Bold, 1, 0) + If(t.Italic, 2, 0)
                    ' The baseline lies one ascent below the line's top left, turned with the text.
                    Dim rad As Double = t.Angle * Math.PI / 180
                    Dim bx As Single = CSng((t.X + t.Ascent * Math.Sin(rad)) * 72), by As Single = CSng(h - (t.Y + t.Ascent * Math.Cos(rad)) * 72)
                    sb.Append(Rgb(t.Color, "rg")).Append("BT /F").Append(font).Append(" ").Append(Num(t.Size)).Append(" Tf ")
                    sb.Append(Num(Math.Cos(rad))).Append(" ").Append(Num(Math.Sin(rad))).Append(" ").Append(Num(-Math.Sin(rad))).Append(" ").Append(Num(Math.Cos(rad))).Append(" ").Append(Num(bx)).Append(" ").Append(Num(by)).Append(" Tm (").Append(Escape(t.Text, font, Num(t.Size))).Append(") Tj ET").Append(vbLf)
                    If t.Underline Then sb.Append(Num(Math.Max(0.5, t.Size / 18))).Append(" w ").Append(Rgb(t.Color, "RG")).Append(Num(bx)).Append(" ").Append(Num(by - 1.5)).Append(" m ").Append(Num(bx + TextLayout.Measure(t.Text, t.Size, t.Bold) * 72)).Append(" ").Append(Num(by - 1.5)).Append(" l S").Append(vbLf)
                ElseIf TypeOf item Is LineItem Then
                    Dim l As LineItem = CType(item, LineItem)
                    sb.Append(Num(l.Weight)).Append(" w ").Append(Rgb(l.Color, "RG")).Append(Num(l.X1 * 72)).Append(" ").Append(Num(h - l.Y1 * 72)).Append(" m ").Append(Num(l.X2 * 72)).Append(" ").Append(Num(h - l.Y2 * 72)).Append(" l S").Append(vbLf)
                ElseIf TypeOf item Is RectItem Then
                    Dim r As RectItem = CType(item, RectItem)
                    Dim b As RectangleF = r.Bounds
                    Dim path As String = If(r.Ellipse, Ellipse(b, h), Num(b.X * 72) & " " & Num(h - b.Bottom * 72) & " " & Num(b.Width * 72) & " " & Num(b.Height * 72) & " re ")
                    If r.Fill.A > 0 Then sb.Append(Rgb(r.Fill, "rg")).Append(path).Append("f").Append(vbLf)
                    If r.Stroke.A > 0 Then sb.Append(Num(r.Weight)).Append(" w ").Append(Rgb(r.Stroke, "RG")).Append(path).Append("S").Append(vbLf)
                ElseIf TypeOf item Is ImageItem AndAlso CType(item, ImageItem).Image IsNot Nothing Then
                    Dim b As RectangleF = CType(item, ImageItem).Bounds
                    sb.Append("q ").Append(Num(b.Width * 72)).Append(" 0 0 ").Append(Num(b.Height * 72)).Append(" ").Append(Num(b.X * 72)).Append(" ").Append(Num(h - b.Bottom * 72)).Append(" cm /Im").Append(img).Append(" Do Q").Append(vbLf)
                    img += 1
                End If
            Next
            Return sb.ToString()
        End Function

        Private Shared Function Ellipse(ByVal b As RectangleF, ByVal h As Single) As String
            ' Four Bezier quarters; k is the usual 0.5523 control-point ratio.
            Dim cx As Double = (b.X + b.Width / 2) * 72, cy As Double = h - (b.Y + b.Height / 2) * 72
            Dim rx As Double = b.Width * 36, ry As Double = b.Height * 36, k As Double = 0.5523
            Return Num(cx + rx) & " " & Num(cy) & " m " &
                Num(cx + rx) & " " & Num(cy + k * ry) & " " & Num(cx + k * rx) & " " & Num(cy + ry) & " " & Num(cx) & " " & Num(cy + ry) & " c " &
                Num(cx - k * rx) & " " & Num(cy + ry) & " " & Num(cx - rx) & " " & Num(cy + k * ry) & " " & Num(cx - rx) & " " & Num(cy) & " c " &
                Num(cx - rx) & " " & Num(cy - k * ry) & " " & Num(cx - k * rx) & " " & Num(cy - ry) & " " & Num(cx) & " " & Num(cy - ry) & " c " &
                Num(cx + k * rx) & " " & Num(cy - ry) & " " & Num(cx + rx) & " " & Num(cy - k * ry) & " " & Num(cx + rx) & " " & Num(cy) & " c "
        End Function

        Private Shared Function Rgb(ByVal c As Color, ByVal op As String) As String
            Return Num(c.R / 255.0) & " " & Num(c.G / 255.0) & " " & Num(c.B / 255.0) & " " & op & " "
        End Function

        Private Shared Function Num(ByVal v As Double) As String
            Return Math.Round(v, 3).ToString("0.###", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The text of a string operand; runs the Symbol font holds and Windows-1252 lacks switch from the
        ''' text's font to the Symbol font (F4) and back.
        ''' </summary>
        Private Shared Function Escape(ByVal s As String, ByVal font As Integer, ByVal size As String) As String
            Dim sb As New StringBuilder
            Dim inSymbol As Boolean = False
            For Each ch As Char In s
                Dim code As Integer = SymbolCode(ch)
                If (code >= 0) <> inSymbol Then
                    inSymbol = Not inSymbol
                    sb.Append(") Tj /F").Append(If(inSymbol, 4, font)).Append(" ").Append(size).Append(" Tf (")
                End If
                Select Case ch
                    Case "("c, ")"c, "\"c : sb.Append("\"c).Append(ch)
                    Case Else
                        If inSymbol Then
                            sb.Append(If(code < 128, ChrW(code).ToString(), "\" & Convert.ToString(code, 8)))
                            Continue For
                        End If
                        ' Characters outside Windows-1252 and Symbol print as '?'.
                        sb.Append(If(Encoding.GetEncoding(1252).GetString(Encoding.GetEncoding(1252).GetBytes(ch.ToString())), "?"))
                End Select
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' The code in the Symbol font's own encoding of a character Windows-1252 lacks: Greek letters
        ''' and a few math signs (minus, root, arrow, approximately, at least, at most, increment, sum,
        ''' infinity, not equal); -1 for others.
        ''' </summary>
        Private Shared Function SymbolCode(ByVal ch As Char) As Integer
            ' Greek capitals U+0391 to U+03A9 in Symbol's order; the small letters U+03B1 to U+03C9 the same, lower case, but final sigma.
            Const Greek As String = "ABGDEZHQIKLMNXOPRVSTUFCYW"
            Dim signs As Integer() = {&H2212, &H221A, &H2192, &H2248, &H2265, &H2264, &H2206, &H2211, &H221E, &H2260}
            Dim codes As Integer() = {&H2D, &HD6, &HAE, &HBB, &HB3, &HA3, &H44, &HE5, &HA5, &HB9}
            Dim c As Integer = AscW(ch)
            If c >= &H391 AndAlso c <= &H3A9 AndAlso c <> &H3A2 Then Return AscW(Greek(c - &H391))
            If c = &H3C2 Then Return AscW("V"c)
            If c >= &H3B1 AndAlso c <= &H3C9 Then Return AscW(Char.ToLowerInvariant(Greek(c - &H3B1)))
            Return If(Array.IndexOf(signs, c) >= 0, codes(Array.IndexOf(signs, c)), -1)
        End Function

    End Class

End Namespace
