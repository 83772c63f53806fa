Namespace Belderio.Units

    ' A list of measures shown value by value (e.g. the tube spacings of a room's circuits), or as
    ' the range they span with values closer than a tolerance taken as one.
    Partial Public Class MeasureCollection(Of TUnit As Unit)

        ''' <summary>
        ''' The set values in the template's format, smallest first, joined by separator; values
        ''' closer than tolerance to one already listed are left out.
        ''' </summary>
        Public Function ListText(ByVal template As MeasureInputTemplate(Of TUnit), ByVal tolerance As Measure(Of TUnit), ByVal separator As String) As String
            Dim listed As New List(Of Measure(Of TUnit))
            For Each m In Me.Where(Function(v) v IsNot Nothing).OrderBy(Function(v) v.RawValue)
                If listed.Count = 0 OrElse Math.Abs(m.RawValue - listed(listed.Count - 1).RawValue) >= tolerance.RawValue Then listed.Add(m)
            Next
            Return String.Join(separator, listed.Select(Function(m) template.ValueText(m)))
        End Function

        ''' <summary>
        ''' The lowest and highest of the set values in the template's format, "low - high", or the
        ''' one value when they differ by less than tolerance; empty when no value is set.
        ''' </summary>
        Public Function RangeText(ByVal template As MeasureInputTemplate(Of TUnit), ByVal tolerance As Measure(Of TUnit)) As String
            Dim values = Me.Where(Function(m) m IsNot Nothing).ToList()
            If values.Count = 0 Then Return String.Empty
            Dim low = values.Aggregate(Function(a, b) Measure(Of TUnit).Min(a, b))
            Dim high = values.Aggregate(Function(a, b) Measure(Of TUnit).Max(a, b))
            If high.RawValue - low.RawValue < tolerance.RawValue Then Return template.ValueText(low)
            Return template.ValueText(low) & " - " & template.ValueText(high)
        End Function

    End Class

End Namespace
