Imports Belderio.Units.Templates

Namespace Belderio.Units

    ''' <summary>
    ''' Writes a report group as an HTML page fragment: its title, its lines as a two column table,
    ''' each of its tables, then its sub groups. Cell texts are written as given, so a cell may hold
    ''' markup (such as an image).
    ''' </summary>
    Public NotInheritable Class HTMLReportRenderer

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The group as HTML with measures in imperial units and metric in brackets.
        ''' </summary>
        Public Shared Function Render(ByVal group As ReportGroup) As String
            Return Render(group, New ReportValueOptions())
        End Function

        ''' <summary>
        ''' The group as HTML, values written as options say.
        ''' </summary>
        Public Shared Function Render(ByVal group As ReportGroup, ByVal options As ReportValueOptions) As String
            Dim sb As New Text.StringBuilder
            RenderGroup(sb, group, options, 2)
            Return sb.ToString()
        End Function

        Private Shared Sub RenderGroup(ByVal sb As Text.StringBuilder, ByVal group As ReportGroup, ByVal options As ReportValueOptions, ByVal level As Integer)
            Dim headingLevel = Math.Min(level, 6)
            If Not String.IsNullOrEmpty(group.Title) Then
                sb.AppendFormat("<h{0}>{1}</h{0}>", headingLevel, group.Title).AppendLine()
            End If
            Dim tableOpen = False
            For Each item In group.Items
                If item.IsHeading Then
                    If tableOpen Then sb.AppendLine("</table>") : tableOpen = False
                    sb.AppendFormat("<h{0}>{1}</h{0}>", Math.Min(headingLevel + 1, 6), item.Name).AppendLine()
                    Continue For
                End If
                If options.HideZeroValues AndAlso IsZero(item.Value) Then Continue For
                If Not tableOpen Then sb.AppendLine("<table>") : tableOpen = True
                sb.AppendFormat("<tr><td>{0}</td><td>{1}</td></tr>", item.Name, ValueText(item.Value, options)).AppendLine()
            Next
            If tableOpen Then sb.AppendLine("</table>")
            For Each table In group.Tables
                RenderTable(sb, table, Math.Min(headingLevel + 1, 6))
            Next
            For Each subGroup In group.SubGroups
                RenderGroup(sb, subGroup, options, level + 1)
            Next
        End Sub

        Private Shared Sub RenderTable(ByVal sb As Text.StringBuilder, ByVal table As ReportTable, ByVal headingLevel As Integer)
            If Not String.IsNullOrEmpty(table.Title) Then
                sb.AppendFormat("<h{0}>{1}</h{0}>", headingLevel, table.Title).AppendLine()
            End If
            sb.AppendLine("<table border=""1"" cellspacing=""0"" cellpadding=""2"">")
            If table.Header.Count > 0 Then
                sb.Append("<tr>")
                For Each cell In table.Header
                    sb.AppendFormat("<th>{0}</th>", cell)
                Next
                sb.AppendLine("</tr>")
            End If
            For Each row In table.Rows
                sb.Append("<tr>")
                For Each cell In row
                    sb.AppendFormat("<td>{0}</td>", If(cell Is Nothing, String.Empty, cell.ToString()))
                Next
                sb.AppendLine("</tr>")
            Next
            sb.AppendLine("</table>")
        End Sub

        ''' <summary>
        ''' True for a zero number or measure.
        ''' </summary>
        Private Shared Function IsZero(ByVal value As Object) As Boolean
            Dim measure = TryCast(value, MeasureBase)
            If measure IsNot Nothing Then Return measure.RawValue = 0
            If TypeOf value Is Double OrElse TypeOf value Is Single OrElse TypeOf value Is Integer OrElse TypeOf value Is Long OrElse TypeOf value Is Decimal Then
                Return Convert.ToDouble(value) = 0
            End If
            Return False
        End Function

        ''' <summary>
        ''' A measure in the unit system the options put first, with the other in brackets when
        ''' they ask for it; anything else as its text.
        ''' </summary>
        Private Shared Function ValueText(ByVal value As Object, ByVal options As ReportValueOptions) As String
            If value Is Nothing Then Return String.Empty
            Dim measure = TryCast(value, MeasureBase)
            If measure Is Nothing Then Return value.ToString()
            Dim first = If(options.SwapAltUnits, UnitSystem.Metric, UnitSystem.Imperial)
            Dim second = If(options.SwapAltUnits, UnitSystem.Imperial, UnitSystem.Metric)
            Dim text = MeasureText(measure, first)
            If options.ShowAltUnits Then
                Dim alt = MeasureText(measure, second)
                If alt <> text Then text &= " (" & alt & ")"
            End If
            Return text
        End Function

        ''' <summary>
        ''' The measure with the display template of its kind in unitSystem, or in SI base units
        ''' when no display template shows its kind.
        ''' </summary>
        Private Shared Function MeasureText(ByVal measure As MeasureBase, ByVal unitSystem As UnitSystem) As String
            Dim templates As New UnitTemplates(unitSystem)
            Dim measureType = measure.GetType()
            For Each prop In GetType(UnitTemplates).GetProperties()
                Dim propType = prop.PropertyType
                If Not propType.IsGenericType OrElse propType.GetGenericTypeDefinition() IsNot GetType(MeasureTemplate(Of )) Then Continue For
                If GetType(Measure(Of )).MakeGenericType(propType.GetGenericArguments()) IsNot measureType Then Continue For
                Dim template = prop.GetValue(templates, Nothing)
                Dim unit = DirectCast(propType.GetProperty("Unit").GetValue(template, Nothing), Unit)
                Dim format = DirectCast(propType.GetProperty("FormatString").GetValue(template, Nothing), String)
                Return measure.ToString(unit, format) & " " & unit.Symbol
            Next
            Return measure.ToString()
        End Function

    End Class

End Namespace
