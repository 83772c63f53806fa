Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The design values of quick design panels and circuits: the panel chosen, its smallest
    ' design delta T over lists, its circuits' spacings.
    Partial Public Class QuickHeatedPanel

        ''' <summary>The panel chosen: its structure, tube, spacing and design delta T.</summary>
        Public MustOverride Property RadiantPanel As Radiant.RadiantPanel

    End Class

    Partial Public Class QuickHeatedPanelCollection

        ''' <summary>The smallest design delta T of the panels, or Nothing when none has one.</summary>
        Public ReadOnly Property MinDesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Dim result As Measure(Of UnitTemperatureDiff) = Nothing
                For Each p In Me
                    If p.RadiantPanel Is Nothing OrElse p.RadiantPanel.Heating_DeltaT Is Nothing Then Continue For
                    Dim d = p.RadiantPanel.Heating_DeltaT
                    If result Is Nothing OrElse d < result Then result = d
                Next
                Return result
            End Get
        End Property

    End Class

    Partial Public Class QuickCircuit

        ''' <summary>
        ''' The single spacing that lays the same tube over the circuit's area: its area over its
        ''' tube in the panel, A / (A1 / s1 + A2 / s2); Nothing when it has no tube.
        ''' </summary>
        Public Shadows ReadOnly Property AverageSpacing As Measure(Of UnitLength)
            Get
                Dim tube = TotalLengthInPanel
                If tube.RawValue <= 0 Then Return Nothing
                Return TotalArea / tube
            End Get
        End Property

    End Class

    Partial Public Class QuickCircuitsCollection

        ''' <summary>The distinct spacings the circuits are laid at, smallest first, in the template's format, comma separated.</summary>
        Public Function SpacingList(ByVal template As IMeasureInputTemplate) As String
            Dim spacings As New List(Of Measure(Of UnitLength))
            For Each c In Me
                If c.Spacing1 IsNot Nothing AndAlso c.Area1.RawValue > 0 Then spacings.Add(c.Spacing1)
                If c.Spacing2 IsNot Nothing AndAlso c.Area2.RawValue > 0 Then spacings.Add(c.Spacing2)
            Next
            spacings.Sort(Function(a, b) a.RawValue.CompareTo(b.RawValue))
            Dim texts As New List(Of String)
            For Each s In spacings
                Dim t = template.Format(s)
                If Not texts.Contains(t) Then texts.Add(t)
            Next
            Return String.Join(", ", texts)
        End Function

        ''' <summary>Numbers the circuits in their present order from start, and names each prefix, separator, number ("Circuit 1").</summary>
        Public Sub RenumberCircuits(ByVal prefix As String, ByVal separator As String, ByVal start As Integer)
            Dim n = start
            For Each c In Me
                c.Renumber(n)
                c.Name = prefix & separator & n.ToString
                n += 1
            Next
        End Sub

    End Class

End Namespace
