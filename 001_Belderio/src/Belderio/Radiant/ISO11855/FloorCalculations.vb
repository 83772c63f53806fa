Imports Belderio.Units

Namespace Belderio.Radiant.ISO11855

    ''' <summary>
    ''' Limits and constants of ISO 11855 for embedded surface heating and cooling.
    ''' </summary>
    Public NotInheritable Class ISO11855Functions

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Largest floor covering resistance the standard's floor method covers, 0.15 m²K/W.
        ''' </summary>
        Public Shared ReadOnly Property EmbeddedFloorCoveringRVLimit As Measure(Of UnitRValue)
            Get
                Return 0.15 * UnitRValue.RSI
            End Get
        End Property

        ''' <summary>
        ''' Total heat transfer coefficient between a heated floor and the room, 10.8 W/m²K
        ''' (the slope of the basic characteristic curve q = 8.92 Δθ^1.1 near its design point).
        ''' </summary>
        Public Const FloorHeatingSurfaceCoefficient As Double = 10.8

        ''' <summary>
        ''' Total heat transfer coefficient between a cooled floor and the room, 7 W/m²K.
        ''' </summary>
        Public Const FloorCoolingSurfaceCoefficient As Double = 7.0

        ''' <summary>
        ''' Conductivity of PEX tube walls, 0.35 W/m·K.
        ''' </summary>
        Public Const PexConductivity As Double = 0.35

        ''' <summary>
        ''' Conductivity of copper tube walls, 380 W/m·K.
        ''' </summary>
        Public Const CopperConductivity As Double = 380.0

    End Class

    ''' <summary>
    ''' The ISO 11855 panel calculations.
    ''' </summary>
    Public Class ISO11855PanelCalculations

        ''' <summary>
        ''' The system types of ISO 11855-2 the floor calculations tell apart.
        ''' </summary>
        Public Enum ISO1855CalculationMethod
            ''' <summary>Type A: tubes in a screed over insulation.</summary>
            Agrade = 0
            ''' <summary>Type E: tubes in a massive concrete slab (s/T ≥ 0.3 and d/T ≤ 0.2).</summary>
            Egrade = 1
            ''' <summary>The structure has no tubing layer the standard covers.</summary>
            NotApplicable = 2
        End Enum

        Private ReadOnly m_FloorCalculations As New FloorCalculations

        ''' <summary>
        ''' The floor calculations.
        ''' </summary>
        Public ReadOnly Property FloorCalculations As FloorCalculations
            Get
                Return m_FloorCalculations
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Equivalent heat transmission coefficient K_H (water to room, q = K_H Δθ) of embedded floor
    ''' systems by the thermal resistance method of ISO 11855-2: the tube wall
    ''' R_r = T ln(d_a/d_i) / (2π λ_r), the conduction layer around the tubes
    ''' R_x = T ln(T / (π d_a)) / (2π λ_E), the layers above the tube plane and the floor covering,
    ''' and the surface coefficient (10.8 W/m²K heating, 7 W/m²K cooling). T is the tube spacing.
    ''' </summary>
    Public Class FloorCalculations

#Region " Method "
        ''' <summary>
        ''' Type E when the tubes lie deep in the slab (depth over spacing at least 0.3, outer
        ''' diameter over spacing at most 0.2), type A otherwise; NotApplicable without a tubing
        ''' layer material.
        ''' </summary>
        Public Shared Function FloorCalculationMethod(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength)) As ISO11855PanelCalculations.ISO1855CalculationMethod
            Dim layer As TubingLayer = panelStructure.TubingLayer
            If layer Is Nothing OrElse layer.Material Is Nothing Then Return ISO11855PanelCalculations.ISO1855CalculationMethod.NotApplicable
            Dim t As Double = spacing.ConvertTo(UnitLength.Meters)
            Dim depth As Double = Math.Min(layer.TubeDepth.ConvertTo(UnitLength.Meters), (layer.Thickness - layer.TubeDepth).ConvertTo(UnitLength.Meters))
            If depth / t >= 0.3 AndAlso tubeType.SizeOD.ConvertTo(UnitLength.Meters) / t <= 0.2 Then Return ISO11855PanelCalculations.ISO1855CalculationMethod.Egrade
            Return ISO11855PanelCalculations.ISO1855CalculationMethod.Agrade
        End Function
#End Region

#Region " K_H "
        ''' <summary>
        ''' K_H of a heated floor.
        ''' </summary>
        Public Function KH_Heating(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength), ByVal rvCovering As Measure(Of UnitRValue)) As Measure(Of UnitUValue)
            Return KH_Heating_SumResistanceMethod(panelStructure, tubeType, spacing, rvCovering)
        End Function

        ''' <summary>
        ''' K_H of a cooled floor.
        ''' </summary>
        Public Function KH_Cooling(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength), ByVal rvCovering As Measure(Of UnitRValue)) As Measure(Of UnitUValue)
            Return KH_Cooling_ResistanceMethod(panelStructure, tubeType, spacing, rvCovering)
        End Function

        ''' <summary>
        ''' K_H of a heated floor as 1 / (R_r + R_x + R_above + R_covering + 1/10.8).
        ''' </summary>
        Public Function KH_Heating_SumResistanceMethod(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength), ByVal rvCovering As Measure(Of UnitRValue)) As Measure(Of UnitUValue)
            Dim r As Double = WaterToSurfaceResistance(panelStructure, tubeType, spacing, rvCovering).ConvertTo(UnitRValue.RSI)
            Return (1.0 / (r + 1.0 / ISO11855Functions.FloorHeatingSurfaceCoefficient)) * UnitUValue.W_per_m2_K
        End Function

        ''' <summary>
        ''' K_H of a cooled floor as 1 / (R_r + R_x + R_above + R_covering + 1/7).
        ''' </summary>
        Public Function KH_Cooling_ResistanceMethod(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength), ByVal rvCovering As Measure(Of UnitRValue)) As Measure(Of UnitUValue)
            Dim r As Double = WaterToSurfaceResistance(panelStructure, tubeType, spacing, rvCovering).ConvertTo(UnitRValue.RSI)
            Return (1.0 / (r + 1.0 / ISO11855Functions.FloorCoolingSurfaceCoefficient)) * UnitUValue.W_per_m2_K
        End Function

        ''' <summary>
        ''' K_H of a heated type A floor by the power product of ISO 11855-2 (EN 1264-2):
        ''' K_H = B a_B a_T^m_T a_u^m_u a_D^m_D with B = 6.7 W/m²K, the covering factor
        ''' a_B = (1/α + s_u0/λ_u0) / (1/α + s_u0/λ_E + R_λB) (α 10.8, s_u0 0.045 m, λ_u0 1 W/m·K),
        ''' m_T = 1 − T/0.075, m_u = 100 (0.045 − s_u), m_D = 250 (D − 0.020); a_T from the covering
        ''' resistance R_λB (covering and layers above the screed), a_u and a_D from the spacing
        ''' (bare-floor columns of the standard's tables, interpolated). s_u is the screed above the tube.
        ''' </summary>
        Public Function KH_Heating_PowerSeriesMethod(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength), ByVal rvCovering As Measure(Of UnitRValue)) As Measure(Of UnitUValue)
            Dim layer As TubingLayer = panelStructure.TubingLayer
            If layer Is Nothing OrElse layer.Material Is Nothing Then Throw New ArgumentException("The panel structure has no tubing layer material.", "panelStructure")
            Dim t As Double = Math.Min(Math.Max(spacing.ConvertTo(UnitLength.Meters), 0.05), 0.375)
            Dim d As Double = tubeType.SizeOD.ConvertTo(UnitLength.Meters)
            Dim su As Double = Math.Max(0.0, layer.TubeDepth.ConvertTo(UnitLength.Meters) - d / 2)
            Dim lambdaE As Double = layer.Material.Conductivity.ConvertTo(UnitThermalConductivity.k_SI)
            Dim rB As Double = panelStructure.RvAboveTubingLayer.ConvertTo(UnitRValue.RSI) + If(rvCovering Is Nothing, 0.0, rvCovering.ConvertTo(UnitRValue.RSI))
            Const alpha As Double = ISO11855Functions.FloorHeatingSurfaceCoefficient
            Dim aB As Double = (1 / alpha + 0.045 / 1.0) / (1 / alpha + 0.045 / lambdaE + rB)
            Dim aT As Double = Interpolate({0.0, 0.05, 0.1, 0.15}, {1.23, 1.188, 1.156, 1.134}, rB)
            Dim aU As Double = Interpolate(s_SpacingTable, {1.069, 1.066, 1.063, 1.057, 1.051, 1.048, 1.04, 1.03}, t)
            Dim aD As Double = Interpolate(s_SpacingTable, {1.013, 1.013, 1.012, 1.011, 1.009, 1.008, 1.006, 1.004}, t)
            Dim kh As Double = 6.7 * aB * aT ^ (1 - t / 0.075) * aU ^ (100 * (0.045 - su)) * aD ^ (250 * (d - 0.02))
            Return kh * UnitUValue.W_per_m2_K
        End Function

        ''' <summary>
        ''' K_H of a cooled type A floor: the power-product heating value with the heating surface
        ''' resistance 1/10.8 replaced by the cooling one 1/7.
        ''' </summary>
        Public Function KH_Cooling_PowerSeriesMethod(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength), ByVal rvCovering As Measure(Of UnitRValue)) As Measure(Of UnitUValue)
            Dim kh As Double = KH_Heating_PowerSeriesMethod(panelStructure, tubeType, spacing, rvCovering).ConvertTo(UnitUValue.W_per_m2_K)
            Dim r As Double = 1 / kh - 1 / ISO11855Functions.FloorHeatingSurfaceCoefficient + 1 / ISO11855Functions.FloorCoolingSurfaceCoefficient
            Return (1 / r) * UnitUValue.W_per_m2_K
        End Function

        Private Shared ReadOnly s_SpacingTable As Double() = {0.05, 0.075, 0.1, 0.15, 0.2, 0.225, 0.3, 0.375}

        Private Shared Function Interpolate(ByVal xs As Double(), ByVal ys As Double(), ByVal x As Double) As Double
            If x <= xs(0) Then Return ys(0)
            For i As Integer = 1 To xs.Length - 1
                If x <= xs(i) Then Return ys(i - 1) + (ys(i) - ys(i - 1)) * (x - xs(i - 1)) / (xs(i) - xs(i - 1))
            Next
            Return ys(ys.Length - 1)
        End Function

        ''' <summary>
        ''' Resistance per unit floor area from the water to the floor surface: tube wall, the
        ''' conduction layer around the tubes, the layers above the tube plane and the covering.
        ''' </summary>
        Public Shared Function WaterToSurfaceResistance(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal spacing As Measure(Of UnitLength), ByVal rvCovering As Measure(Of UnitRValue)) As Measure(Of UnitRValue)
            Dim layer As TubingLayer = panelStructure.TubingLayer
            If layer Is Nothing OrElse layer.Material Is Nothing Then Throw New ArgumentException("The panel structure has no tubing layer material.", "panelStructure")
            Dim t As Double = spacing.ConvertTo(UnitLength.Meters)
            If panelStructure.MaxSpacingForWaterTempCalculation IsNot Nothing Then t = Math.Min(t, panelStructure.MaxSpacingForWaterTempCalculation.ConvertTo(UnitLength.Meters))
            Dim da As Double = tubeType.SizeOD.ConvertTo(UnitLength.Meters)
            Dim di As Double = tubeType.SizeID.ConvertTo(UnitLength.Meters)
            If t <= 0 OrElse da <= 0 OrElse di <= 0 OrElse di > da Then Throw New ArgumentException("Spacing and tube diameters must be positive, the bore no larger than the tube.")
            Dim lambdaE As Double = layer.Material.Conductivity.ConvertTo(UnitThermalConductivity.k_SI)
            Dim lambdaR As Double = If(tubeType.TubeTypeFamily IsNot Nothing AndAlso tubeType.TubeTypeFamily.Material = TubeFamily.MaterialType.Copper, ISO11855Functions.CopperConductivity, ISO11855Functions.PexConductivity)
            Dim rr As Double = t * Math.Log(da / di) / (2 * Math.PI * lambdaR)
            Dim rx As Double = Math.Max(0.0, t * Math.Log(t / (Math.PI * da)) / (2 * Math.PI * lambdaE))
            Dim rAbove As Double = panelStructure.RvAboveTubingLayer.ConvertTo(UnitRValue.RSI)
            Dim rCover As Double = If(rvCovering Is Nothing, 0.0, rvCovering.ConvertTo(UnitRValue.RSI))
            Return (rr + rx + rAbove + rCover) * UnitRValue.RSI
        End Function
#End Region

#Region " Cooled floor surface "
        ''' <summary>
        ''' Mean surface temperature of a cooled floor taking unitLoad from the room: θi − q / 7.
        ''' </summary>
        Public Shared Function CalculateAverageSurfaceTempCoolingFloor(ByVal unitLoad As Measure(Of UnitPowerFlux), ByVal tempRoom As Measure(Of UnitTemperature)) As Measure(Of UnitTemperature)
            Dim dt As Double = unitLoad.ConvertTo(UnitPowerFlux.Watts_Per_m2) / ISO11855Functions.FloorCoolingSurfaceCoefficient
            Return tempRoom - dt * UnitTemperatureDiff.Kelvin
        End Function

        ''' <summary>
        ''' Cooling a floor at surfaceTemp gives the room: 7 (θi − θs), zero when the floor is not
        ''' colder than the room.
        ''' </summary>
        Public Shared Function CalculateMaxLoadCoolingFromAvgSurfaceTemp(ByVal surfaceTemp As Measure(Of UnitTemperature), ByVal tempRoom As Measure(Of UnitTemperature)) As Measure(Of UnitPowerFlux)
            Dim dt As Double = (tempRoom - surfaceTemp).ConvertTo(UnitTemperatureDiff.Kelvin)
            Return Math.Max(0.0, ISO11855Functions.FloorCoolingSurfaceCoefficient * dt) * UnitPowerFlux.Watts_Per_m2
        End Function
#End Region

    End Class

End Namespace
