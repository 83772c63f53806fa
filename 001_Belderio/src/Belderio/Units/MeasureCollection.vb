Namespace Belderio.Units

    ''' <summary>
    ''' A list of measures of one kind, e.g. the surface temperatures of a zone's rooms, shown as the
    ''' range they span.
    ''' </summary>
    Public Class MeasureCollection(Of TUnit As Unit)
        Inherits ObjectModel.Collection(Of Measure(Of TUnit))

#Region "Range"
        ''' <summary>
        ''' The lowest and highest of the set values in the input template's format, "low - high", or
        ''' one value when they are equal; empty when no value is set.
        ''' </summary>
        Public Function RangeText(ByVal template As MeasureInputTemplate(Of TUnit)) As String
            Return RangeText(AddressOf template.ValueText)
        End Function

        ''' <summary>
        ''' The lowest and highest of the set values in the template's format, "low - high", or one
        ''' value when they are equal; empty when no value is set.
        ''' </summary>
        Public Function RangeText(ByVal template As MeasureTemplate(Of TUnit)) As String
            Return RangeText(AddressOf template.ValueText)
        End Function

        Private Function RangeText(ByVal valueText As Func(Of Measure(Of TUnit), String)) As String
            Dim values = Me.Where(Function(m) m IsNot Nothing).ToList()
            If values.Count = 0 Then Return String.Empty
            Dim low As String = valueText(values.Aggregate(Function(a, b) Measure(Of TUnit).Min(a, b)))
            Dim high As String = valueText(values.Aggregate(Function(a, b) Measure(Of TUnit).Max(a, b)))
            If low = high Then Return low
            Return low & " - " & high
        End Function
#End Region

    End Class

End Namespace
