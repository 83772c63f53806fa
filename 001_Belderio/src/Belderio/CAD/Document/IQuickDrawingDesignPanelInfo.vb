Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The quick design of a drawn area (a room, a snow melt area): its circuits worked out from
    ''' its area, spacing and leader length instead of being drawn, and the results the quick design
    ''' calculations store on it.
    ''' </summary>
    Public Interface IQuickDrawingDesignPanelInfo

        ''' <summary>The floor area the circuits may cover.</summary>
        ReadOnly Property AvailableCircuitArea As Measure(Of UnitArea)

        ''' <summary>The tube spacing.</summary>
        Property Spacing As Measure(Of UnitLength)

        ''' <summary>Sets a single spacing, dropping any multi-spacing.</summary>
        Sub ResetSpacing(ByVal spacing As Measure(Of UnitLength))

        ''' <summary>The spacings of an area laid at more than one spacing, or Nothing.</summary>
        Property MultiSpacing As Radiant.MultipleSpacingSettings

        ''' <summary>The run from the manifold to the area, counted twice on each circuit.</summary>
        ReadOnly Property LeaderLength As Measure(Of UnitLength)

        ''' <summary>The number of circuits the tube is split into.</summary>
        ReadOnly Property NumCircuits As Integer

        ''' <summary>The tube length of each circuit, leaders included.</summary>
        ReadOnly Property CircuitLength As Measure(Of UnitLength)

        ''' <summary>The tube (its ID).</summary>
        Property TubeTypeID As String

        ''' <summary>The flow through all the area's circuits, as worked out.</summary>
        Property TotalFlowRate As Measure(Of UnitVolumetricFlowRate)

        ''' <summary>The heating temperature drop, as worked out.</summary>
        Property Heating_ActualDeltaT As Measure(Of UnitTemperatureDiff)

        ''' <summary>The cooling temperature rise, as worked out.</summary>
        Property Cooling_ActualDeltaT As Measure(Of UnitTemperatureDiff)

        ''' <summary>The largest head loss of the area's circuits, as worked out.</summary>
        Property MaxCircuitHeadloss As Measure(Of UnitPressure)

        ''' <summary>The heat the water delivers to the area's panel.</summary>
        ReadOnly Property Heating_TotalRadiantLoad As Measure(Of UnitPower)

        ''' <summary>The manifold the quick design gives the area's circuits, or Nothing.</summary>
        ReadOnly Property Manifold As DrawingEntities.Manifold

        ''' <summary>The area of the panel the circuits share.</summary>
        ReadOnly Property PanelArea As Measure(Of UnitArea)

        ''' <summary>The zone the area's circuits belong to, or Nothing.</summary>
        ReadOnly Property Zone As Zone

        ''' <summary>The supply water temperature the area needs for heating, or Nothing.</summary>
        ReadOnly Property Heating_RequiredSupplyTemp As Measure(Of UnitTemperature)

        ''' <summary>The supply water temperature the area needs for cooling, or Nothing.</summary>
        ReadOnly Property Cooling_RequiredSupplyTemp As Measure(Of UnitTemperature)

        ''' <summary>The heat the water takes from the area's panel in cooling.</summary>
        ReadOnly Property Cooling_TotalRadiantLoad As Measure(Of UnitPower)

        ''' <summary>The name the area is listed under.</summary>
        ReadOnly Property Name As String

        ''' <summary>The heating supply water temperature the area needs (the same as Heating_RequiredSupplyTemp).</summary>
        ReadOnly Property Heating_RequiredWaterTemp As Measure(Of UnitTemperature)

        ''' <summary>The cooling supply water temperature the area needs (the same as Cooling_RequiredSupplyTemp).</summary>
        ReadOnly Property Cooling_RequiredWaterTemp As Measure(Of UnitTemperature)

    End Interface

End Namespace
