Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' The textbook heat transfer forms the methods share. Each works in SI internally and
    ''' returns a measure.
    ''' </summary>
    Public NotInheritable Class HeatTransfer
        Private Sub New()
        End Sub

        ''' <summary>Density of air times its specific heat at standard conditions, J/(m³·K): 1.2 kg/m³ × 1006 J/(kg·K).</summary>
        Public Const AirHeatCapacitySI As Double = 1.2 * 1006.0
        ''' <summary>Latent heat of vaporisation of water, J/kg.</summary>
        Public Const LatentHeatSI As Double = 2501000.0

        ''' <summary>Conduction through a surface: Q = A · ΔT / R. Zero where the area or ΔT is zero or negative.</summary>
        Public Shared Function Conduction(area As Measure(Of UnitArea), deltaT As Measure(Of UnitTemperatureDiff), rv As Measure(Of UnitRValue)) As Measure(Of UnitPower)
            Dim a As Double = area.ConvertTo(UnitArea.Meters2)
            Dim dt As Double = deltaT.ConvertTo(UnitTemperatureDiff.Celcius)
            If a <= 0 OrElse dt <= 0 Then Return UnitPower.Zero
            Dim r As Double = rv.ConvertTo(UnitRValue.RSI)
            If r <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(rv), "A construction's R value must be positive.")
            Return (a * dt / r) * UnitPower.Watts
        End Function

        ''' <summary>
        ''' Sensible heat of an air flow: Q = ρ·cp·V·ΔT (in IP units this is 1.08 · CFM · ΔT°F).
        ''' </summary>
        Public Shared Function AirSensible(flow As Measure(Of UnitVolumetricFlowRate), deltaT As Measure(Of UnitTemperatureDiff)) As Measure(Of UnitPower)
            Dim v As Double = flow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s) / 1000.0
            Return (AirHeatCapacitySI * v * deltaT.ConvertTo(UnitTemperatureDiff.Celcius)) * UnitPower.Watts
        End Function

        ''' <summary>
        ''' Latent heat of an air flow: Q = ρ·hfg·V·ΔW, with ΔW the humidity ratio difference in
        ''' kg of water per kg of dry air (in IP units 0.68 · CFM · Δgr).
        ''' </summary>
        Public Shared Function AirLatent(flow As Measure(Of UnitVolumetricFlowRate), deltaW As Double) As Measure(Of UnitPower)
            Dim v As Double = flow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s) / 1000.0
            Return (1.2 * LatentHeatSI * v * deltaW) * UnitPower.Watts
        End Function

        ''' <summary>Air flow of a volume changed <paramref name="airChangesPerHour"/> times an hour.</summary>
        Public Shared Function AirChangeFlow(volume As Measure(Of UnitVolume), airChangesPerHour As Double) As Measure(Of UnitVolumetricFlowRate)
            Return (volume.ConvertTo(UnitVolume.Liters) * airChangesPerHour / 3600.0) * UnitVolumetricFlowRate.Liters_Per_s
        End Function

        ''' <summary>Loss along an edge: Q = F · P · ΔT, F the edge loss factor in W/(m·K).</summary>
        Public Shared Function EdgeLoss(perimeter As Measure(Of UnitLength), edgeFactorSI As Double, deltaT As Measure(Of UnitTemperatureDiff)) As Measure(Of UnitPower)
            Dim p As Double = perimeter.ConvertTo(UnitLength.Meters)
            Dim dt As Double = deltaT.ConvertTo(UnitTemperatureDiff.Celcius)
            If p <= 0 OrElse dt <= 0 Then Return UnitPower.Zero
            Return (edgeFactorSI * p * dt) * UnitPower.Watts
        End Function

        ''' <summary>Temperature difference between two temperatures, <paramref name="warm"/> minus <paramref name="cold"/>.</summary>
        Public Shared Function Difference(warm As Measure(Of UnitTemperature), cold As Measure(Of UnitTemperature)) As Measure(Of UnitTemperatureDiff)
            Return (warm.ConvertTo(UnitTemperature.Celcius) - cold.ConvertTo(UnitTemperature.Celcius)) * UnitTemperatureDiff.Celcius
        End Function
    End Class
End Namespace
