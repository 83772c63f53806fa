Imports Belderio.Units

Namespace Belderio.HeatLoss.ASHRAE.UnitLeakage
    ''' <summary>
    ''' Envelope tightness as effective leakage area per area of exposed envelope (ASHRAE
    ''' residential values: tight 0.7, average 1.4, loose 2.8 cm²/m²).
    ''' </summary>
    <Serializable()>
    Public Class UnitLeakageAreaItem
        Private ReadOnly m_Name As String
        Private ReadOnly m_UnitLeakageArea As Double

        Public Sub New(name As String, unitLeakageAreaCm2PerM2 As Double)
            m_Name = name
            m_UnitLeakageArea = unitLeakageAreaCm2PerM2
        End Sub

        ''' <summary>Name of the class.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>Effective leakage area per area of envelope, cm²/m².</summary>
        Public ReadOnly Property UnitLeakageArea As Double
            Get
                Return m_UnitLeakageArea
            End Get
        End Property

        ''' <summary>The classes offered.</summary>
        Public Shared ReadOnly Property Items As List(Of UnitLeakageAreaItem)
            Get
                Return New List(Of UnitLeakageAreaItem) From {
                    New UnitLeakageAreaItem("Tight", 0.7), New UnitLeakageAreaItem("Average", 1.4), New UnitLeakageAreaItem("Loose", 2.8)}
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return m_Name & " (" & m_UnitLeakageArea.ToString("0.0") & " cm²/m²)"
        End Function
    End Class
End Namespace

Namespace Belderio.HeatLoss.ASHRAE
    ''' <summary>
    ''' Air leakage by the ASHRAE effective leakage area model: Q = A_L·√(Cs·ΔT + Cw·U²), and its
    ''' load with mechanical ventilation.
    ''' </summary>
    Public NotInheritable Class ASHRAEInfiltration
        Private Sub New()
        End Sub

        ''' <summary>Design wind speed, m/s (15 mph).</summary>
        Public Const DesignWindSpeed As Double = 6.7
        ''' <summary>Leakage area a fireplace adds, cm².</summary>
        Public Const FireplaceLeakageArea As Double = 89
        ''' <summary>Storey height the stack height is counted in, m.</summary>
        Public Const StoreyHeight As Double = 2.5

        ''' <summary>
        ''' Air leaking in: leakage area = unit leakage × envelope area + fireplaces; the stack
        ''' coefficient 0.000145 (L/s)²/(cm⁴·K) per storey of stack height, the wind coefficient of
        ''' a suburban house 0.000246, 0.000321 and 0.000376 for one, two and three storeys.
        ''' </summary>
        Public Shared Function InfiltrationFlowRate(envelopeArea As Measure(Of UnitArea), tightness As UnitLeakage.UnitLeakageAreaItem, fireplaces As Integer, deltaT As Measure(Of UnitTemperatureDiff), stackHeight As Measure(Of UnitLength)) As Measure(Of UnitVolumetricFlowRate)
            If tightness Is Nothing Then Throw New ArgumentNullException(NameOf(tightness))
            Dim al = tightness.UnitLeakageArea * SI.M2(envelopeArea) + FireplaceLeakageArea * Math.Max(0, fireplaces)
            Dim storeys = Math.Max(1, SI.M(stackHeight) / StoreyHeight)
            Dim cs = 0.000145 * storeys
            Dim cw As Double
            If storeys <= 2 Then
                cw = 0.000246 + (0.000321 - 0.000246) * (storeys - 1)
            Else
                cw = 0.000321 + (0.000376 - 0.000321) * Math.Min(1, storeys - 2)
            End If
            Dim dt = Math.Max(0, SI.K(deltaT))
            Return (al * Math.Sqrt(cs * dt + cw * DesignWindSpeed ^ 2)) * UnitVolumetricFlowRate.Liters_Per_s
        End Function

        ''' <summary>
        ''' Load of the leakage with the mechanical ventilation: unbalanced flow combines with the
        ''' leakage as √(Q² + Qu²), balanced flow adds (the ventilator's at 1 − efficiency for the
        ''' sensible part). Sensible ρ·cp·Q·ΔT; latent of humidifying the air from outdoor
        ''' saturation to the indoor humidity, ρ·hfg·Q·ΔW.
        ''' </summary>
        Public Shared Function CalculateInfiltration(flow As Measure(Of UnitVolumetricFlowRate), ventilation As MechanicalVentilationData, roomTemp As Measure(Of UnitTemperature), indoorRelativeHumidity As Double, location As DesignLocation) As InfiltrationHeatLoss
            Dim q = SI.Ls(flow)
            Dim hrv, sup, ex, eff As Double
            If ventilation IsNot Nothing Then
                hrv = SI.Ls(ventilation.HRVCapacity)
                sup = SI.Ls(ventilation.OtherSuppliedAirFlow)
                ex = SI.Ls(ventilation.OtherExhaustAirFlow)
                eff = ventilation.EfficiencyFraction
            End If
            Dim combined = Math.Sqrt(q * q + (sup - ex) ^ 2)
            Dim balanced = Math.Min(sup, ex)
            Dim ti = SI.C(roomTemp), tOut = SI.C(location.OutdoorHeatingDesignTemp)
            Dim dt = Math.Max(0, ti - tOut)
            Dim sensibleFlow = (combined + balanced + hrv * (1 - eff)) / 1000
            Dim latentFlow = (combined + balanced + hrv) / 1000
            Dim wIn = HumidityRatio(ti, indoorRelativeHumidity)
            Dim wOut = HumidityRatio(tOut, 1.0)
            Return New InfiltrationHeatLoss With {
                .InfiltrationFlowRate = combined * UnitVolumetricFlowRate.Liters_Per_s,
                .SensibleHeatloss = SI.Power(HeatTransfer.AirHeatCapacitySI * sensibleFlow * dt),
                .LatentHeatloss = SI.Power(1.2 * HeatTransfer.LatentHeatSI * latentFlow * Math.Max(0, wIn - wOut))}
        End Function

        ''' <summary>Humidity ratio of air at a temperature (°C) and relative humidity (fraction), sea level.</summary>
        Public Shared Function HumidityRatio(celsius As Double, relativeHumidity As Double) As Double
            Dim ps = SnowMelting.ASHRAESnowMeltLocation.HumidityRatio(celsius)
            Dim pws = 101325 * ps / (0.622 + ps)
            Dim pw = Math.Max(0, Math.Min(1, relativeHumidity)) * pws
            Return 0.622 * pw / (101325 - pw)
        End Function
    End Class
End Namespace
