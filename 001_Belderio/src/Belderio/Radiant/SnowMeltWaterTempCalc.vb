Imports Belderio.Radiant.ISO11855
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' Water temperatures of a snow melt slab whose surface is held at its design temperature (the
    ''' melting snow): the heat passes from the water to the surface through the tube wall, the
    ''' slab around and above the tubes (<see cref="FloorCalculations.WaterToSurfaceResistance"/>),
    ''' q = (θw − θs) / R.
    ''' </summary>
    Public Class SnowMeltWaterTempCalc

        ''' <summary>
        ''' Output per unit area with mean water at waterTemperature and the surface at surfaceTemp;
        ''' zero when the water is not warmer than the surface.
        ''' </summary>
        Public Overridable Function PanelOutputAtWaterTemp(ByVal waterTemperature As Measure(Of UnitTemperature), ByVal panelStructure As RadiantPanelStructure,
                                                           ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength),
                                                           ByVal surfaceTemp As Measure(Of UnitTemperature)) As Measure(Of UnitPowerFlux)
            Dim dt As Double = (waterTemperature - surfaceTemp).ConvertTo(UnitTemperatureDiff.Kelvin)
            If dt <= 0 Then Return UnitPowerFlux.Zero
            Return (dt / Resistance(panelStructure, tubeType, spacing)) * UnitPowerFlux.Watts_Per_m2
        End Function

        ''' <summary>
        ''' Mean water temperature that delivers unitLoad to a surface at surfaceTemp: θs + q R.
        ''' </summary>
        Public Overridable Function TempWaterMeanSnowMelt(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength),
                                                          ByVal unitLoad As Measure(Of UnitPowerFlux), ByVal surfaceTemp As Measure(Of UnitTemperature)) As Measure(Of UnitTemperature)
            Dim q As Double = Math.Max(0.0, unitLoad.ConvertTo(UnitPowerFlux.Watts_Per_m2))
            Return surfaceTemp + (q * Resistance(panelStructure, tubeType, spacing)) * UnitTemperatureDiff.Kelvin
        End Function

        Private Shared Function Resistance(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength)) As Double
            Return FloorCalculations.WaterToSurfaceResistance(panelStructure, tubeType, spacing, Nothing).ConvertTo(UnitRValue.RSI)
        End Function

    End Class

End Namespace
