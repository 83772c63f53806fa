Imports Belderio.Units

Namespace Belderio.CAD.Document

    Partial Public Class QuickDrawingPanelCollection

        ''' <summary>The length of each circuit of the areas: every area gives its circuit length once per circuit.</summary>
        Public ReadOnly Property CircuitLengths As LengthCollection
            Get
                Dim result As New LengthCollection
                For Each p In Me
                    If p.CircuitLength Is Nothing Then Continue For
                    For i = 1 To p.NumCircuits
                        result.Add(p.CircuitLength)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>The mean length of the areas' circuits (zero without circuits).</summary>
        Public ReadOnly Property AverageCircuitLength As Measure(Of UnitLength)
            Get
                Dim lengths = CircuitLengths
                If lengths.Count = 0 Then Return UnitLength.Zero
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each l In lengths
                    total = total + l
                Next
                Return total / lengths.Count
            End Get
        End Property

    End Class

End Namespace
