Namespace Belderio.Units

    Partial Public Class ReportItemCollection

        ''' <summary>
        ''' Adds a row with the range a list of measures spans ("low - high", or the one value),
        ''' written by an input template, and its unit symbol.
        ''' </summary>
        Public Function AddNew(Of TUnit As Unit)(ByVal name As String, ByVal values As MeasureCollection(Of TUnit), ByVal template As MeasureInputTemplate(Of TUnit)) As ReportItem
            Return AddNew(name, values.RangeText(template), template.UnitsText)
        End Function

    End Class

End Namespace
