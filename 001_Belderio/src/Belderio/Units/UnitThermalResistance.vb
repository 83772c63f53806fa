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

    End Class

End Namespace
