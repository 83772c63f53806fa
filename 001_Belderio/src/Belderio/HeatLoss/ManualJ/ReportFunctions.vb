Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' Text of the figures on the Manual J reports, in the units Manual J works in; a missing
    ''' figure shows as nothing rather than failing the report.
    ''' </summary>
    Public NotInheritable Class ReportFunctions
        Private Sub New()
        End Sub

        ''' <summary>An area in ft², to a whole square foot when <paramref name="wholeNumber"/>, else to a tenth; "" for Nothing.</summary>
        Public Shared Function SafeFormatArea(area As Measure(Of UnitArea), wholeNumber As Boolean) As String
            If area Is Nothing Then Return ""
            Return area.ConvertTo(UnitArea.Feet2).ToString(If(wholeNumber, "#,##0", "#,##0.0")) & " ft²"
        End Function

        ''' <summary>A power in Btu/h, to a whole unit when <paramref name="wholeNumber"/>, else to a tenth; "" for Nothing.</summary>
        Public Shared Function SafeFormatPower(power As Measure(Of UnitPower), wholeNumber As Boolean) As String
            If power Is Nothing Then Return ""
            Return power.ConvertTo(UnitPower.Btu_per_Hour).ToString(If(wholeNumber, "#,##0", "#,##0.0")) & " Btu/h"
        End Function
    End Class
End Namespace
