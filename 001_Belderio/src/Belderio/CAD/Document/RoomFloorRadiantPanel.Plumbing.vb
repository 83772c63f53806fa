Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' What the snow melt and radiant area views read and reset of a floor panel: its back loss as a
    ' percentage, its largest circuit head loss, and the reset of its circuits and tubing area.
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

#Region "Reset"
        ''' <summary>
        ''' Lays the circuits out anew as a reset does: as many as the target length needs over the
        ''' owner's floor area less the covered area, at the spacing a reset goes back to, with the
        ''' panel's leader length; the multiple spacings and the customization are dropped.
        ''' </summary>
        Public Sub ResetCircuitsToDefaults()
            MultiSpacing = Nothing
            Dim spacing = RadiantPanel.GetResetSpacing()
            If spacing Is Nothing Then spacing = Me.Spacing
            Circuits.SetupPanel(TargetLength, UncoveredArea, spacing, LeaderLength)
        End Sub

        ''' <summary>Sets the tubing area back to the owner's floor area less the covered area.</summary>
        Public Sub ResetTubingArea()
            TubingArea = UncoveredArea
        End Sub

        ' The owner's floor area less the covered area, never below zero.
        Private ReadOnly Property UncoveredArea As Measure(Of UnitArea)
            Get
                Dim area = If(OwnerArea, UnitArea.Zero)
                If CoveredArea IsNot Nothing Then area = area - CoveredArea
                Return Measure(Of UnitArea).Max(area, UnitArea.Zero)
            End Get
        End Property
#End Region

    End Class

End Namespace
