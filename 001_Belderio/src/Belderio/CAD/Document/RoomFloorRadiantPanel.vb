Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The radiant panel of an area's floor (a room's, a snow melt area's): the panel chosen, the
    ''' tubing areas found in it, and the values the radiant design works out for it (outputs,
    ''' surface and water temperatures, back losses). The totals follow from the unit values and the
    ''' heated area: output = unit output x heated area; total back loss = exterior + interior.
    ''' </summary>
    <Serializable()>
    Public Class RoomFloorRadiantPanel

        Private ReadOnly m_Owner As Object
        Private m_RadiantPanel As New Radiant.RadiantPanel
        Private m_RadiantTubingAreas As RadiantTubingAreaCollection

        ''' <summary>Makes the floor panel of the given area.</summary>
        Public Sub New(ByVal area As IRadiantArea)
            m_Owner = area
        End Sub

        ''' <summary>Makes the floor panel of a quick design area.</summary>
        Public Sub New(ByVal area As QuickDesignAreaBase)
            m_Owner = area
        End Sub

#Region "Panel"
        ''' <summary>The drawn area the panel is the floor of, or Nothing for a quick design area's panel.</summary>
        Public ReadOnly Property Area As IRadiantArea
            Get
                Return TryCast(m_Owner, IRadiantArea)
            End Get
        End Property

        ' The floor area of the owner, drawn or typed in.
        Private ReadOnly Property OwnerArea As Measure(Of UnitArea)
            Get
                If TypeOf m_Owner Is IRadiantArea Then Return DirectCast(m_Owner, IRadiantArea).Area
                If TypeOf m_Owner Is QuickDesignAreaBase Then Return DirectCast(m_Owner, QuickDesignAreaBase).Area
                Return UnitArea.Zero
            End Get
        End Property

        ''' <summary>The panel chosen: its structure, tube and spacing settings.</summary>
        Public Overrides Property RadiantPanel As Radiant.RadiantPanel
            Get
                Return m_RadiantPanel
            End Get
            Set(value As Radiant.RadiantPanel)
                m_RadiantPanel = value
            End Set
        End Property

        ''' <summary>The tubing areas found in the panel.</summary>
        Public Property RadiantTubingAreas As RadiantTubingAreaCollection
            Get
                If m_RadiantTubingAreas Is Nothing Then m_RadiantTubingAreas = New RadiantTubingAreaCollection
                Return m_RadiantTubingAreas
            End Get
            Set(value As RadiantTubingAreaCollection)
                m_RadiantTubingAreas = value
            End Set
        End Property

        ''' <summary>
        ''' The tube actually used (its ID): the one set (quick design), else that of the first circuit
        ''' through the panel's tubing areas, else the panel's.
        ''' </summary>
        Public Property ActualTubeTypeID As String
            Get
                If Not String.IsNullOrEmpty(m_ActualTubeTypeID) Then Return m_ActualTubeTypeID
                Dim circuit = RadiantTubingAreas.Cast(Of RadiantTubingArea)().Select(Function(a) a.Circuit).FirstOrDefault(Function(c) c IsNot Nothing)
                If circuit IsNot Nothing Then Return circuit.TubeTypeID
                Return If(m_RadiantPanel Is Nothing, "", m_RadiantPanel.TubeTypeID)
            End Get
            Set(value As String)
                m_ActualTubeTypeID = value
            End Set
        End Property
        Private m_ActualTubeTypeID As String = ""

        ''' <summary>The area that exchanges heat, as worked out (Nothing until then).</summary>
        Public Property ActiveHeatTransferArea As Measure(Of UnitArea)

        ''' <summary>The heated floor area: the worked-out heat transfer area, else the tubing areas', else the estimate.</summary>
        Public ReadOnly Property HeatedArea As Measure(Of UnitArea)
            Get
                If ActiveHeatTransferArea IsNot Nothing Then Return ActiveHeatTransferArea
                If RadiantTubingAreas.Count > 0 Then Return ActualHeatedArea
                Return EstimatedHeatedArea()
            End Get
        End Property

        ''' <summary>The mean tube spacing, as worked out.</summary>
        Public Property TubeSpacing_Average As Measure(Of UnitLength)

        ''' <summary>
        ''' The mean tube spacing: TubeSpacing_Average once worked out, else the tubing areas' mean,
        ''' else (before circuits are laid) the spacing the panel lays them at: its default spacing
        ''' (its reset spacing when it has none).
        ''' </summary>
        Public ReadOnly Property TubeSpacingAverage As Measure(Of UnitLength)
            Get
                If TubeSpacing_Average IsNot Nothing Then Return TubeSpacing_Average
                If RadiantTubingAreas.TubeSpacingAverage IsNot Nothing Then Return RadiantTubingAreas.TubeSpacingAverage
                Return If(m_RadiantPanel Is Nothing, Nothing, If(m_RadiantPanel.DefaultSpacing, m_RadiantPanel.GetResetSpacing()))
            End Get
        End Property

        ''' <summary>Grid points found heated in the last coverage check (world coordinates).</summary>
        Public Property CachedHeatedGridPoints As New PointCollection

        ''' <summary>Grid points found unheated in the last coverage check (world coordinates).</summary>
        Public Property CachedUnheatedGridPoints As New PointCollection

        ''' <summary>The pieces of circuits that lie in the panel's area, as last worked out.</summary>
        Public Property CircuitSegments As CircuitSegmentCollection
            Get
                If m_CircuitSegments Is Nothing Then m_CircuitSegments = New CircuitSegmentCollection
                Return m_CircuitSegments
            End Get
            Set(value As CircuitSegmentCollection)
                m_CircuitSegments = value
            End Set
        End Property
        Private m_CircuitSegments As CircuitSegmentCollection
#End Region

#Region "Heating"
        ''' <summary>The heat output per floor area the area needs.</summary>
        Public Property Heating_RequiredUnitPanelOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The heat output per floor area the quick design gives.</summary>
        Public Property Heating_QDActualUnitOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The heat output the area needs: unit output x heated area.</summary>
        Public ReadOnly Property Heating_RequiredPanelOutput As Measure(Of UnitPower)
            Get
                Return Heating_RequiredUnitPanelOutput * HeatedArea
            End Get
        End Property

        ''' <summary>
        ''' The heat output given: the tubing areas' output where circuits are laid in the panel, else
        ''' the quick design's unit output x heated area.
        ''' </summary>
        Public ReadOnly Property Heating_ActualOutput As Measure(Of UnitPower)
            Get
                If RadiantTubingAreas.Count > 0 Then Return RadiantTubingAreas.Heating_TotalActualOutput
                Return Heating_QDActualUnitOutput * HeatedArea
            End Get
        End Property

        ''' <summary>The heat lost from the panel's back to the outside or ground.</summary>
        Public Property Heating_BacklossExterior As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost from the panel's back to rooms below.</summary>
        Public Property Heating_BacklossInteriors As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat lost from the panel's back: exterior + interior.</summary>
        Public ReadOnly Property Heating_TotalBackloss As Measure(Of UnitPower)
            Get
                Return Heating_BacklossExterior + Heating_BacklossInteriors
            End Get
        End Property

        ''' <summary>The floor surface temperature needed.</summary>
        Public Property Heating_RequiredSurfaceTemp As Measure(Of UnitTemperature)

        ''' <summary>The floor surface temperature reached.</summary>
        Public Property Heating_ActualSurfaceTemp As Measure(Of UnitTemperature)

        ''' <summary>The highest floor surface temperature recommended (until set, 85 °F, 29 °C, the comfort limit of occupied floors the radiant defaults start with).</summary>
        Public Property Heating_TargetSurfaceTemp As Measure(Of UnitTemperature) = New Measure(Of UnitTemperature)(85, UnitTemperature.Fahernheit)

        ''' <summary>The supply water temperature the design needs.</summary>
        Public Property Heating_DesignRequiredWaterTemp As Measure(Of UnitTemperature)

        ''' <summary>
        ''' The supply water temperature the area needs: the one set, else the mean water temperature
        ''' the design needs plus half the panel's design drop. Nothing until a mean is known.
        ''' </summary>
        Public Property Heating_RequiredSupplyWaterTemp As Measure(Of UnitTemperature)
            Get
                If m_Heating_RequiredSupplyWaterTemp IsNot Nothing Then Return m_Heating_RequiredSupplyWaterTemp
                If Heating_DesignRequiredWaterTemp Is Nothing Then Return Nothing
                If m_RadiantPanel Is Nothing OrElse m_RadiantPanel.Heating_DeltaT Is Nothing Then Return Heating_DesignRequiredWaterTemp
                Return Heating_DesignRequiredWaterTemp + m_RadiantPanel.Heating_DeltaT / 2
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_Heating_RequiredSupplyWaterTemp = value
            End Set
        End Property
        Private m_Heating_RequiredSupplyWaterTemp As Measure(Of UnitTemperature)
#End Region

#Region "Cooling"
        ''' <summary>The cooling output per floor area the area needs.</summary>
        Public Property Cooling_RequiredUnitOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The largest cooling output per floor area allowed.</summary>
        Public Property Cooling_MaxRequiredUnitOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The cooling output per floor area the quick design gives.</summary>
        Public Property Cooling_QDActualUnitOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The cooling output per floor area reached.</summary>
        Public Property Cooling_ActualUnitOutput As Measure(Of UnitPowerFlux) = UnitPowerFlux.Zero

        ''' <summary>The cooling output the area needs: unit output x heated area.</summary>
        Public ReadOnly Property Cooling_RequiredPanelOutput As Measure(Of UnitPower)
            Get
                Return Cooling_RequiredUnitOutput * HeatedArea
            End Get
        End Property

        ''' <summary>The cooling output reached: unit output x heated area.</summary>
        Public ReadOnly Property Cooling_ActualOutput As Measure(Of UnitPower)
            Get
                Return Cooling_ActualUnitOutput * HeatedArea
            End Get
        End Property

        ''' <summary>The heat gained at the panel's back from the outside or ground.</summary>
        Public Property Cooling_BacklossExterior As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat gained at the panel's back from rooms below.</summary>
        Public Property Cooling_BacklossInteriors As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>The heat gained at the panel's back: exterior + interior.</summary>
        Public ReadOnly Property Cooling_TotalBackloss As Measure(Of UnitPower)
            Get
                Return Cooling_BacklossExterior + Cooling_BacklossInteriors
            End Get
        End Property

        ''' <summary>The mean floor surface temperature in cooling.</summary>
        Public Property Cooling_AverageSurfaceTemp As Measure(Of UnitTemperature)

        ''' <summary>The lowest floor surface temperature allowed in cooling.</summary>
        Public Property Cooling_MinSurfaceTemp As Measure(Of UnitTemperature)

        ''' <summary>The supply water temperature cooling needs.</summary>
        Public Property Cooling_RequiredWaterTemperature As Measure(Of UnitTemperature)
#End Region

    End Class

End Namespace
