Imports Belderio.Units

Namespace Belderio.HeatLoss.ASHRAE
    ''' <summary>
    ''' Properties of moist air.
    ''' </summary>
    Public NotInheritable Class MoistAirProperties
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Dew point of air at <paramref name="temperature"/> and <paramref name="humidityPercent"/>
        ''' relative humidity, by the Magnus form over water (b = 17.62, c = 243.12 °C):
        ''' γ = ln(RH) + b·t / (c + t), Td = c·γ / (b − γ). Nothing for no temperature or no humidity.
        ''' </summary>
        Public Shared Function DewPoint(temperature As Measure(Of UnitTemperature), humidityPercent As Double) As Measure(Of UnitTemperature)
            If temperature Is Nothing OrElse humidityPercent <= 0 Then Return Nothing
            Const b As Double = 17.62, c As Double = 243.12
            Dim t = temperature.ConvertTo(UnitTemperature.Celcius)
            Dim g = Math.Log(Math.Min(humidityPercent, 100) / 100) + b * t / (c + t)
            Return c * g / (b - g) * UnitTemperature.Celcius
        End Function
    End Class
End Namespace
