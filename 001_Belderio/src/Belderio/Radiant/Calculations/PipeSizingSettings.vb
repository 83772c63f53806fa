Imports Belderio.Units

Namespace Belderio.Radiant.Calculations

    ''' <summary>
    ''' Velocity limits for sizing supply and return tubing: tubes of PipeSizeForMaxSRTubeVelocityLarge
    ''' and larger may carry MaxSRTubeVelocityLarge, smaller ones MaxSRTubeVelocitySmall; a user
    ''' velocity, when set, applies to every size.
    ''' </summary>
    Public Class PipeSizingSettings

        ''' <summary>Largest mean velocity in the larger tubes (8 ft/s).</summary>
        Public Property MaxSRTubeVelocityLarge As Measure(Of UnitVelocity) = 8.0 * UnitVelocity.Feet_Per_Second

        ''' <summary>Largest mean velocity in the smaller tubes (4 ft/s).</summary>
        Public Property MaxSRTubeVelocitySmall As Measure(Of UnitVelocity) = 4.0 * UnitVelocity.Feet_Per_Second

        ''' <summary>Smallest size that counts as large (2").</summary>
        Public Property PipeSizeForMaxSRTubeVelocityLarge As NominalPipeSize = New NominalPipeSize(NominalPipeSize.PipeSizes.TwoInch)

        ''' <summary>One limit for every size, or Nothing.</summary>
        Public Property UserFlowVelocity As Measure(Of UnitVelocity)

        ''' <summary>A copy.</summary>
        Public Function Clone() As PipeSizingSettings
            Return DirectCast(MemberwiseClone(), PipeSizingSettings)
        End Function

    End Class

End Namespace
