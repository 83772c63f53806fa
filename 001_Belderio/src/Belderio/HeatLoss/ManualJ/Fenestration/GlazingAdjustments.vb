Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ.Fenestration
    ''' <summary>
    ''' What shades a glazing: interior shading, insect screen and exterior sun screen, each over
    ''' part of the glass, plus the overhang and foreground. The solar gain is multiplied by
    ''' 1 − coverage × (1 − factor) for each of the three screens.
    ''' </summary>
    Public Class JGlazingAdjustments
        ''' <summary>Interior shading.</summary>
        Public Property InternalShading As InternalShading
        ''' <summary>Share of the glass the interior shading covers (0 to 1).</summary>
        Public Property InternalShadingCoverage As Double = 1
        ''' <summary>Insect screen.</summary>
        Public Property InsectScreen As InsectScreen
        ''' <summary>Share of the glass the insect screen covers (0 to 1).</summary>
        Public Property InsectScreenCoverage As Double = 1
        ''' <summary>Share of the glass an exterior sun screen covers (0 to 1).</summary>
        Public Property ExternalScreenCoverage As Double
        ''' <summary>Share of the sun the exterior screen lets through (0 to 1).</summary>
        Public Property ExternalSunScreenFactor As Double = 1
        ''' <summary>Depth of the overhang above.</summary>
        Public Property Overhang As Measure(Of UnitLength) = UnitLength.Zero
        ''' <summary>Height of the overhang above the top of the glass.</summary>
        Public Property OverhangHeightAbove As Measure(Of UnitLength) = UnitLength.Zero
        ''' <summary>Surface in front of the glass.</summary>
        Public Property Foreground As ForegroundSurfaceType
        ''' <summary>Kind of window unit.</summary>
        Public Property Style As WindowStyle

        ''' <summary>Share of the sun the insect screen lets through: coarse 0.8, fine 0.6.</summary>
        Public Shared Function InsectScreenFactor(screen As InsectScreen) As Double
            Select Case screen
                Case InsectScreen.Coarse_Mesh : Return 0.8
                Case InsectScreen.Fine_Mesh : Return 0.6
                Case Else : Return 1
            End Select
        End Function

        ''' <summary>Share of the sun reaching the room through the interior shading, insect screen and exterior screen.</summary>
        Public Function SolarFactor() As Double
            Dim clamp = Function(v As Double) Math.Max(0, Math.Min(1, v))
            Dim internalF = 1 - clamp(InternalShadingCoverage) * (1 - JLoadCalculation.ShadingFactor(InternalShading))
            Dim screenF = 1 - clamp(InsectScreenCoverage) * (1 - InsectScreenFactor(InsectScreen))
            Dim externalF = 1 - clamp(ExternalScreenCoverage) * (1 - clamp(ExternalSunScreenFactor))
            Return internalF * screenF * externalF
        End Function

        ''' <summary>A copy.</summary>
        Public Function Clone() As JGlazingAdjustments
            Return DirectCast(MemberwiseClone(), JGlazingAdjustments)
        End Function
    End Class
End Namespace
