Imports Belderio.Units
Imports Belderio.Units.Templates

Namespace Belderio.Duct.ManualD

    ''' <summary>
    ''' Air duct friction and sizing for standard air (1.204 kg/m³, kinematic viscosity
    ''' 1.51E-5 m²/s): the pressure loss per length by Darcy-Weisbach, dp/L = f/D · rho V²/2, with
    ''' the friction factor from Colebrook, 1/√f = -2 log10(e/3.7D + 2.51/(Re √f)), for
    ''' galvanized steel duct (roughness 0.09 mm); the round size that carries a flow at a friction
    ''' rate; and the standard round sizes ducts are made in.
    ''' </summary>
    Public NotInheritable Class AirDuctCalculator

#Region "Templates"
        ''' <summary>
        ''' The input templates of the air duct calculator's values.
        ''' </summary>
        Public Class AirDuctCalculatorMeasureInputTemplates

            Private ReadOnly m_Templates As InputTemplates

            ''' <summary>
            ''' Templates in the unit system (inch-pound unless given).
            ''' </summary>
            Public Sub New(Optional ByVal unitSystem As UnitSystem = UnitSystem.Imperial)
                m_Templates = New InputTemplates(New UnitTemplates(unitSystem))
            End Sub

            ''' <summary>An air flow: cfm or L/s.</summary>
            Public ReadOnly Property AirDuctCalculator_AirFlowTemplate As MeasureInputTemplate(Of UnitVolumetricFlowRate)
                Get
                    Return m_Templates.AirDuctCalculator_AirFlowTemplate
                End Get
            End Property

            ''' <summary>A friction rate: in. w.c./100 ft or Pa/m.</summary>
            Public ReadOnly Property AirDuctCalculator_FrictionRateTemplate As MeasureInputTemplate(Of UnitFrictionRate)
                Get
                    Return m_Templates.AirDuctCalculator_FrictionRateTemplate
                End Get
            End Property
        End Class
#End Region

#Region "Constants"
        ''' <summary>Density of standard air, kg/m³.</summary>
        Public Const AirDensity As Double = 1.204
        ''' <summary>Kinematic viscosity of standard air, m²/s.</summary>
        Public Const AirKinematicViscosity As Double = 0.0000151
        ''' <summary>Absolute roughness of galvanized steel duct, m.</summary>
        Public Const GalvanizedRoughness As Double = 0.00009
        ''' <summary>The standard round duct sizes, inches.</summary>
        Private Shared ReadOnly s_StandardSizes As Double() = {3, 4, 5, 6, 7, 8, 9, 10, 12, 14, 16, 18, 20, 22, 24, 26, 28, 30, 32, 34, 36, 40, 44, 48, 54, 60}
#End Region

        Private Sub New()
        End Sub

#Region "Friction"
        ''' <summary>
        ''' The Darcy friction factor at the Reynolds number and relative roughness e/D: 64/Re in
        ''' laminar flow (Re &lt; 2300), else Colebrook solved by iteration.
        ''' </summary>
        Public Shared Function FrictionFactor(ByVal reynolds As Double, ByVal relativeRoughness As Double) As Double
            If reynolds <= 0 Then Return 0
            If reynolds < Radiant.Headloss.LaminarReynoldsNumber Then Return 64.0 / reynolds
            Dim x = 1 / Math.Sqrt(0.02)
            For i = 1 To 50
                Dim nx = -2 * Math.Log10(relativeRoughness / 3.7 + 2.51 * x / reynolds)
                If Math.Abs(nx - x) < 0.000000001 Then
                    x = nx
                    Exit For
                End If
                x = nx
            Next
            Return 1 / (x * x)
        End Function

        ''' <summary>
        ''' The pressure loss per length of the flow in a round duct of the diameter.
        ''' </summary>
        Public Shared Function FrictionRate(ByVal flow As Measure(Of UnitVolumetricFlowRate), ByVal diameter As Measure(Of UnitLength)) As Measure(Of UnitFrictionRate)
            Return New Measure(Of UnitFrictionRate)(FrictionRateSI(flow.RawValue, diameter.ConvertTo(UnitLength.Meters)), UnitFrictionRate.Pa_per_m)
        End Function

        Private Shared Function FrictionRateSI(ByVal q As Double, ByVal d As Double) As Double
            If q <= 0 OrElse d <= 0 Then Return 0
            Dim v = q / (Math.PI * d * d / 4)
            Dim f = FrictionFactor(v * d / AirKinematicViscosity, GalvanizedRoughness / d)
            Return f / d * AirDensity * v * v / 2
        End Function

        ''' <summary>
        ''' The Darcy friction factor of the flow in a round duct of the diameter.
        ''' </summary>
        Public Shared Function FrictionFactor(ByVal flow As Measure(Of UnitVolumetricFlowRate), ByVal diameter As Measure(Of UnitLength)) As Double
            Dim d = diameter.ConvertTo(UnitLength.Meters)
            If d <= 0 Then Return 0
            Dim v = flow.RawValue / (Math.PI * d * d / 4)
            Return FrictionFactor(v * d / AirKinematicViscosity, GalvanizedRoughness / d)
        End Function
#End Region

#Region "Sizing"
        ''' <summary>
        ''' The round diameter that carries the flow at the friction rate (the friction rate falls
        ''' as the diameter grows, so it is found by bisection). Zero for no flow or friction.
        ''' </summary>
        Public Shared Function Diameter(ByVal flow As Measure(Of UnitVolumetricFlowRate), ByVal frictionRate As Measure(Of UnitFrictionRate)) As Measure(Of UnitLength)
            Dim q = flow.RawValue
            Dim target = frictionRate.ConvertTo(UnitFrictionRate.Pa_per_m)
            If q <= 0 OrElse target <= 0 Then Return Measure(Of UnitLength).Zero
            Dim lo = 0.001, hi = 10.0
            For i = 1 To 100
                Dim mid = (lo + hi) / 2
                If FrictionRateSI(q, mid) > target Then lo = mid Else hi = mid
            Next
            Return New Measure(Of UnitLength)((lo + hi) / 2, UnitLength.Meters)
        End Function

        ''' <summary>
        ''' The smallest standard round size not smaller than the diameter; above the largest
        ''' standard size the diameter rounded up to the next inch.
        ''' </summary>
        Public Shared Function StandardRoundSize(ByVal diameter As Measure(Of UnitLength)) As Measure(Of UnitLength)
            Dim inches = diameter.ConvertTo(UnitLength.Inches)
            For Each s In s_StandardSizes
                If s >= inches - 0.000001 Then Return s * UnitLength.Inches
            Next
            Return Math.Ceiling(inches) * UnitLength.Inches
        End Function

        ''' <summary>
        ''' The next standard round size above the diameter.
        ''' </summary>
        Public Shared Function NextRoundSize(ByVal diameter As Measure(Of UnitLength)) As Measure(Of UnitLength)
            Return StandardRoundSize(diameter + 0.01 * UnitLength.Inches)
        End Function

        ''' <summary>
        ''' The width of a rectangular duct of the height whose equivalent round diameter
        ''' (Huebscher) is the diameter.
        ''' </summary>
        Public Shared Function RectangularWidth(ByVal diameter As Measure(Of UnitLength), ByVal height As Measure(Of UnitLength)) As Measure(Of UnitLength)
            Dim lo = 0.0, hi = 100 * diameter.ConvertTo(UnitLength.Meters) + 1
            For i = 1 To 100
                Dim mid = (lo + hi) / 2
                If New MeasureRectangle(mid * UnitLength.Meters, height).Diameter.RawValue < diameter.RawValue Then lo = mid Else hi = mid
            Next
            Return ((lo + hi) / 2) * UnitLength.Meters
        End Function

        ''' <summary>
        ''' The mean velocity of the flow through the size's area; zero for an empty size.
        ''' </summary>
        Public Shared Function Velocity(ByVal flow As Measure(Of UnitVolumetricFlowRate), ByVal size As DuctSize) As Measure(Of UnitVelocity)
            Dim a = size.Area.ConvertTo(UnitArea.Meters2)
            If a <= 0 Then Return Measure(Of UnitVelocity).Zero
            Return New Measure(Of UnitVelocity)(flow.RawValue / a, UnitVelocity.Meters_per_second)
        End Function
#End Region

    End Class

End Namespace
