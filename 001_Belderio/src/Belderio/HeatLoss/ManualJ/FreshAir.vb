Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>A blower door test: the leakage curve Q = C·ΔPⁿ (CFM, Pa).</summary>
    <Serializable()>
    Public Class JBlowerDoorData
        ''' <summary>Flow coefficient C, CFM/Paⁿ.</summary>
        Public Property Test_C_Value As Double
        ''' <summary>Flow exponent n (0.5 to 1).</summary>
        Public Property Test_n_Value As Double = 0.65

        ''' <summary>Leakage at 50 Pa, CFM.</summary>
        Public ReadOnly Property CFM50 As Double
            Get
                Return Test_C_Value * Math.Pow(50, Test_n_Value)
            End Get
        End Property

        ''' <summary>A copy.</summary>
        Public Function Clone() As JBlowerDoorData
            Return DirectCast(MemberwiseClone(), JBlowerDoorData)
        End Function
    End Class

    ''' <summary>How a code's fresh air requirement is stated.</summary>
    Public Enum JFreshAirMode
        <Description("Air changes per hour")> AirChanges = 0
        <Description("Air flow")> Flow = 1
    End Enum

    ''' <summary>
    ''' The fresh air a building code requires, as air changes of the house volume or as a flow.
    ''' </summary>
    Public Class JCodeFreshAirRequirements
        ''' <summary>How the requirement is stated.</summary>
        Public Property FreshAirMode As JFreshAirMode = JFreshAirMode.AirChanges
        ''' <summary>Air changes required.</summary>
        Public Property AirChanges As Measure(Of UnitRate) = 0.0 * UnitRate.PerHour
        ''' <summary>Flow required.</summary>
        Public Property Flow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero

        ''' <summary>The flow required for a house of <paramref name="volume"/>: the flow, or the air changes times the volume.</summary>
        Public Function RequiredFlow(volume As Measure(Of UnitVolume)) As Measure(Of UnitVolumetricFlowRate)
            If FreshAirMode = JFreshAirMode.Flow Then Return If(Flow, UnitVolumetricFlowRate.Zero)
            Dim ach = If(AirChanges Is Nothing, 0, AirChanges.ConvertTo(UnitRate.PerHour))
            Return (ach * volume.ConvertTo(UnitVolume.Feet3) / 60.0) * UnitVolumetricFlowRate.CFM
        End Function

        ''' <summary>A copy.</summary>
        Public Function Clone() As JCodeFreshAirRequirements
            Return DirectCast(MemberwiseClone(), JCodeFreshAirRequirements)
        End Function
    End Class
End Namespace
