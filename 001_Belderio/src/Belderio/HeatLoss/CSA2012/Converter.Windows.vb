Imports System.ComponentModel
Imports System.Text

Namespace Belderio.HeatLoss.CSA2012

    ''' <summary>The windows' part of the move from CSA F280-M90 to F280-12.</summary>
    Partial Public NotInheritable Class CSA2012Converter

        ''' <summary>
        ''' HTML notes on the windows: F280-M90 worked out their heat loss only; F280-12 adds their
        ''' solar gain, from each window's construction and its interior shading. Windows start
        ''' with the shading a new F280-12 window has; the table lists the kinds of shading they
        ''' can be given.
        ''' </summary>
        Public Shared Function ConvertWindows() As String
            Dim shading = New Window().InternalShading
            Dim sb As New StringBuilder("<h3>Windows</h3>")
            sb.Append("<p>Window heat losses are worked out as before. Their solar heat gains are now worked out too, from each window's construction and interior shading. ")
            sb.Append("Every window has the interior shading '" & Net.WebUtility.HtmlEncode(ShadingText(shading)) & "' until it is changed.</p>")
            sb.Append("<table><tr><th>Interior shading</th></tr>")
            For Each value In [Enum].GetValues(GetType(GlazingInteriorShading)).Cast(Of GlazingInteriorShading)().Distinct()
                sb.Append(Row(ShadingText(value)))
            Next
            Return sb.Append("</table>").ToString
        End Function

        ' The description the shading is shown with (its name where it has none).
        Private Shared Function ShadingText(ByVal value As GlazingInteriorShading) As String
            Dim field = GetType(GlazingInteriorShading).GetField([Enum].GetName(GetType(GlazingInteriorShading), value))
            Dim attr = CType(Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
            Return If(attr Is Nothing, value.ToString(), attr.Description)
        End Function

    End Class

End Namespace
