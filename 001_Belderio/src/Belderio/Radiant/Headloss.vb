Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' Head loss of fluid flowing in a round tube, by the Darcy–Weisbach equation
    ''' ΔP = f (L / D) ρ v² / 2, with the friction factor f from the Reynolds number: 64 / Re for
    ''' laminar flow (Re below 2300), the Swamee–Jain form of the Colebrook equation above.
    ''' </summary>
    Public NotInheritable Class Headloss

#Region " Constants "
        ''' <summary>
        ''' Reynolds number below which the flow is taken as laminar.
        ''' </summary>
        Public Const LaminarReynoldsNumber As Double = 2300

        ''' <summary>
        ''' Wall roughness of PEX and other drawn plastic tubing, 0.007 mm.
        ''' </summary>
        Public Shared ReadOnly Property DefaultRoughness As Measure(Of UnitLength)
            Get
                Return 0.007 * UnitLength.Millimeters
            End Get
        End Property
#End Region

        Private Sub New()
        End Sub

#Region " Methods "
        ''' <summary>
        ''' Pressure lost over a length of tube of inner diameter innerDiameter with plastic tube
        ''' roughness, the fluid's properties taken at temperature.
        ''' </summary>
        Public Shared Function CircuitHeadloss_DarcyWeisbach(ByVal flowRate As Measure(Of UnitVolumetricFlowRate), ByVal temperature As Measure(Of UnitTemperature),
                                                             ByVal length As Measure(Of UnitLength), ByVal innerDiameter As Measure(Of UnitLength),
                                                             ByVal fluid As Fluid) As Measure(Of UnitPressure)
            Return CircuitHeadloss_DarcyWeisbach(flowRate, temperature, length, innerDiameter, DefaultRoughness, fluid)
        End Function

        ''' <summary>
        ''' Pressure lost over a length of tube of inner diameter innerDiameter and wall roughness
        ''' roughness, the fluid's properties taken at temperature.
        ''' </summary>
        Public Shared Function CircuitHeadloss_DarcyWeisbach(ByVal flowRate As Measure(Of UnitVolumetricFlowRate), ByVal temperature As Measure(Of UnitTemperature),
                                                             ByVal length As Measure(Of UnitLength), ByVal innerDiameter As Measure(Of UnitLength),
                                                             ByVal roughness As Measure(Of UnitLength), ByVal fluid As Fluid) As Measure(Of UnitPressure)
            Dim q As Double = Math.Abs(flowRate.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s) / 1000.0)
            Dim d As Double = innerDiameter.ConvertTo(UnitLength.Meters)
            If q = 0 OrElse length.RawValue = 0 Then Return New Measure(Of UnitPressure)(0, UnitPressure.kPa)
            If d <= 0 Then Throw New ArgumentOutOfRangeException("innerDiameter")
            Dim rho As Double = fluid.Density(temperature).ConvertTo(UnitDensity.Kg_meter3)
            Dim mu As Double = fluid.Viscosity(temperature).ConvertTo(UnitViscosity.Pa_s)
            Dim v As Double = q / (Math.PI * d * d / 4)
            Dim re As Double = rho * v * d / mu
            Dim f As Double = FrictionFactor(re, roughness.ConvertTo(UnitLength.Meters) / d)
            Dim dp As Double = f * (length.ConvertTo(UnitLength.Meters) / d) * rho * v * v / 2
            Return New Measure(Of UnitPressure)(dp / 1000.0, UnitPressure.kPa)
        End Function

        ''' <summary>
        ''' Darcy friction factor at Reynolds number re and relative roughness (roughness over
        ''' diameter): 64 / Re when laminar, Swamee–Jain 0.25 / log10(ε/3.7D + 5.74/Re^0.9)² otherwise.
        ''' </summary>
        Public Shared Function FrictionFactor(ByVal re As Double, ByVal relativeRoughness As Double) As Double
            If re <= 0 Then Throw New ArgumentOutOfRangeException("re")
            If re < LaminarReynoldsNumber Then Return 64.0 / re
            Return 0.25 / Math.Log10(relativeRoughness / 3.7 + 5.74 / re ^ 0.9) ^ 2
        End Function
#End Region

    End Class

End Namespace
