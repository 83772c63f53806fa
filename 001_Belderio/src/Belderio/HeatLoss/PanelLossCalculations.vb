Imports Belderio.Units
Imports Belderio.Radiant
Imports Belderio.HeatLoss.CSA

Namespace Belderio.HeatLoss
    ''' <summary>Back loss of a radiant floor panel: the heat its tubing sends down instead of up.</summary>
    Public Interface IPanelLossCalculations
        ''' <summary>Back loss of a panel over a space below at <paramref name="tempBelow"/>.</summary>
        Function PanelLossSuspended(panel As RadiantPanelStructure, unitOutput As Measure(Of UnitPowerFlux), heatedArea As Measure(Of UnitArea), surfaceTemp As Measure(Of UnitTemperature), tempBelow As Measure(Of UnitTemperature), coveringRv As Measure(Of UnitRValue)) As Measure(Of UnitPower)
        ''' <summary>Back loss of a heated slab on grade.</summary>
        Function PanelLossSlab(panel As RadiantPanelStructure, slab As CSASlab, unitOutput As Measure(Of UnitPowerFlux), heatedArea As Measure(Of UnitArea), perimeter As Measure(Of UnitLength), surfaceTemp As Measure(Of UnitTemperature), coveringRv As Measure(Of UnitRValue), soilTemp As Measure(Of UnitTemperature), soilFactor As Double) As Measure(Of UnitPower)
        ''' <summary>Back loss of a heated basement floor.</summary>
        Function PanelLossBasement(panel As RadiantPanelStructure, basement As CSABasement, unitOutput As Measure(Of UnitPowerFlux), heatedArea As Measure(Of UnitArea), exposedLength As Measure(Of UnitLength), depth As Measure(Of UnitLength), surfaceTemp As Measure(Of UnitTemperature), coveringRv As Measure(Of UnitRValue), soilTemp As Measure(Of UnitTemperature), soilFactor As Double) As Measure(Of UnitPower)
    End Interface

    ''' <summary>
    ''' Back losses worked out from the tubing plane temperature: the surface temperature plus the
    ''' upward output times the resistance above the tubing (covering included). Over a space
    ''' below the loss is A·(T_tube − T_below)/R below the tubing; on the ground it is the
    ''' foundation's ground path loss at the tubing temperature, the panel's own insulation added
    ''' to the foundation's.
    ''' </summary>
    Public Class CSAPanelLossCalculations
        Implements IPanelLossCalculations

        ''' <summary>Temperature at the tubing plane.</summary>
        Public Shared Function TubeTemperature(panel As RadiantPanelStructure, unitOutput As Measure(Of UnitPowerFlux), surfaceTemp As Measure(Of UnitTemperature), coveringRv As Measure(Of UnitRValue)) As Measure(Of UnitTemperature)
            Dim q = If(unitOutput Is Nothing, 0, unitOutput.ConvertTo(UnitPowerFlux.Watts_Per_m2))
            Dim rAbove = SI.Rsi(coveringRv) + SI.Rsi(panel.RvAboveTubingLayer)
            Return SI.Temp(SI.C(surfaceTemp) + rAbove * q)
        End Function

        Public Function PanelLossSuspended(panel As RadiantPanelStructure, unitOutput As Measure(Of UnitPowerFlux), heatedArea As Measure(Of UnitArea), surfaceTemp As Measure(Of UnitTemperature), tempBelow As Measure(Of UnitTemperature), coveringRv As Measure(Of UnitRValue)) As Measure(Of UnitPower) Implements IPanelLossCalculations.PanelLossSuspended
            Dim rBelow = SI.Rsi(panel.RvBelowTubingLayer)
            If rBelow <= 0 Then Throw New InvalidOperationException("Panel '" & panel.Name & "' has no resistance below its tubing.")
            Dim tube = SI.C(TubeTemperature(panel, unitOutput, surfaceTemp, coveringRv))
            Return SI.Power(SI.Conduction(SI.M2(heatedArea), tube - SI.C(tempBelow), rBelow))
        End Function

        Public Function PanelLossSlab(panel As RadiantPanelStructure, slab As CSASlab, unitOutput As Measure(Of UnitPowerFlux), heatedArea As Measure(Of UnitArea), perimeter As Measure(Of UnitLength), surfaceTemp As Measure(Of UnitTemperature), coveringRv As Measure(Of UnitRValue), soilTemp As Measure(Of UnitTemperature), soilFactor As Double) As Measure(Of UnitPower) Implements IPanelLossCalculations.PanelLossSlab
            Dim withPanel = slab.Clone
            Dim panelR = SI.Rsi(panel.RvBelowTubingLayer_NotIncludingSlabLayers)
            withPanel.Insulation = (SI.Rsi(slab.Insulation) + panelR) * UnitRValue.RSI
            ' A panel's insulation lies under the whole heated area, whatever the slab's own configuration.
            If panelR > 0 AndAlso (slab.SlabTable Is Nothing OrElse slab.SlabTable.UnderFloor = InsulationPlacement.None) Then
                withPanel.SlabTable = CSABasementTable.FromName("9C")
                withPanel.Insulation = panelR * UnitRValue.RSI
            End If
            Return withPanel.CalculateSlabLoss(perimeter, heatedArea, soilTemp, TubeTemperature(panel, unitOutput, surfaceTemp, coveringRv), soilFactor)
        End Function

        Public Function PanelLossBasement(panel As RadiantPanelStructure, basement As CSABasement, unitOutput As Measure(Of UnitPowerFlux), heatedArea As Measure(Of UnitArea), exposedLength As Measure(Of UnitLength), depth As Measure(Of UnitLength), surfaceTemp As Measure(Of UnitTemperature), coveringRv As Measure(Of UnitRValue), soilTemp As Measure(Of UnitTemperature), soilFactor As Double) As Measure(Of UnitPower) Implements IPanelLossCalculations.PanelLossBasement
            Dim withPanel = basement.Clone
            withPanel.FloorInsulation = (SI.Rsi(basement.FloorInsulation) + SI.Rsi(panel.RvBelowTubingLayer_NotIncludingSlabLayers)) * UnitRValue.RSI
            Return withPanel.CalculateFloorLoss(depth, heatedArea, exposedLength, soilTemp, TubeTemperature(panel, unitOutput, surfaceTemp, coveringRv), soilFactor)
        End Function
    End Class
End Namespace
