Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The panel totals the quick design and snow melt reports print.
    Partial Public Class RoomFloorRadiantPanel

        ''' <summary>The largest head loss through one of the panel's circuits (the manifold's body not included).</summary>
        Public ReadOnly Property MaxHeadLoss As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each c In Circuits
                    If c.Headloss IsNot Nothing Then result = Measure(Of UnitPressure).Max(result, c.Headloss)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The length of tube of all the panel's circuits, leaders included.</summary>
        Public ReadOnly Property TotalTubingLength As Measure(Of UnitLength)
            Get
                Return Circuits.TotalLength
            End Get
        End Property

        ''' <summary>The load the water delivers per area of the panel's room: total radiant load over area (zero with no area).</summary>
        Public ReadOnly Property TotalUnitLoad As Measure(Of UnitPowerFlux)
            Get
                If Room Is Nothing OrElse Room.Area Is Nothing OrElse Room.Area.RawValue <= 0 Then Return UnitPowerFlux.Zero
                Return TotalRadiantLoad / Room.Area
            End Get
        End Property

    End Class

End Namespace
