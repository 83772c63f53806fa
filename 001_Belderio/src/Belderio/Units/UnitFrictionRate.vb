Namespace Belderio.Units

    ''' <summary>
    ''' Units of a pressure loss per length (friction rate); the SI base unit is Pa/m.
    ''' </summary>
    Public NotInheritable Class UnitFrictionRate
        Inherits UnitBase(Of UnitFrictionRate)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.FrictionRate)
        End Sub
#End Region

#Region "Units"
        ''' <summary>Pa/m</summary>
        Public Shared ReadOnly Pa_per_m As New UnitFrictionRate("Pa_per_m", "Pa/m", 1)
        ''' <summary>in. w.c./100 ft</summary>
        Public Shared ReadOnly IWC_per_100ft As New UnitFrictionRate("IWC_per_100ft", "in. w.c./100 ft", 249.08891 / 30.48)
#End Region

    End Class

End Namespace
