Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' Mechanical ventilation of a house: a heat recovery ventilator's balanced flow and
    ''' efficiency, and air supplied or exhausted with no recovery.
    ''' </summary>
    <Serializable()>
    Public Class MechanicalVentilationData
        ''' <summary>Balanced flow through the heat recovery ventilator.</summary>
        Public Property HRVCapacity As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        ''' <summary>Sensible efficiency of the ventilator, a fraction or a percent.</summary>
        Public Property HRVSensibleEfficiency As Double
        ''' <summary>Outdoor air supplied with no recovery.</summary>
        Public Property OtherSuppliedAirFlow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        ''' <summary>Air exhausted with no recovery.</summary>
        Public Property OtherExhaustAirFlow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero

        ''' <summary>The efficiency as a fraction (a value above 1 is read as a percent).</summary>
        Public ReadOnly Property EfficiencyFraction As Double
            Get
                Dim e = If(HRVSensibleEfficiency > 1, HRVSensibleEfficiency / 100, HRVSensibleEfficiency)
                If e < 0 OrElse e > 1 Then Throw New InvalidOperationException("Ventilator efficiency must lie between 0 and 100 percent.")
                Return e
            End Get
        End Property

        ''' <summary>A copy.</summary>
        Public Function Clone() As MechanicalVentilationData
            Return DirectCast(MemberwiseClone(), MechanicalVentilationData)
        End Function
    End Class
End Namespace
