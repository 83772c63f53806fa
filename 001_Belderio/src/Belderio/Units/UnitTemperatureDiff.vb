' Defines the temperature-difference units as fixed shared instances, each scaling to kelvin with
' no offset, so a difference converts by its factor alone.
Namespace Belderio.Units

    ''' <summary>
    ''' Units of a temperature difference; the SI base unit is K.
    ''' </summary>
    Public NotInheritable Class UnitTemperatureDiff
        Inherits UnitBase(Of UnitTemperatureDiff)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            ' The offset is always 0 here, so a 9 °F difference becomes 9 × 5/9 = 5 K, and a °C
            ' difference equals the same number of kelvin.
            MyBase.New(name, symbol, factor, 0, Dimension.Temperature)
        End Sub
#End Region

#Region "Units"
        ''' <summary>K</summary>
        Public Shared ReadOnly Kelvin As New UnitTemperatureDiff("Kelvin", "K", 1)
        ''' <summary>°C</summary>
        Public Shared ReadOnly Celcius As New UnitTemperatureDiff("Celcius", "°C", 1)
        ''' <summary>°F</summary>
        Public Shared ReadOnly Fahernheit As New UnitTemperatureDiff("Fahernheit", "°F", 5.0 / 9.0)
#End Region

        ''' <summary>
        ''' Zero kelvin.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of UnitTemperatureDiff)
            Get
                Return Measure(Of UnitTemperatureDiff).Zero
            End Get
        End Property

    End Class

End Namespace
