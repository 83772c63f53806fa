Imports Belderio.Radiant.ISO11855
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' One circuit of a radiant floor seen as a heat exchanger between the water and the room:
    ''' the room takes K_H A ΔθH (ΔθH the log-mean water-to-room temperature difference), the back
    ''' takes the fraction Backloss_Fraction of what the water gives (plus Backloss_Fixed when
    ''' heating). Inputs and results of the panel calculators.
    ''' </summary>
    Public MustInherit Class PanelModelParams

        ''' <summary>Room temperature.</summary>
        Public Property Troom As Measure(Of UnitTemperature)

        ''' <summary>Supply (inlet) water temperature.</summary>
        Public Property Tin As Measure(Of UnitTemperature)

        ''' <summary>Return (outlet) water temperature.</summary>
        Public Property Tout As Measure(Of UnitTemperature)

        ''' <summary>Water temperature change along the circuit.</summary>
        Public Property DeltaT As Measure(Of UnitTemperatureDiff)

        ''' <summary>Water flow through the circuit.</summary>
        Public Property Flow As Measure(Of UnitVolumetricFlowRate)

        ''' <summary>The fluid.</summary>
        Public Property Fluid As Fluid = Fluid.Water

        ''' <summary>Heated or cooled floor area of the circuit.</summary>
        Public Property Area As Measure(Of UnitArea)

        ''' <summary>Equivalent heat transmission coefficient, water to room.</summary>
        Public Property KH As Measure(Of UnitUValue)

        ''' <summary>Part (0 to 1) of the water's heat that goes to the back of the panel.</summary>
        Public Property Backloss_Fraction As Double

        ''' <summary>Heat exchanged with the room.</summary>
        Public Property Qroom As Measure(Of UnitPower)

        ''' <summary>Heat exchanged through the back of the panel.</summary>
        Public Property Qback As Measure(Of UnitPower)

        ''' <summary>Heat the water exchanges: room and back together.</summary>
        Public ReadOnly Property Qtotal As Measure(Of UnitPower)
            Get
                If Qroom Is Nothing Then Return Nothing
                Return Qroom + If(Qback, UnitPower.Zero)
            End Get
        End Property

        ''' <summary>Mean floor surface temperature.</summary>
        Public Property SurfaceTemperature As Measure(Of UnitTemperature)

        ''' <summary>Heat exchanged with the room per unit area.</summary>
        Public ReadOnly Property Qroom_unit As Measure(Of UnitPowerFlux)
            Get
                If Qroom Is Nothing OrElse Area Is Nothing OrElse Area.RawValue = 0 Then Return UnitPowerFlux.Zero
                Return CType(Qroom / Area, Measure(Of UnitPowerFlux))
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A cooled circuit: the water warms from Tin towards the room.
    ''' </summary>
    Public Class PanelCoolingModelParams
        Inherits PanelModelParams
    End Class

    ''' <summary>
    ''' A heated circuit: the water cools from Tin towards the room. Without KH, K_H is worked out
    ''' from the panel structure, tube type, spacing and covering.
    ''' </summary>
    Public Class PanelHeatingModelParams
        Inherits PanelModelParams

        ''' <summary>Heat lost through the back of the panel whatever the water temperature.</summary>
        Public Property Backloss_Fixed As Measure(Of UnitPower)

        ''' <summary>Floor covering resistance.</summary>
        Public Property CoveringRV As Measure(Of UnitRValue)

        ''' <summary>Panel build-up.</summary>
        Public Property PanelStructure As RadiantPanelStructure

        ''' <summary>Tube spacing.</summary>
        Public Property Spacing As Measure(Of UnitLength)

        ''' <summary>Tube type.</summary>
        Public Property TubeType As TubeType

    End Class

    ''' <summary>
    ''' Solves a heated circuit (<see cref="PanelHeatingModelParams"/>).
    ''' </summary>
    Public NotInheritable Class PanelHeatingCalculator

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Temperature at which the fluid's density and specific heat are taken, 30 °C.
        ''' </summary>
        Public Shared ReadOnly Property FluidReferenceTemp As Measure(Of UnitTemperature)
            Get
                Return 30.0 * UnitTemperature.Celcius
            End Get
        End Property

        ''' <summary>
        ''' From Flow: the return temperature, ΔT, room and back heat and the surface temperature.
        ''' </summary>
        Public Shared Sub SolveTout_Q(ByVal p As PanelHeatingModelParams)
            Dim ka As Double = KA_W_per_K(p)
            Dim mcp As Double = PanelModel.CapacityRate(p)
            Dim tin As Double = p.Tin.ConvertTo(UnitTemperature.Celcius)
            Dim tr As Double = p.Troom.ConvertTo(UnitTemperature.Celcius)
            Dim fixedLoss As Double = If(p.Backloss_Fixed Is Nothing, 0.0, p.Backloss_Fixed.ConvertTo(UnitPower.Watts))
            Dim tout As Double
            If tin <= tr OrElse mcp * (tin - tr) <= fixedLoss Then
                tout = Math.Min(tin, tr)
            Else
                ' Water heat mcp (Tin − Tout) equals room heat over (1 − b) plus the fixed loss;
                ' the left falls and the right rises with Tout, so bisect between room and supply.
                Dim lo As Double = tr, hi As Double = tin
                For i As Integer = 1 To 100
                    Dim mid As Double = (lo + hi) / 2
                    Dim given As Double = mcp * (tin - mid)
                    Dim taken As Double = ka * PanelModel.LogMeanDifference(tin - tr, mid - tr) / (1 - p.Backloss_Fraction) + fixedLoss
                    If given > taken Then lo = mid Else hi = mid
                Next
                tout = (lo + hi) / 2
            End If
            Dim qRoom As Double = ka * PanelModel.LogMeanDifference(tin - tr, tout - tr)
            p.Tout = tout * UnitTemperature.Celcius
            p.DeltaT = (tin - tout) * UnitTemperatureDiff.Kelvin
            p.Qroom = qRoom * UnitPower.Watts
            p.Qback = Math.Max(0.0, mcp * (tin - tout) - qRoom) * UnitPower.Watts
            SetSurface(p)
        End Sub

        ''' <summary>
        ''' From Tout: the flow, ΔT, room and back heat and the surface temperature.
        ''' </summary>
        Public Shared Sub SolveFlow_Tout(ByVal p As PanelHeatingModelParams)
            Dim tin As Double = p.Tin.ConvertTo(UnitTemperature.Celcius)
            Dim tout As Double = p.Tout.ConvertTo(UnitTemperature.Celcius)
            Dim tr As Double = p.Troom.ConvertTo(UnitTemperature.Celcius)
            If Not (tin > tout AndAlso tout > tr) Then Throw New ArgumentException("A heated circuit needs Tin > Tout > Troom.")
            Dim fixedLoss As Double = If(p.Backloss_Fixed Is Nothing, 0.0, p.Backloss_Fixed.ConvertTo(UnitPower.Watts))
            Dim qRoom As Double = KA_W_per_K(p) * PanelModel.LogMeanDifference(tin - tr, tout - tr)
            Dim qWater As Double = qRoom / (1 - p.Backloss_Fraction) + fixedLoss
            p.Flow = PanelModel.FlowFor(p, qWater, tin - tout)
            p.DeltaT = (tin - tout) * UnitTemperatureDiff.Kelvin
            p.Qroom = qRoom * UnitPower.Watts
            p.Qback = (qWater - qRoom) * UnitPower.Watts
            SetSurface(p)
        End Sub

        Private Shared Function KA_W_per_K(ByVal p As PanelHeatingModelParams) As Double
            If p.KH Is Nothing Then p.KH = New FloorCalculations().KH_Heating(p.PanelStructure, p.TubeType, p.Spacing, p.CoveringRV)
            Return p.KH.ConvertTo(UnitUValue.W_per_m2_K) * p.Area.ConvertTo(UnitArea.Meters2)
        End Function

        Private Shared Sub SetSurface(ByVal p As PanelHeatingModelParams)
            p.SurfaceTemperature = New PanelTempsCalculation().TempSurfacePanel(p.Qroom_unit, p.Troom)
        End Sub

    End Class

    ''' <summary>
    ''' Solves a cooled circuit (<see cref="PanelCoolingModelParams"/>); the floor surface follows
    ''' q = 7 (θi − θs).
    ''' </summary>
    Public NotInheritable Class PanelCoolingCalculator

        Private Sub New()
        End Sub

        ''' <summary>
        ''' From Flow: Tout = θi − (θi − Tin) exp(−K_H A / ((1 − b) m cp)), and the heat.
        ''' </summary>
        Public Shared Sub SolveTout_Q(ByVal p As PanelCoolingModelParams)
            Dim tin As Double = p.Tin.ConvertTo(UnitTemperature.Celcius)
            Dim tr As Double = p.Troom.ConvertTo(UnitTemperature.Celcius)
            Dim mcp As Double = PanelModel.CapacityRate(p)
            Dim ntu As Double = KA(p) / ((1 - p.Backloss_Fraction) * mcp)
            Dim tout As Double = tr - (tr - tin) * Math.Exp(-ntu)
            p.Tout = tout * UnitTemperature.Celcius
            SetHeat(p, tin, tout, tr)
        End Sub

        ''' <summary>
        ''' From Tout: the flow that warms the water from Tin to Tout, and the heat.
        ''' </summary>
        Public Shared Sub SolveFlow_Tout(ByVal p As PanelCoolingModelParams)
            Dim tin As Double = p.Tin.ConvertTo(UnitTemperature.Celcius)
            Dim tout As Double = p.Tout.ConvertTo(UnitTemperature.Celcius)
            Dim tr As Double = p.Troom.ConvertTo(UnitTemperature.Celcius)
            If Not (tin < tout AndAlso tout < tr) Then Throw New ArgumentException("A cooled circuit needs Tin < Tout < Troom.")
            SetHeat(p, tin, tout, tr)
            p.Flow = PanelModel.FlowFor(p, p.Qroom.ConvertTo(UnitPower.Watts) / (1 - p.Backloss_Fraction), tout - tin)
        End Sub

        ''' <summary>
        ''' The same as SolveFlow_Tout: Tout is given by the design ΔT.
        ''' </summary>
        Public Shared Sub SolveFlow_Q_DeltaT(ByVal p As PanelCoolingModelParams)
            SolveFlow_Tout(p)
        End Sub

        ''' <summary>
        ''' The same as SolveFlow_Tout: the heat and flow for the given Tout.
        ''' </summary>
        Public Shared Sub SolveQ_Flow(ByVal p As PanelCoolingModelParams)
            SolveFlow_Tout(p)
        End Sub

        ''' <summary>
        ''' From Qroom: the return temperature and flow that take Qroom from the room. Qroom is
        ''' capped just below K_H A (θi − Tin), which only an endless flow could reach.
        ''' </summary>
        Public Shared Sub SolveToutFlow(ByVal p As PanelCoolingModelParams)
            Dim tin As Double = p.Tin.ConvertTo(UnitTemperature.Celcius)
            Dim tr As Double = p.Troom.ConvertTo(UnitTemperature.Celcius)
            If tin >= tr Then Throw New ArgumentException("A cooled circuit needs Tin < Troom.")
            Dim kaValue As Double = KA(p)
            Dim q As Double = Math.Min(p.Qroom.ConvertTo(UnitPower.Watts), 0.999 * kaValue * (tr - tin))
            ' Room heat K_H A ΔθH falls as Tout rises from Tin to the room temperature.
            Dim lo As Double = tin, hi As Double = tr
            For i As Integer = 1 To 100
                Dim mid As Double = (lo + hi) / 2
                If kaValue * PanelModel.LogMeanDifference(tr - tin, tr - mid) > q Then lo = mid Else hi = mid
            Next
            p.Tout = ((lo + hi) / 2) * UnitTemperature.Celcius
            SolveFlow_Tout(p)
        End Sub

        Private Shared Function KA(ByVal p As PanelCoolingModelParams) As Double
            Return p.KH.ConvertTo(UnitUValue.W_per_m2_K) * p.Area.ConvertTo(UnitArea.Meters2)
        End Function

        Private Shared Sub SetHeat(ByVal p As PanelCoolingModelParams, ByVal tin As Double, ByVal tout As Double, ByVal tr As Double)
            Dim qRoom As Double = KA(p) * PanelModel.LogMeanDifference(tr - tin, tr - tout)
            p.Qroom = qRoom * UnitPower.Watts
            p.Qback = (qRoom * p.Backloss_Fraction / (1 - p.Backloss_Fraction)) * UnitPower.Watts
            p.DeltaT = (tout - tin) * UnitTemperatureDiff.Kelvin
            p.SurfaceTemperature = FloorCalculations.CalculateAverageSurfaceTempCoolingFloor(p.Qroom_unit, p.Troom)
        End Sub

    End Class

    ''' <summary>
    ''' Shared pieces of the circuit model.
    ''' </summary>
    Friend NotInheritable Class PanelModel

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Log-mean of two temperature differences of the same sign (their mean when equal, zero
        ''' when one is zero).
        ''' </summary>
        Friend Shared Function LogMeanDifference(ByVal dt1 As Double, ByVal dt2 As Double) As Double
            If dt1 * dt2 <= 0 Then Return 0
            If Math.Abs(dt1 - dt2) < 0.000000001 * Math.Abs(dt1) Then Return dt1
            Return (dt1 - dt2) / Math.Log(dt1 / dt2)
        End Function

        ''' <summary>
        ''' Mass flow times specific heat (W/K) of the flow, properties at the reference temperature.
        ''' </summary>
        Friend Shared Function CapacityRate(ByVal p As PanelModelParams) As Double
            Dim t As Measure(Of UnitTemperature) = PanelHeatingCalculator.FluidReferenceTemp
            Dim q As Double = p.Flow.ConvertTo(UnitVolumetricFlowRate.Liters_Per_s) / 1000.0
            If q <= 0 Then Throw New ArgumentException("The flow must be positive.")
            Return q * p.Fluid.Density(t).ConvertTo(UnitDensity.Kg_meter3) * p.Fluid.HeatCapacity(t).ConvertTo(UnitSpecificHeat.J_per_kg_K)
        End Function

        ''' <summary>
        ''' Flow that carries heatW watts with a water temperature change of deltaT kelvin.
        ''' </summary>
        Friend Shared Function FlowFor(ByVal p As PanelModelParams, ByVal heatW As Double, ByVal deltaT As Double) As Measure(Of UnitVolumetricFlowRate)
            Dim t As Measure(Of UnitTemperature) = PanelHeatingCalculator.FluidReferenceTemp
            Dim rhoCp As Double = p.Fluid.Density(t).ConvertTo(UnitDensity.Kg_meter3) * p.Fluid.HeatCapacity(t).ConvertTo(UnitSpecificHeat.J_per_kg_K)
            Return (heatW / (rhoCp * deltaT) * 1000.0) * UnitVolumetricFlowRate.Liters_Per_s
        End Function

    End Class

End Namespace
