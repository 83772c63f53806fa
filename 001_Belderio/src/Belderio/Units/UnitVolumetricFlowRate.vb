' Defines the volumetric flow units as fixed shared instances whose factors are in cubic metres
' per second, built from the volume constants divided by the seconds in a minute (60) or a day
' (86400).
Namespace Belderio.Units

    ''' <summary>
    ''' Units of a volumetric flow rate; the SI base unit is L/s.
    ''' </summary>
    Public NotInheritable Class UnitVolumetricFlowRate
        Inherits UnitBase(Of UnitVolumetricFlowRate)

#Region "Constructors"
        ''' <summary>
        ''' GallonsUS_Per_Minute and USGPM carry the same factor and symbol, so either name gives
        ''' identical conversions and text.
        ''' </summary>
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            ' Zero offset, so rates convert by factor alone: 1 US gpm is 0.003785411784 / 60 ≈
            ' 6.309e-5 m³/s, and 400 cfm is 400 × 0.028316846592 / 60 ≈ 0.1888 m³/s.
            MyBase.New(name, symbol, factor, 0, Dimension.VolumetricFlowRate)
        End Sub
#End Region

#Region "Units"
        ''' <summary>L/s</summary>
        Public Shared ReadOnly Liters_Per_s As New UnitVolumetricFlowRate("Liters_Per_s", "L/s", 0.001)
        ''' <summary>L/min</summary>
        Public Shared ReadOnly Liters_Per_Min As New UnitVolumetricFlowRate("Liters_Per_Min", "L/min", 0.001 / 60.0)
        ''' <summary>L/day</summary>
        Public Shared ReadOnly Liters_Per_Day As New UnitVolumetricFlowRate("Liters_Per_Day", "L/day", 0.001 / 86400.0)
        ''' <summary>US gpm</summary>
        Public Shared ReadOnly GallonsUS_Per_Minute As New UnitVolumetricFlowRate("GallonsUS_Per_Minute", "US gpm", 0.003785411784 / 60.0)
        ''' <summary>US gpm</summary>
        Public Shared ReadOnly USGPM As New UnitVolumetricFlowRate("USGPM", "US gpm", 0.003785411784 / 60.0)
        ''' <summary>US gal/day</summary>
        Public Shared ReadOnly GallonsUS_Per_Day As New UnitVolumetricFlowRate("GallonsUS_Per_Day", "US gal/day", 0.003785411784 / 86400.0)
        ''' <summary>cfm</summary>
        Public Shared ReadOnly CFM As New UnitVolumetricFlowRate("CFM", "cfm", 0.028316846592 / 60.0)
#End Region

        ''' <summary>
        ''' Zero liters_per_s.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of UnitVolumetricFlowRate)
            Get
                Return Measure(Of UnitVolumetricFlowRate).Zero
            End Get
        End Property

    End Class

End Namespace
