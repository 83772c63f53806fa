Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' How a quick design panel's tube is split into circuits (rooms and snow melt areas alike).
    ''' </summary>
    Public Module QuickDesignCircuitRules

        ''' <summary>
        ''' The fewest circuits whose length in the panel, plus both leaders, stays within the target
        ''' circuit length; 0 without tube, 1 when no target leaves room for tube.
        ''' </summary>
        Public Function NumCircuits(ByVal tubeInPanel As Measure(Of UnitLength), ByVal targetLength As Measure(Of UnitLength), ByVal leader As Measure(Of UnitLength)) As Integer
            Dim tube = tubeInPanel.RawValue
            If tube <= 0 Then Return 0
            If targetLength Is Nothing Then Return 1
            Dim perCircuit = targetLength.RawValue - 2 * leader.RawValue
            If perCircuit <= 0 Then Return 1
            Return CInt(Math.Ceiling(tube / perCircuit - 0.000000001))
        End Function

        ''' <summary>Each of count circuits' tube: its share of the tube in the panel plus both leaders; zero for no circuits.</summary>
        Public Function CircuitLength(ByVal tubeInPanel As Measure(Of UnitLength), ByVal count As Integer, ByVal leader As Measure(Of UnitLength)) As Measure(Of UnitLength)
            If count = 0 Then Return UnitLength.Zero
            Return tubeInPanel / count + 2 * leader
        End Function

    End Module

End Namespace
