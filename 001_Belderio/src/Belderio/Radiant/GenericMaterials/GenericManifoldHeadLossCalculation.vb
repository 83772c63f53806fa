Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials

    ''' <summary>
    ''' Pressure drop of the generic manifold bodies from flow coefficients:
    ''' ΔP [psi] = SG (Q / Cv)² with Q in US gpm and SG the fluid's specific gravity, for the headers
    ''' at the manifold's total flow plus, where the model has them, one circuit's balancing valve and
    ''' flow meter at the flow of the circuit with the highest loss.
    ''' </summary>
    Public NotInheritable Class GenericManifoldHeadLossCalculation

#Region " Flow coefficients (US gpm at 1 psi) "
        ''' <summary>Plain copper header.</summary>
        Public Const CopperHeaderCv As Double = 20.0
        ''' <summary>Supply and return bars of a manifold with flow meters.</summary>
        Public Const FlowMeterBodyCv As Double = 8.0
        ''' <summary>Balancing valve and flow meter of one circuit.</summary>
        Public Const FlowMeterCircuitCv As Double = 1.2
        ''' <summary>Supply and return bars of a high flow manifold.</summary>
        Public Const HiFlowBodyCv As Double = 16.0
        ''' <summary>Valve and flow meter of one circuit of a high flow manifold.</summary>
        Public Const HiFlowCircuitCv As Double = 3.0
#End Region

        Private Sub New()
        End Sub

        ''' <summary>
        ''' A copper header with water: (Q / 20)² psi.
        ''' </summary>
        Public Shared Function CalculateManifoldWithFixedHeadloss(ByVal manifoldTotalFlowrate As Measure(Of UnitVolumetricFlowRate)) As Measure(Of UnitPressure)
            Return CvLoss(manifoldTotalFlowrate, CopperHeaderCv, 1.0)
        End Function

        ''' <summary>
        ''' A manifold with flow meters: the bars at the total flow plus one circuit's valve and
        ''' meter at maxHeadLossCircuitFlowRate.
        ''' </summary>
        Public Shared Function CalculateManifoldWithFlowMetersBodyHeadloss(ByVal manifoldTotalFlowrate As Measure(Of UnitVolumetricFlowRate), ByVal maxHeadLossCircuitFlowRate As Measure(Of UnitVolumetricFlowRate),
                                                                           ByVal fluid As Fluid, ByVal temperature As Measure(Of UnitTemperature)) As Measure(Of UnitPressure)
            Dim sg As Double = SpecificGravity(fluid, temperature)
            Return CvLoss(manifoldTotalFlowrate, FlowMeterBodyCv, sg) + CvLoss(maxHeadLossCircuitFlowRate, FlowMeterCircuitCv, sg)
        End Function

        ''' <summary>
        ''' A high flow manifold: as the flow meter manifold with larger coefficients.
        ''' </summary>
        Public Shared Function CalculateHiFlowManifold(ByVal manifoldTotalFlowrate As Measure(Of UnitVolumetricFlowRate), ByVal maxHeadLossCircuitFlowRate As Measure(Of UnitVolumetricFlowRate),
                                                       ByVal fluid As Fluid, ByVal temperature As Measure(Of UnitTemperature)) As Measure(Of UnitPressure)
            Dim sg As Double = SpecificGravity(fluid, temperature)
            Return CvLoss(manifoldTotalFlowrate, HiFlowBodyCv, sg) + CvLoss(maxHeadLossCircuitFlowRate, HiFlowCircuitCv, sg)
        End Function

        ''' <summary>
        ''' Density of the fluid at temperature over that of water at 60 °F (999.0 kg/m³).
        ''' </summary>
        Public Shared Function SpecificGravity(ByVal fluid As Fluid, ByVal temperature As Measure(Of UnitTemperature)) As Double
            Return fluid.Density(temperature).ConvertTo(UnitDensity.Kg_meter3) / 999.0
        End Function

        Private Shared Function CvLoss(ByVal flow As Measure(Of UnitVolumetricFlowRate), ByVal cv As Double, ByVal sg As Double) As Measure(Of UnitPressure)
            If flow Is Nothing Then Return 0.0 * UnitPressure.Psi
            Dim q As Double = flow.ConvertTo(UnitVolumetricFlowRate.USGPM)
            Return (sg * (q / cv) ^ 2) * UnitPressure.Psi
        End Function

    End Class

End Namespace
