Namespace Belderio.Units

    Partial Public Class MeasureInputTemplate(Of TUnit As Unit)

        ''' <summary>A plain number taken in the template's unit, in the template's format.</summary>
        Public Function ValueText(ByVal value As Double) As String
            Return ValueText(New Measure(Of TUnit)(value, Unit))
        End Function

        ''' <summary>A plain number taken in the template's unit, in the template's format with the symbol.</summary>
        Public Function ValueUnitsText(ByVal value As Double) As String
            Return ValueUnitsText(New Measure(Of TUnit)(value, Unit))
        End Function

    End Class

End Namespace
