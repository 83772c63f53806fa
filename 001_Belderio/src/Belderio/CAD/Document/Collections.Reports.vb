Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The circuit facts the radiant panel and tubing circuit reports print.
    Partial Public Class CircuitsCollection

        ''' <summary>The tube spacings the circuits are laid at in their tubing areas, each once, smallest first.</summary>
        Public Function SpacingList() As MeasureCollection(Of UnitLength)
            Dim spacings As New List(Of Measure(Of UnitLength))
            For Each c In Me
                For Each ta In c.TubingAreas
                    Dim s = ta.Spacing
                    If s Is Nothing OrElse s.RawValue <= 0 Then Continue For
                    If Not spacings.Any(Function(x) x.ApproxEqualTo(s)) Then spacings.Add(s)
                Next
            Next
            spacings.Sort(Function(a, b) a.RawValue.CompareTo(b.RawValue))
            Dim result As New MeasureCollection(Of UnitLength)
            For Each s In spacings
                result.Add(s)
            Next
            Return result
        End Function

        ''' <summary>True when a circuit has a balancing valve setting (turns open) worked out.</summary>
        Public ReadOnly Property HasValveTurnInfo As Boolean
            Get
                Return Me.Any(Function(c) Not String.IsNullOrEmpty(c.ValveSetting))
            End Get
        End Property

    End Class

    ' The supplies' figures the heating system header report prints.
    ' The snow melt total the heating system header report prints.
    Partial Public Class RadiantHeatingSystem

        ''' <summary>The load the tubing of the heated snow melt areas must supply: their snow melt loads plus back losses.</summary>
        Public ReadOnly Property TotalSnowMeltLoad As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each s In m_Document.AllSnowMeltAreas
                    If s.IsHeated AndAlso s.TotalLoad IsNot Nothing Then total = total + s.TotalLoad
                Next
                Return total
            End Get
        End Property

    End Class

End Namespace
