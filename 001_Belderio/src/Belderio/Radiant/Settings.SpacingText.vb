Imports Belderio.Units

Namespace Belderio.Radiant

    Partial Public Class MultipleSpacingSettings

        ''' <summary>
        ''' ToString followed by the units; with includeShares, a multi-spacing also tells the share
        ''' of the area at each spacing ("6 / 12 in (40% / 60%)").
        ''' </summary>
        Public Function ToStringWithUnits(ByVal template As IMeasureInputTemplate, ByVal includeShares As Boolean) As String
            Dim text = ToStringWithUnits(template)
            If includeShares AndAlso IsMultiSpacing Then
                text &= " (" & Area1Fraction.ToString("0%") & " / " & (1 - Area1Fraction).ToString("0%") & ")"
            End If
            Return text
        End Function

    End Class

End Namespace
