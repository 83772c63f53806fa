' Renders a building's CSA load result as an HTML page. Each component row has a heat-loss and a
' heat-gain cell, formatted through the caller's power and area templates. BuildText supplies the
' embedded table template and passes through to GenerateHTML. GenerateHTML assembles the rows,
' puts them in place of the template's ~LOADTABLE~ marker, and wraps the result with the shared
' worksheet CSS header. Nothing is kept between calls, so both shared methods depend only on their
' arguments and the resources they read.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Export
Imports DataDynamics.ActiveReports.Export.Pdf
Imports Belderio.Library
Imports System.Drawing.Printing
Public Class CSALoadSummaryReport

    ''' <summary>
    ''' Same output as GenerateHTML, but it always uses the CSALoadSummaryTableTemplate resource as
    ''' the page body.
    ''' </summary>
    Public Shared Function BuildText(ByVal load As Belderio.HeatLoss.CSA2012.CSALoadResult, ByVal PowerTemplate As Belderio.Units.MeasureTemplate(Of Belderio.Units.UnitPower), ByVal AreaTemplate As Belderio.Units.MeasureTemplate(Of Belderio.Units.UnitArea)) As String
        Return GenerateHTML(My.Resources.CSALoadSummaryTableTemplate, load, PowerTemplate, AreaTemplate)
    End Function

    ''' <summary>
    ''' HTMLTempalte must contain the ~LOADTABLE~ marker. Without it, Replace leaves the template
    ''' unchanged and the page is returned with no load rows.
    ''' </summary>
    Public Shared Function GenerateHTML(ByVal HTMLTempalte As String, ByVal load As Belderio.HeatLoss.CSA2012.CSALoadResult, ByVal PowerTemplate As Belderio.Units.MeasureTemplate(Of Belderio.Units.UnitPower), ByVal areaTemplate As Belderio.Units.MeasureTemplate(Of Belderio.Units.UnitArea)) As String
        ' Any exception in building the page, such as a load whose Heatloss or HeatGain is Nothing
        ' or a template that is Nothing, makes the function return String.Empty instead of
        ' throwing. Callers must treat an empty string as failure.
        Try

            ' The CSS is taken from the Manual J worksheets, so both report types share one style
            ' sheet. The class names 'center' and 'bold' used in the cells below must exist there.
            Dim CSS As String = HeatLoss.ManualJ.Worksheets.Worksheets.CSSHeader

            Dim HTML As String = HTMLTempalte
            ' Holds only the table rows. Each row has exactly three cells: the label, the
            ' heat-loss value and the heat-gain value in that order. This column order must match
            ' the headers in the template.
            Dim nvp As New System.Text.StringBuilder

            nvp.AppendLine("<tr><td>Windows</td>")
            ' Both columns of every power row use the same PowerTemplate, so heat loss and heat
            ' gain always appear in the same units.
            nvp.AppendLine("<td class='center'>" & load.Heatloss.Windows.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.Windows.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            nvp.AppendLine("<tr><td>Doors</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.Doors.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.Doors.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            nvp.AppendLine("<tr><td>Skylights</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.Skylights.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.Skylights.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            'Above Grade
            nvp.AppendLine("<tr><td>Above Grade Walls</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.AboveGradeWalls.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.AboveGradeWalls.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")


            nvp.AppendLine("<tr><td>Exposed Floors</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.ExposedFloors.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.ExposedFloors.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            'Foundation
            nvp.AppendLine("<tr><td>Foundation</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.Foundation.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.Foundation.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            'Infiltration
            nvp.AppendLine("<tr><td>Infiltration</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.Infiltration.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.Infiltration.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")


            'Ceiling Loss
            nvp.AppendLine("<tr><td>Ceiling</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.Ceiling.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.Ceiling.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            'Duct Load
            nvp.AppendLine("<tr><td>Duct Loads</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.DuctLoad.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.DuctLoad.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            'Ventilation
            nvp.AppendLine("<tr><td>Ventilation</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.Ventilation.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.Ventilation.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            'Internal Loads
            nvp.AppendLine("<tr><td>Internal Loads</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.InternalLoad.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.InternalLoad.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            nvp.AppendLine("<tr><td>Other Loads</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.OtherLoad.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.OtherLoad.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")


            'Exposed floor loss is loss from floor above
            nvp.AppendLine("<tr><td>External Floor Radiant Panel Loss</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.FloorRadiantPanelLossExternal.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.FloorRadiantPanelLossExternal.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            'Floor Radiant Panel Loss is loss from floor below
            nvp.AppendLine("<tr><td>Internal Floor Radiant Panel Loss</td>")
            nvp.AppendLine("<td class='center'>" & load.Heatloss.FloorRadiantPanelLossInternal.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center'>" & load.HeatGain.FloorRadiantPanelLossInternal.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            'Total Sensible Loss
            nvp.AppendLine("<tr><td class='bold'>Total Sensible</td>")
            ' Total Sensible is read as computed by the load objects, not summed from the rows
            ' above. The displayed total therefore may not equal the sum of the rounded row
            ' values.
            nvp.AppendLine("<td class='center bold'>" & load.Heatloss.TotalSensible.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("<td class='center bold'>" & load.HeatGain.TotalSensible.ToString(PowerTemplate) & "</td>")
            nvp.AppendLine("</tr>")

            'Latent
            If load.HeatGain.LatentGainMultiplier <> 0 Then
                nvp.AppendLine("<tr><td>Latent Gain</td>")
                nvp.AppendLine("<td class='center'>" & load.Heatloss.LatentGain.ToString(PowerTemplate) & "</td>")
                nvp.AppendLine("<td class='center'>" & load.HeatGain.LatentGain.ToString(PowerTemplate) & "</td>")
                nvp.AppendLine("</tr>")

                nvp.AppendLine("<tr><td class='bold'>Total Load</td>")
                nvp.AppendLine("<td class='center bold'>" & load.Heatloss.TotalLoad.ToString(PowerTemplate) & "</td>")
                nvp.AppendLine("<td class='center bold'>" & load.HeatGain.TotalLoad.ToString(PowerTemplate) & "</td>")
                nvp.AppendLine("</tr>")

            End If


            nvp.AppendLine("<tr><td class='bold'>Total Area</td>")
            ' The area row uses toStringWithUnits with the area template, while the power rows use
            ' ToString with the power template. It is the only row formatted as an area.
            nvp.AppendLine("<td class='center bold'>" & load.Heatloss.FloorArea.toStringWithUnits(areaTemplate) & "</td>")

            nvp.AppendLine("<td class='center bold'>" & load.HeatGain.FloorArea.toStringWithUnits(areaTemplate) & "</td>")

            nvp.AppendLine("</tr>")

            
            ' The rows are inserted before the page is wrapped, so the marker is searched only in
            ' the caller's template and never in the CSS.
            HTML = HTML.Replace("~LOADTABLE~", nvp.ToString)

            Dim sHtml As String
            ' The CSS sits between <html> and <body>, so whatever markup CSSHeader contains ends
            ' up at the top of the document ahead of the body.
            sHtml = "<html>"
            sHtml += CSS
            sHtml += "<body>"
            sHtml += HTML
            sHtml += "</body></html>"

            Return sHtml

        Catch : Return String.Empty : End Try

    End Function

   
End Class
