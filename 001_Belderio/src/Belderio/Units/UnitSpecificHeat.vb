Namespace Belderio.Units

    ''' <summary>
    ''' Units of a specific heat capacity; the SI base unit is J/kg·K.
    ''' </summary>
    Public NotInheritable Class UnitSpecificHeat
        Inherits UnitBase(Of UnitSpecificHeat)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.SpecificHeat)
        End Sub
#End Region

#Region "Units"
        ''' <summary>J/kg·K</summary>
        Public Shared ReadOnly J_per_kg_K As New UnitSpecificHeat("J_per_kg_K", "J/kg·K", 1)
#End Region

    End Class

End Namespace
