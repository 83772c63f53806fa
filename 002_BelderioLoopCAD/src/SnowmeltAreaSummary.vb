' Captures a fixed snapshot of a snowmelt area's results for display or reporting. Two
' constructors fill the same read-only properties, one from a drawn SnowMeltArea and one from a
' QuickSnowMeltArea. The drawn area is read through its radiant panel, tubing areas and circuit
' segments. The quick area is read through its single floor heating panel, and fields it has no
' data for are filled with zero or "N/A". Because the properties are ReadOnly auto-properties,
' they can only be set in these constructors, so later changes to the source area are not
' reflected.
Imports Belderio.CAD

Public Class SnowmeltAreaSummary
    ''' <summary>
    ''' Takes the values from the drawn snowmelt area and from its panel, tubing areas and unique
    ''' circuits.
    ''' </summary>
    Sub New(snowmelt As Document.DrawingEntities.SnowMeltArea)
        With snowmelt
            Me.TotalHeatLoad = .TotalLoad
            Me.TotalArea = .Area
            Me.HeatedArea = .RadiantPanel.TubingAreas.TotalArea
            Me.Construction = .RadiantPanel.RadiantPanel.PanelStructure.Name
            ' CType fails with InvalidCastException when the tubing layer is not a
            ' BuildingLayerMaterial, so a panel structure whose tubing layer is of another type
            ' cannot be summarised here.
            Me.SlabDepth = CType(.RadiantPanel.RadiantPanel.PanelStructure.TubingLayer, HeatLoss.BuildingLayerMaterial).Thickness
            Me.CharacteristicLength = .CharacteristicLength
            Me.WindVelocityMult = .WindspeedMultiplier
            Me.SnowFreeAreaRatio = EnumHelper.EnumHelper.GetDescription(.SnowFreeRatio)
            Me.Confidence = EnumHelper.EnumHelper.GetDescription(.Confidence)
            ' Joins the display text of each distinct tube type with commas. For example, types X
            ' and Y give "textX,textY". A comma is added only when both the incoming type ID and
            ' the text built so far are non-empty.
            Dim tubing As String = ""
            For Each s As String In .RadiantPanel.CircuitSegments.HeatingSegments.GetUniqueCircuits.UniqueTubeTypes
                If s <> String.Empty AndAlso tubing <> String.Empty Then tubing = tubing & ","
                tubing = tubing & LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(s).Text
            Next
            Me.Tubing = tubing
            Me.TotalCircuits = .RadiantPanel.TubingAreas.PrimaryHeatingAreas.Circuits.Count
            Dim circs As Document.CircuitsCollection = .RadiantPanel.CircuitSegments.HeatingSegments.GetUniqueCircuits
            ' This guard prevents a division by zero when the area has no heating circuits; in
            ' that case the average is shown as zero length.
            If circs.Count > 0 Then
                Me.AvgCircuitLength = circs.TotalLength / circs.Count
            Else
                Me.AvgCircuitLength = Units.UnitLength.Zero
            End If
            Me.TotalLength = .RadiantPanel.TubingAreas.TotalTubingLength
            Me.AvgTubeSpacing = .RadiantPanel.TubingAreas.TubeSpacingAverage
            ' Supply temperature is the highest required average water temperature plus half the
            ' panel's heating delta-T. For example, an average of 100 with a delta-T of 20 gives
            ' 100 + 20 / 2 = 110.
            Me.SuppyWaterTemp = .RadiantPanel.TubingAreas.Heating_MaxRequiredAverageTemp + .RadiantPanel.RadiantPanel.Heating_DeltaT / 2
            Me.FlowRate = .SnowMeltPanel.TotalFlowRate
            Me.HeadLoss = .SnowMeltPanel.MaxHeadLoss
            Me.DesignLoad = .SnowMeltLoad
            Me.DownwardLoss = .Backloss
            ' Reads snowmelt.UnitLoad, which is the same object as .UnitLoad, so the design load
            ' and total load per area take the same value.
            Me.DesignLoadPerSquareFoot = snowmelt.UnitLoad
            Me.DownwardLossPerSquareFoot = .UnitBackloss
            Me.TotalHeatLoadPerSquareFoot = .UnitLoad


        End With
    End Sub
    ''' <summary>
    ''' A quick area has one floor heating panel, so circuit count, circuit length, spacing and
    ''' supply temperature are copied straight from it instead of being derived from segments.
    ''' </summary>
    Sub New(snowmelt As Document.QuickSnowMeltArea)
        With snowmelt
            Me.TotalHeatLoad = .FloorHeatingPanel.TotalRadiantLoad
            Me.TotalArea = .Area
            ' The whole area is treated as heated, so there is no separate tubing-area total.
            Me.HeatedArea = .Area
            Me.Construction = .FloorHeatingPanel.RadiantPanel.PanelStructure.Name
            Me.SlabDepth = CType(.FloorHeatingPanel.RadiantPanel.PanelStructure.TubingLayer, HeatLoss.BuildingLayerMaterial).Thickness
            Me.CharacteristicLength = Units.UnitLength.Zero
            ' WindVelocityMult is a String, so this 0 is stored as its text form.
            Me.WindVelocityMult = 0
            Me.SnowFreeAreaRatio = "N/A"
            Me.Confidence = "N/A"
            Me.Tubing = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(snowmelt.FloorHeatingPanel.TubeTypeID).Text
            Me.TotalCircuits = .FloorHeatingPanel.NumCircuits
            Me.AvgCircuitLength = .FloorHeatingPanel.CircuitLength
            Me.TotalLength = .FloorHeatingPanel.TotalTubingLength
            Me.AvgTubeSpacing = .FloorHeatingPanel.Spacing
            Me.SuppyWaterTemp = .FloorHeatingPanel.RequiredSupplyWaterTemp
            Me.FlowRate = .FloorHeatingPanel.TotalFlowRate
            Me.HeadLoss = snowmelt.FloorHeatingPanel.MaxHeadLossIncludingManifold
            Me.DesignLoad = snowmelt.SnowMeltLoad
            Me.DownwardLoss = .FloorHeatingPanel.BackLoss
            Me.DesignLoadPerSquareFoot = snowmelt.FloorHeatingPanel.RequiredUnitPanelOutput
            ' The per-area figures are the panel's totals divided by the snowmelt area, giving
            ' them the unit of power per area.
            Me.DownwardLossPerSquareFoot = snowmelt.FloorHeatingPanel.BackLoss / snowmelt.Area
            Me.TotalHeatLoadPerSquareFoot = snowmelt.FloorHeatingPanel.TotalRadiantLoad / snowmelt.Area
        End With
    End Sub
    Public ReadOnly Property TotalArea As Units.Measure(Of Units.UnitArea)
    Public ReadOnly Property HeatedArea As Units.Measure(Of Units.UnitArea)
    Public ReadOnly Property Construction As String
    Public ReadOnly Property SlabDepth As Units.Measure(Of Units.UnitLength)
    Public ReadOnly Property CharacteristicLength As Units.Measure(Of Units.UnitLength)
    Public ReadOnly Property WindVelocityMult As String
    Public ReadOnly Property Confidence As String
    Public ReadOnly Property SnowFreeAreaRatio As String
    Public ReadOnly Property Tubing As String
    Public ReadOnly Property TotalCircuits As String
    Public ReadOnly Property AvgCircuitLength As Units.Measure(Of Units.UnitLength)
    Public ReadOnly Property TotalLength As Units.Measure(Of Units.UnitLength)
    Public ReadOnly Property AvgTubeSpacing As Units.Measure(Of Units.UnitLength)
    Public ReadOnly Property SuppyWaterTemp As Units.Measure(Of Units.UnitTemperature)
    Public ReadOnly Property FlowRate As Units.Measure(Of Units.UnitVolumetricFlowRate)
    Public ReadOnly Property HeadLoss As Units.Measure(Of Units.UnitPressure)
    Public ReadOnly Property DesignLoad As Units.Measure(Of Units.UnitPower)
    Public ReadOnly Property DownwardLoss As Units.Measure(Of Units.UnitPower)
    Public ReadOnly Property TotalHeatLoad As Units.Measure(Of Units.UnitPower)
    Public ReadOnly Property DesignLoadPerSquareFoot As Units.Measure(Of Units.UnitPowerFlux)
    Public ReadOnly Property DownwardLossPerSquareFoot As Units.Measure(Of Units.UnitPowerFlux)
    Public ReadOnly Property TotalHeatLoadPerSquareFoot As Units.Measure(Of Units.UnitPowerFlux)
End Class
