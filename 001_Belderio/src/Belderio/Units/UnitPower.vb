Namespace Belderio.Units

    ''' <summary>
    ''' Units of a power (heat rate); the SI base unit is W.
    ''' </summary>
    Public NotInheritable Class UnitPower
        Inherits UnitBase(Of UnitPower)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.Power)
        End Sub
#End Region

#Region "Units"
        ''' <summary>W</summary>
        Public Shared ReadOnly Watts As New UnitPower("Watts", "W", 1)
        ''' <summary>W</summary>
        Public Shared ReadOnly Watt As New UnitPower("Watt", "W", 1)
        ''' <summary>kW</summary>
        Public Shared ReadOnly KiloWatts As New UnitPower("KiloWatts", "kW", 1000)
        ''' <summary>Btu/h</summary>
        Public Shared ReadOnly Btu_per_Hour As New UnitPower("Btu_per_Hour", "Btu/h", 0.29307107017222)
#End Region

        ''' <summary>
        ''' Zero watts.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of UnitPower)
            Get
                Return Measure(Of UnitPower).Zero
            End Get
        End Property

    End Class

End Namespace
