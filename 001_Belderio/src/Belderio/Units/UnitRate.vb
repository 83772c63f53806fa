Namespace Belderio.Units

    ''' <summary>
    ''' Units of a rate (per unit of time); the SI base unit is 1/s.
    ''' </summary>
    Public NotInheritable Class UnitRate
        Inherits UnitBase(Of UnitRate)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.Rate)
        End Sub
#End Region

#Region "Units"
        ''' <summary>/h</summary>
        Public Shared ReadOnly PerHour As New UnitRate("PerHour", "/h", 1.0 / 3600.0)
#End Region

    End Class

End Namespace
