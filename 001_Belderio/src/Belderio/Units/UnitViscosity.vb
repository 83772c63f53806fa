Namespace Belderio.Units

    ''' <summary>
    ''' Units of a dynamic viscosity; the SI base unit is Pa·s.
    ''' </summary>
    Public NotInheritable Class UnitViscosity
        Inherits UnitBase(Of UnitViscosity)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.Viscosity)
        End Sub
#End Region

#Region "Units"
        ''' <summary>Pa·s</summary>
        Public Shared ReadOnly Pa_s As New UnitViscosity("Pa_s", "Pa·s", 1)
#End Region

    End Class

End Namespace
