Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' What the snow melt and radiant area views read of a floor panel: its back loss as a percentage
    ' and its largest circuit head loss.
    Partial Public Class RoomFloorRadiantPanel

        Private m_BacklossPercent As Double

#Region "Back loss"
        ''' <summary>The back loss the user gives the panel, as a percentage of its output.</summary>
        Public Property BacklossPercent As Double
            Get
                Return m_BacklossPercent
            End Get
            Set(value As Double)
                m_BacklossPercent = value
            End Set
        End Property

        ''' <summary>
        ''' The back loss worked out, as a percentage of the output the panel must give: total back loss /
        ''' required output x 100; zero without required output.
        ''' </summary>
        Public ReadOnly Property ActualBacklossPercent As Double
            Get
                Dim required = Heating_RequiredPanelOutput
                If required Is Nothing OrElse required.RawValue <= 0 Then Return 0
                Return Heating_TotalBackloss.RawValue / required.RawValue * 100
            End Get
        End Property
#End Region

#Region "Results"
        ''' <summary>The largest head loss of the panel's circuits (zero without circuits).</summary>
        Public ReadOnly Property MaxCircuitHeadloss As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each c In Circuits
                    If c.Headloss IsNot Nothing Then result = Measure(Of UnitPressure).Max(result, c.Headloss)
                Next
                Return result
            End Get
        End Property
#End Region

    End Class

End Namespace
