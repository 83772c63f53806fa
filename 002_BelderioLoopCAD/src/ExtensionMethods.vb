Imports System.Runtime.CompilerServices
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units

''' <summary>Helpers the program's views call on heat loss results.</summary>
Public Module ExtensionMethods

    ''' <summary>A CSA F280-12 load result as an HTML page (heat loss and gain by part, totals, loss per area).</summary>
    <Extension()>
    Public Function BuildText(ByVal result As CSALoadResult, ByVal power As MeasureTemplate(Of UnitPower), ByVal area As MeasureTemplate(Of UnitArea)) As String
        Return CSASummaryHtmlBuilder.BuildText(result, power, area)
    End Function

End Module
