Namespace Belderio.Units

    ''' <summary>
    ''' Units of a density; the SI base unit is kg/m³.
    ''' </summary>
    Public NotInheritable Class UnitDensity
        Inherits UnitBase(Of UnitDensity)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.Density)
        End Sub
#End Region

#Region "Units"
        ''' <summary>kg/m³</summary>
        Public Shared ReadOnly Kg_meter3 As New UnitDensity("Kg_meter3", "kg/m³", 1)
#End Region

    End Class

End Namespace
