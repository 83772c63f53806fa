Namespace Belderio.Units

    ''' <summary>
    ''' Units of a thermal resistance of an area (R-value); the SI base unit is RSI.
    ''' </summary>
    Public NotInheritable Class UnitRValue
        Inherits UnitBase(Of UnitRValue)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.RValue)
        End Sub
#End Region

#Region "Units"
        ''' <summary>RSI</summary>
        Public Shared ReadOnly RSI As New UnitRValue("RSI", "RSI", 1)
        ''' <summary>R</summary>
        Public Shared ReadOnly R As New UnitRValue("R", "R", 0.09290304 * 5.0 / 9.0 / 0.29307107017222)
#End Region

    End Class

End Namespace
