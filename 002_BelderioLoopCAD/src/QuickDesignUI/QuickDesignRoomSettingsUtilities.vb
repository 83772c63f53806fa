' Estimates the tube length of each circuit in a room from its area, loop spacing, circuit count
' and leader length.
Imports Belderio.Units

Namespace QuickDesignUI
Public Module QuickDesignRoomSettingsUtilities

        Public Function CalculateCircuitLength(numCircuits As Integer?, leaderLength As Measure(Of UnitLength), layoutSpacing As Measure(Of UnitLength), area As Measure(Of UnitArea)) As Measure(Of UnitLength)
            ' OrElse skips the comparison when no count is given; a zero or negative count returns
            ' Nothing.
            If Not numCircuits.HasValue OrElse numCircuits <= 0 Then
                Return Nothing
            End If

            If leaderLength Is Nothing Then
                Return Nothing
            End If

            If layoutSpacing Is Nothing Then
                Return Nothing
            End If

            If area Is Nothing Then
                Return Nothing
            End If

            ' Area over spacing gives the total tube length, split evenly among circuits, with the
            ' leader counted twice. For example, 200 ft² at 1 ft spacing over 2 circuits with a 10
            ' ft leader gives 100 + 20 = 120 ft.
            Dim circuitLength = area / layoutSpacing / numCircuits.Value + leaderLength * 2

            Return circuitLength

        End Function


End Module
End Namespace
