Namespace Belderio.Units

    ''' <summary>
    ''' Units of a heat transfer coefficient (U-value); the SI base unit is W/m²·K.
    ''' </summary>
    Public NotInheritable Class UnitUValue
        Inherits UnitBase(Of UnitUValue)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.UValue)
        End Sub
#End Region

#Region "Units"
        ''' <summary>W/m²·K</summary>
        Public Shared ReadOnly USI As New UnitUValue("USI", "W/m²·K", 1)
        ''' <summary>W/m²·K</summary>
        Public Shared ReadOnly W_per_m2_K As New UnitUValue("W_per_m2_K", "W/m²·K", 1)
        ''' <summary>Btu/h·ft²·°F</summary>
        Public Shared ReadOnly U As New UnitUValue("U", "Btu/h·ft²·°F", 0.29307107017222 * 9.0 / 5.0 / 0.09290304)
#End Region

    End Class

End Namespace
