Namespace Belderio.Units

    ''' <summary>
    ''' Units of a thermal conductivity; the SI base unit is W/m·K.
    ''' </summary>
    Public NotInheritable Class UnitThermalConductivity
        Inherits UnitBase(Of UnitThermalConductivity)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.ThermalConductivity)
        End Sub
#End Region

#Region "Units"
        ''' <summary>W/m·K</summary>
        Public Shared ReadOnly k_SI As New UnitThermalConductivity("k_SI", "W/m·K", 1)
#End Region

    End Class

End Namespace
