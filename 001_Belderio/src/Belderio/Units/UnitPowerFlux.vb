Namespace Belderio.Units

    ''' <summary>
    ''' Units of a power per area (heat flux); the SI base unit is W/m².
    ''' </summary>
    Public NotInheritable Class UnitPowerFlux
        Inherits UnitBase(Of UnitPowerFlux)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.PowerFlux)
        End Sub
#End Region

#Region "Units"
        ''' <summary>W/m²</summary>
        Public Shared ReadOnly Watts_Per_m2 As New UnitPowerFlux("Watts_Per_m2", "W/m²", 1)
        ''' <summary>W/m²</summary>
        Public Shared ReadOnly Watts_per_Square_Meter As New UnitPowerFlux("Watts_per_Square_Meter", "W/m²", 1)
        ''' <summary>Btu/h·ft²</summary>
        Public Shared ReadOnly Btu_per_Hour_per_ft2 As New UnitPowerFlux("Btu_per_Hour_per_ft2", "Btu/h·ft²", 0.29307107017222 / 0.09290304)
#End Region

        ''' <summary>
        ''' Zero watts_per_m2.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of UnitPowerFlux)
            Get
                Return Measure(Of UnitPowerFlux).Zero
            End Get
        End Property

    End Class

End Namespace
