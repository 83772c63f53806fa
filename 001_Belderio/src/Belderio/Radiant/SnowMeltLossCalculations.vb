Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' Back loss of a snow melt slab: the heat its water loses downward and to the edges instead of
    ''' melting snow.
    ''' </summary>
    Public NotInheritable Class BelderioSnowMeltLossCalculations

        ''' <summary>
        ''' Heat lost through the layers below the tubes from mean water at waterMeanTemp to the
        ''' outdoor design temperature: Q = A (θw − θo) / R. Nothing is lost when the water is not
        ''' warmer than outdoors, or when the project has no outdoor design temperature (no snow
        ''' melt location, as for pipe sizing only); without resistance below the tubes the
        ''' still-air film (RSI 0.12, R-0.68) is taken.
        ''' </summary>
        Public Shared Function GetHeatLossSnowMelt(ByVal rvBelowTubing As Measure(Of UnitRValue), ByVal outdoorTemp As Measure(Of UnitTemperature),
                                                   ByVal waterMeanTemp As Measure(Of UnitTemperature), ByVal area As Measure(Of UnitArea)) As Measure(Of UnitPower)
            If outdoorTemp Is Nothing Then Return UnitPower.Zero
            Dim dt As Double = (waterMeanTemp - outdoorTemp).ConvertTo(UnitTemperatureDiff.Kelvin)
            If dt <= 0 Then Return UnitPower.Zero
            Dim r As Double = If(rvBelowTubing Is Nothing, 0.0, rvBelowTubing.ConvertTo(UnitRValue.RSI))
            If r <= 0 Then r = 0.12
            Return (area.ConvertTo(UnitArea.Meters2) * dt / r) * UnitPower.Watt
        End Function

        ''' <summary>Back loss set as a percentage of the snow melt load: load × percent / 100.</summary>
        Public Shared Function GetPercentSnowMeltBackLoss(ByVal snowMeltLoad As Measure(Of UnitPower), ByVal percent As Double) As Measure(Of UnitPower)
            If snowMeltLoad Is Nothing Then Return UnitPower.Zero
            Return snowMeltLoad * (percent / 100.0)
        End Function

    End Class

End Namespace
