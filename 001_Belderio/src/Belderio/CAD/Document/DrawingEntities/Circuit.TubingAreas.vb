Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' The circuit's tubing areas (its tube in each room or snow melt area) and what follows from
    ' them: the area it covers, its spacing, the water temperatures it needs and its outputs.
    Partial Public Class Circuit

        Private m_TubingAreas As RadiantTubingAreaCollection

#Region "Tubing areas"
        ''' <summary>The circuit's tube in each area it heats, as the tubing area calculation last made them (saved with the project).</summary>
        Public ReadOnly Property TubingAreas As RadiantTubingAreaCollection
            Get
                If m_TubingAreas Is Nothing Then m_TubingAreas = New RadiantTubingAreaCollection
                Return m_TubingAreas
            End Get
        End Property

        ''' <summary>The floor area the circuit's tube covers: the sum of its tubing areas.</summary>
        Public ReadOnly Property TotalAreaCovered As Measure(Of UnitArea)
            Get
                Return TubingAreas.TotalArea
            End Get
        End Property

        ''' <summary>The circuit's mean tube spacing: the area covered over the tube length in it; Nothing without tubing areas.</summary>
        Public ReadOnly Property AverageSpacing As Measure(Of UnitLength)
            Get
                Return TubingAreas.TubeSpacingAverage
            End Get
        End Property
#End Region

#Region "Water temperatures needed"
        ''' <summary>The mean water temperature the circuit needs in heating: the highest its tubing areas need (Nothing when none is worked out).</summary>
        Public ReadOnly Property Heating_AverageWaterTempRequired As Measure(Of UnitTemperature)
            Get
                Return TubingAreas.Heating_MaxRequiredAverageTemp
            End Get
        End Property

        ''' <summary>
        ''' The supply temperature the circuit needs in heating: the mean water temperature it needs
        ''' plus half its design drop, at least 75 °F and at least the warmest room it runs through
        ''' plus the design drop (so the water leaves above room temperature). Nothing when no mean
        ''' temperature is worked out.
        ''' </summary>
        Public Overridable ReadOnly Property Heating_SupplyTempRequired As Measure(Of UnitTemperature)
            Get
                Dim average = Heating_AverageWaterTempRequired
                If Not TubingAreas.Any(Function(a) a.Heating_TemperatureAverageRequired IsNot Nothing) Then Return Nothing
                Dim required As Measure(Of UnitTemperature) = average + Heating_DesignDeltaT / 2
                Dim floor As Measure(Of UnitTemperature) = 75 * UnitTemperature.Fahernheit
                If required < floor Then required = floor
                Dim warmest = TubingAreas.MaxRoomTemperature()
                If warmest IsNot Nothing AndAlso required < warmest + Heating_DesignDeltaT Then required = warmest + Heating_DesignDeltaT
                Return required
            End Get
        End Property

        ''' <summary>The lowest temperature the water can leave at in heating: the warmest room the circuit runs through.</summary>
        Public ReadOnly Property Heating_LowestAvailableTout As Measure(Of UnitTemperature)
            Get
                Return TubingAreas.MaxRoomTemperature()
            End Get
        End Property

        ''' <summary>The supply temperature the circuit needs in cooling: the lowest its tubing areas need (Nothing when none is worked out).</summary>
        Public Overridable ReadOnly Property Cooling_SupplyTempRequired As Measure(Of UnitTemperature)
            Get
                Dim result As Measure(Of UnitTemperature) = Nothing
                For Each a In TubingAreas
                    Dim t = a.Cooling_SupplyTempRequired
                    If t IsNot Nothing AndAlso (result Is Nothing OrElse t < result) Then result = t
                Next
                Return result
            End Get
        End Property
#End Region

#Region "Outputs"
        ''' <summary>
        ''' The heat the circuit gives towards its design load in heating: its areas' actual output,
        ''' no more than they need, plus their back loss.
        ''' </summary>
        Public ReadOnly Property Heating_TotalActualDesignPower As Measure(Of UnitPower)
            Get
                Return Measure(Of UnitPower).Min(TubingAreas.Heating_TotalActualOutput, TubingAreas.Heating_TotalRequiredOutput) + TubingAreas.Heating_TotalBackloss
            End Get
        End Property

        ''' <summary>The heat the circuit can give at its design water temperatures: its areas' whole actual output plus their back loss.</summary>
        Public ReadOnly Property Heating_capacity As Measure(Of UnitPower)
            Get
                Return TubingAreas.Heating_TotalActualOutput + TubingAreas.Heating_TotalBackloss
            End Get
        End Property

        ''' <summary>
        ''' The heat the circuit takes away towards its design load in cooling: its areas' actual
        ''' output, no more than they need, plus their back gain. Nothing when the circuit does not cool.
        ''' </summary>
        Public ReadOnly Property Cooling_TotalActualDesignPower As Measure(Of UnitPower)
            Get
                If Not IsRadiantCooling Then Return Nothing
                Return Measure(Of UnitPower).Min(TubingAreas.Cooling_TotalActualOutput, TubingAreas.Cooling_TotalRequiredOutput) + TubingAreas.Cooling_TotalBackloss
            End Get
        End Property

        ''' <summary>The heat the circuit can take away at its design water temperatures: its areas' whole actual output plus their back gain; Nothing when it does not cool.</summary>
        Public ReadOnly Property Cooling_Capacity As Measure(Of UnitPower)
            Get
                If Not IsRadiantCooling Then Return Nothing
                Return TubingAreas.Cooling_TotalActualOutput + TubingAreas.Cooling_TotalBackloss
            End Get
        End Property
#End Region

    End Class

End Namespace
