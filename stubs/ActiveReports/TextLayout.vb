' Part of the DataDynamics ActiveReports stand-in: reads the CSS-like Style strings of report controls,
' measures text with the Helvetica/Arial widths and wraps it into lines, and takes the plain text out of
' RTF and HTML.
Imports System.Text
Imports System.Text.RegularExpressions

Namespace DataDynamics.ActiveReports

    ''' <summary>
    ''' Font, colour and alignment read from a control's style.
    ''' </summary>
    Friend Class TextStyle
        Public FontSize As Single = 10
        Public Bold As Boolean
        Public Italic As Boolean
        Public Underline As Boolean
        Public Color As Color = Color.Black
        Public BackColor As Color = Color.Transparent
        Public Align As String = "left"
        Public VAlign As String = "top"
        Public NoWrap As Boolean

        ''' <summary>
        ''' Applies the declarations of a style string ("font-size: 12pt; font-weight: bold; ...").
        ''' </summary>
        Public Sub Apply(ByVal style As String)
            If String.IsNullOrEmpty(style) Then Return
            For Each decl As String In style.Split(";"c)
                Dim i As Integer = decl.IndexOf(":"c)
                If i < 0 Then Continue For
                Dim key As String = decl.Substring(0, i).Trim().ToLowerInvariant()
                Dim value As String = decl.Substring(i + 1).Trim()
                Dim v As String = value.ToLowerInvariant()
                Select Case key
                    Case "font-size"
                        Dim n As Single
                        If Single.TryParse(Regex.Replace(v, "[a-z]+$", ""), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, n) Then FontSize = If(v.EndsWith("in"), n * 72, n)
                    Case "font-weight" : Bold = (v = "bold" OrElse v = "bolder" OrElse Val(v) >= 600)
                    Case "font-style" : Italic = (v = "italic" OrElse v = "oblique")
                    Case "text-decoration" : Underline = v.Contains("underline")
                    Case "color" : Color = ParseColor(value, Color)
                    Case "background-color" : BackColor = ParseColor(value, BackColor)
                    Case "text-align" : Align = v
                    Case "vertical-align" : VAlign = v
                    Case "white-space" : NoWrap = (v = "nowrap")
                End Select
            Next
        End Sub

        ''' <summary>
        ''' Takes size and face from a font.
        ''' </summary>
        Public Sub Apply(ByVal font As Font)
            If font Is Nothing Then Return
            FontSize = font.SizeInPoints
            Bold = font.Bold
            Italic = font.Italic
            Underline = font.Underline
        End Sub

        Private Shared Function ParseColor(ByVal text As String, ByVal fallback As Color) As Color
            Try
                If text.StartsWith("#") Then Return ColorTranslator.FromHtml(text)
                Dim c As Color = Color.FromName(text)
                If c.IsKnownColor Then Return c
            Catch
            End Try
            Return fallback
        End Function

    End Class

    ''' <summary>
    ''' Text measuring and wrapping with the Helvetica (= Arial) advance widths.
    ''' </summary>
    Friend Module TextLayout

        ' Advance widths, in 1/1000 em, of the characters 32 to 126.
        Private ReadOnly Regular As Short() = {278, 278, 355, 556, 556, 889, 667, 191, 333, 333, 389, 584, 278, 333, 278, 278,
            556, 556, 556, 556, 556, 556, 556, 556, 556, 556, 278, 278, 584, 584, 584, 556, 1015, 667, 667, 722, 722, 667, 611, 778,
            722, 278, 500, 667, 556, 833, 722, 778, 667, 778, 722, 667, 611, 722, 667, 944, 667, 667, 611, 278, 278, 278, 469, 556,
            333, 556, 556, 500, 556, 556, 278, 556, 556, 222, 222, 500, 222, 833, 556, 556, 556, 556, 333, 500, 278, 556, 500, 722,
            500, 500, 500, 334, 260, 334, 584}
        Private ReadOnly BoldW As Short() = {278, 333, 474, 556, 556, 889, 722, 238, 333, 333, 389, 584, 278, 333, 278, 278,
            556, 556, 556, 556, 556, 556, 556, 556, 556, 556, 333, 333, 584, 584, 584, 611, 975, 722, 722, 722, 722, 667, 611, 778,
            722, 278, 556, 722, 611, 833, 722, 778, 667, 778, 722, 667, 611, 722, 667, 944, 667, 667, 611, 333, 278, 333, 584, 556,
            333, 556, 611, 556, 611, 556, 333, 611, 611, 278, 278, 556, 278, 889, 611, 611, 611, 611, 389, 556, 333, 611, 556, 778,
            556, 556, 500, 389, 280, 389, 584}

        ''' <summary>
        ''' Line height in inches for a font size in points.
        ''' </summary>
        Public Function LineHeight(ByVal sizePt As Single) As Single
            Return sizePt * 1.15F / 72.0F
        End Function

        ''' <summary>
        ''' Width of text in inches.
        ''' </summary>
        Public Function Measure(ByVal text As String, ByVal sizePt As Single, ByVal bold As Boolean) As Single
            ' Every font face is measured with these fixed Helvetica widths: the font family is
            ' never read, italics use the upright widths, a tab counts 1112 and any character
            ' outside 32 to 126 counts 556. The library instead lays text out with the control's
            ' actual font.
            Dim table As Short() = If(bold, BoldW, Regular)
            Dim total As Integer = 0
            For Each ch As Char In text
                Dim code As Integer = AscW(ch)
                total += If(code >= 32 AndAlso code <= 126, table(code - 32), If(code = 9, 1112, 556))
            Next
            Return total * sizePt / 72000.0F
        End Function

        ''' <summary>
        ''' Splits text at line breaks and, unless noWrap, wraps words to width inches.
        ''' </summary>
        Public Function Wrap(ByVal text As String, ByVal width As Single, ByVal sizePt As Single, ByVal bold As Boolean, ByVal noWrap As Boolean) As List(Of String)
            Dim lines As New List(Of String)
            If text Is Nothing Then Return lines
            For Each para As String In text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
                para = para.Replace(vbTab, "    ")
                If noWrap OrElse Measure(para, sizePt, bold) <= width Then
                    lines.Add(para)
                    Continue For
                End If
                Dim line As String = String.Empty
                For Each word As String In para.Split(" "c)
                    Dim candidate As String = If(line.Length = 0, word, line & " " & word)
                    If line.Length > 0 AndAlso Measure(candidate, sizePt, bold) > width Then
                        lines.Add(line)
                        line = word
                    Else
                        line = candidate
                    End If
                    ' A single word wider than the box is cut where it overflows.
                    While line.Length > 1 AndAlso Measure(line, sizePt, bold) > width
                        Dim n As Integer = line.Length - 1
                        While n > 1 AndAlso Measure(line.Substring(0, n), sizePt, bold) > width
                            n -= 1
                        End While
                        lines.Add(line.Substring(0, n))
                        line = line.Substring(n)
                    End While
                Next
                lines.Add(line)
            Next
            Return lines
        End Function

        ''' <summary>
        ''' The plain text of an RTF document: paragraph marks become line breaks, escapes are decoded and
        ''' the font, colour, style and picture tables are dropped.
        ''' </summary>
        Public Function RtfToText(ByVal rtf As String) As String
            ' Only the characters are kept: bold, colours, sizes and pictures in the RTF are all
            ' dropped, whereas the library renders formatted RTF in its rich text control.
            If String.IsNullOrEmpty(rtf) OrElse Not rtf.TrimStart().StartsWith("{\rtf") Then Return If(rtf, String.Empty)
            Dim sb As New StringBuilder
            Dim skipDepth As New Stack(Of Boolean)
            Dim skipping As Boolean = False
            Dim i As Integer = 0
            While i < rtf.Length
                Dim c As Char = rtf(i)
                If c = "{"c Then
                    skipDepth.Push(skipping)
                    i += 1
                ElseIf c = "}"c Then
                    If skipDepth.Count > 0 Then skipping = skipDepth.Pop()
                    i += 1
                ElseIf c = "\"c AndAlso i + 1 < rtf.Length Then
                    Dim m As Match = Regex.Match(rtf.Substring(i), "^\\([a-zA-Z]+)(-?\d+)? ?")
                    If m.Success Then
                        Dim word As String = m.Groups(1).Value
                        Select Case word
                            Case "fonttbl", "colortbl", "stylesheet", "info", "pict", "object", "header", "footer", "listtable", "listoverridetable", "generator"
                                skipping = True
                            Case "par", "line", "row" : If Not skipping Then sb.Append(vbCrLf)
                            Case "tab", "cell" : If Not skipping Then sb.Append(vbTab)
                            Case "u"
                                If Not skipping Then sb.Append(ChrW(CInt(m.Groups(2).Value) And &HFFFF))
                                i += m.Length
                                If i < rtf.Length AndAlso rtf(i) = "?"c Then i += 1
                                Continue While
                        End Select
                        i += m.Length
                    Else
                        Dim nxt As Char = rtf(i + 1)
                        If nxt = "'"c AndAlso i + 3 < rtf.Length Then
                            If Not skipping Then sb.Append(Encoding.GetEncoding(1252).GetString({Convert.ToByte(rtf.Substring(i + 2, 2), 16)}))
                            i += 4
                        ElseIf nxt = "*"c Then
                            skipping = True
                            i += 2
                        Else
                            If Not skipping AndAlso (nxt = "\"c OrElse nxt = "{"c OrElse nxt = "}"c) Then sb.Append(nxt)
                            i += 2
                        End If
                    End If
                Else
                    If Not skipping AndAlso c <> vbCr AndAlso c <> vbLf Then sb.Append(c)
                    i += 1
                End If
            End While
            Return sb.ToString().TrimEnd()
        End Function

        ''' <summary>
        ''' The plain text of an HTML fragment: br and block ends become line breaks, tags are dropped,
        ''' entities decoded.
        ''' </summary>
        Public Function HtmlToText(ByVal html As String) As String
            If html Is Nothing Then Return String.Empty
            Dim t As String = Regex.Replace(html, "\s+", " ")
            t = Regex.Replace(t, "<br\s*/?>|</p>|</div>|</tr>|</li>|</h\d>", vbCrLf, RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "</td>|</th>", vbTab, RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "<[^>]*>", "")
            Return Net.WebUtility.HtmlDecode(t).Trim()
        End Function

    End Module

End Namespace
