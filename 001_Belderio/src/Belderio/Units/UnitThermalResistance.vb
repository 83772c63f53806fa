Namespace Belderio.Units

    ''' <summary>
    ''' Units of a thermal resistivity (one over a thermal conductivity); the SI base unit is m·K/W.
    ''' </summary>
    Public NotInheritable Class UnitThermalResistance
        Inherits UnitBase(Of UnitThermalResistance)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.ThermalResistance)
        End Sub
#End Region

#Region "Units"
        ''' <summary>m·K/W</summary>
        Public Shared ReadOnly mK_per_W As New UnitThermalResistance("Thermal Resistivity", "m·K/W", 1)
        ''' <summary>h·ft²·°F/(Btu·in), the inverse of Btu·in/(h·ft²·°F)</summary>
        Public Shared ReadOnly hft2F_per_Btu_in As New UnitThermalResistance("Thermal Resistivity", "h·ft²·°F/(Btu·in)", 0.09290304 * 5.0 / 9.0 / (0.29307107017222 * 0.0254))
#End Region

    End Class

End Namespace
