Namespace Belderio.Units

    ' A list of measures shown value by value, e.g. the tube spacings of a room's circuits.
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

    End Class

End Namespace
