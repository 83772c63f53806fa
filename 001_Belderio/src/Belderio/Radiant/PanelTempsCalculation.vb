Imports Belderio.Radiant.ISO11855
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' Heated floor temperatures and output: the basic characteristic curve of ISO 11855
    ''' q = 8.92 (θs − θi)^1.1 W/m² between surface and room, and the resistance from the water to
    ''' the surface (<see cref="FloorCalculations.WaterToSurfaceResistance"/>).
    ''' </summary>
    Public Class PanelTempsCalculation

#Region " Constants "
        ''' <summary>
        ''' Coefficient of the basic characteristic curve, W/m²K^1.1.
        ''' </summary>
        Public Const CharacteristicCoefficient As Double = 8.92

        ''' <summary>
        ''' Exponent of the basic characteristic curve.
        ''' </summary>
        Public Const CharacteristicExponent As Double = 1.1
#End Region

#Region " Surface "
        ''' <summary>
        ''' Mean floor surface temperature that gives requiredUnitHeatLoad to a room at tempAmbient:
        ''' θi + (q / 8.92)^(1/1.1).
        ''' </summary>
        Public Function TempSurfacePanel(ByVal requiredUnitHeatLoad As Measure(Of UnitPowerFlux), ByVal tempAmbient As Measure(Of UnitTemperature)) As Measure(Of UnitTemperature)
            Dim q As Double = Math.Max(0.0, requiredUnitHeatLoad.ConvertTo(UnitPowerFlux.Watts_Per_m2))
            Return tempAmbient + SurfaceExcess(q) * UnitTemperatureDiff.Kelvin
        End Function

        ''' <summary>
        ''' Output of a floor at surfaceTemp to a room at roomTemp: 8.92 (θs − θi)^1.1, zero when the
        ''' floor is not warmer than the room.
        ''' </summary>
        Public Function PanelOutputAtSurfaceTemp(ByVal surfaceTemp As Measure(Of UnitTemperature), ByVal roomTemp As Measure(Of UnitTemperature)) As Measure(Of UnitPowerFlux)
            Dim dt As Double = (surfaceTemp - roomTemp).ConvertTo(UnitTemperatureDiff.Kelvin)
            If dt <= 0 Then Return 0.0 * UnitPowerFlux.Watts_Per_m2
            Return CharacteristicCoefficient * dt ^ CharacteristicExponent * UnitPowerFlux.Watts_Per_m2
        End Function
#End Region

#Region " Water "
        ''' <summary>
        ''' Mean water temperature that keeps the surface at tempPanelSurface while requiredUnitLoad
        ''' passes from the water to the surface: θs + q R.
        ''' </summary>
        Public Function TempWaterMean(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength),
                                      ByVal tempPanelSurface As Measure(Of UnitTemperature), ByVal tempAmbient As Measure(Of UnitTemperature),
                                      ByVal RvCovering As Measure(Of UnitRValue), ByVal requiredUnitLoad As Measure(Of UnitPowerFlux)) As Measure(Of UnitTemperature)
            Dim r As Double = FloorCalculations.WaterToSurfaceResistance(panelStructure, tubeType, spacing, RvCovering).ConvertTo(UnitRValue.RSI)
            Dim q As Double = Math.Max(0.0, requiredUnitLoad.ConvertTo(UnitPowerFlux.Watts_Per_m2))
            Return tempPanelSurface + (q * r) * UnitTemperatureDiff.Kelvin
        End Function

        ''' <summary>
        ''' Output of the floor with water at waterTemperature: the q for which
        ''' θw − θi = q R + (q / 8.92)^(1/1.1), found by bisection; zero when the water is not warmer
        ''' than the room.
        ''' </summary>
        Public Function PanelOutputAtWaterTemp(ByVal waterTemperature As Measure(Of UnitTemperature), ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType,
                                               ByVal spacing As Measure(Of UnitLength), ByVal tempAmbient As Measure(Of UnitTemperature),
                                               ByVal RvCovering As Measure(Of UnitRValue)) As Measure(Of UnitPowerFlux)
            Dim dt As Double = (waterTemperature - tempAmbient).ConvertTo(UnitTemperatureDiff.Kelvin)
            If dt <= 0 Then Return 0.0 * UnitPowerFlux.Watts_Per_m2
            Dim r As Double = FloorCalculations.WaterToSurfaceResistance(panelStructure, tubeType, spacing, RvCovering).ConvertTo(UnitRValue.RSI)
            ' The drop q R + surface excess rises with q; with the surface alone q would be
            ' 8.92 dt^1.1, an upper bound.
            Dim lo As Double = 0
            Dim hi As Double = CharacteristicCoefficient * dt ^ CharacteristicExponent
            For i As Integer = 1 To 100
                Dim mid As Double = (lo + hi) / 2
                If mid * r + SurfaceExcess(mid) > dt Then hi = mid Else lo = mid
            Next
            Return (lo + hi) / 2 * UnitPowerFlux.Watts_Per_m2
        End Function
#End Region

        Private Shared Function SurfaceExcess(ByVal q As Double) As Double
            Return (q / CharacteristicCoefficient) ^ (1.0 / CharacteristicExponent)
        End Function

    End Class

End Namespace
