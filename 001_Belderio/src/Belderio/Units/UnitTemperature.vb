Namespace Belderio.Units

    ''' <summary>
    ''' Units of an absolute temperature; the SI base unit is K. Celsius and Fahrenheit carry
    ''' offsets (0 °C = 273.15 K, 0 °F = 255.372 K), unlike the units of temperature differences.
    ''' </summary>
    Public NotInheritable Class UnitTemperature
        Inherits UnitBase(Of UnitTemperature)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double, ByVal offset As Double)
            MyBase.New(name, symbol, factor, offset, Dimension.Temperature)
        End Sub
#End Region

#Region "Units"
        ''' <summary>K</summary>
        Public Shared ReadOnly Kelvin As New UnitTemperature("Kelvin", "K", 1, 0)
        ''' <summary>°C</summary>
        Public Shared ReadOnly Celcius As New UnitTemperature("Celcius", "°C", 1, 273.15)
        ''' <summary>°F</summary>
        Public Shared ReadOnly Fahernheit As New UnitTemperature("Fahernheit", "°F", 5.0 / 9.0, 273.15 - 32.0 * 5.0 / 9.0)
#End Region

    End Class

End Namespace
