Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' A drawn snow melt area's design values (the snow melt conditions it is designed for, each
    ' following the project's snow melt settings until set) and its quick design: its circuits
    ' worked out from its heated area, tube spacing, the panel's target circuit length and the
    ' leader run to the manifold.
    Partial Public Class SnowMeltArea
        Implements IQuickDrawingDesignPanelInfo

#Region "Fields"
        Private m_SnowFreeRatio As SnowFreeAreaRatio?
        Private m_Confidence As SnowMeltConfidence?
        Private m_WindSpeedMultiplier As Double?
        Private m_CharacteristicLength As Measure(Of UnitLength)
        Private m_DesignSurfaceTemperature As Measure(Of UnitTemperature)
        Private m_BacklossMode As BackLossMode = BackLossMode.Calculated
        Private m_QuickDesignSpacing As Measure(Of UnitLength)
        Private m_QuickDesignMultiSpacing As Radiant.MultipleSpacingSettings
        Private m_QuickDesignLeaderLength As Measure(Of UnitLength)
        Private m_QuickDesignCoolingDeltaT As Measure(Of UnitTemperatureDiff)
        Private m_QuickDesignMaxCircuitHeadloss As Measure(Of UnitPressure)
#End Region

#Region "Snow melt design values"
        ' The project's snow melt settings, or Nothing outside a document.
        Private ReadOnly Property ProjectSnowMeltSettings As SnowMeltSettings
            Get
                If Document Is Nothing Then Return Nothing
                Return Document.RadiantDesignDefaults.SnowMeltSettings
            End Get
        End Property

        ''' <summary>How much of the area is kept clear of snow: its own when set, else the project's.</summary>
        Public Property SnowFreeRatio As SnowFreeAreaRatio
            Get
                If m_SnowFreeRatio.HasValue Then Return m_SnowFreeRatio.Value
                If ProjectSnowMeltSettings Is Nothing Then Return SnowFreeAreaRatio.Full
                Return ProjectSnowMeltSettings.SnowFreeRatio
            End Get
            Set(value As SnowFreeAreaRatio)
                m_SnowFreeRatio = value
            End Set
        End Property

        ''' <summary>The share of snowfall hours the area must keep up with: its own when set, else the project's.</summary>
        Public Property Confidence As SnowMeltConfidence
            Get
                If m_Confidence.HasValue Then Return m_Confidence.Value
                If ProjectSnowMeltSettings Is Nothing Then Return SnowMeltConfidence.Percent99
                Return ProjectSnowMeltSettings.Confidence
            End Get
            Set(value As SnowMeltConfidence)
                m_Confidence = value
            End Set
        End Property

        ''' <summary>The factor the station's wind speed is multiplied by at the area: its own when set, else the project's.</summary>
        Public Property WindspeedMultiplier As Double
            Get
                If m_WindSpeedMultiplier.HasValue Then Return m_WindSpeedMultiplier.Value
                If ProjectSnowMeltSettings Is Nothing Then Return 1
                Return ProjectSnowMeltSettings.WindSpeedMultiplier
            End Get
            Set(value As Double)
                m_WindSpeedMultiplier = value
            End Set
        End Property

        ''' <summary>
        ''' The length of the slab along the wind: its own when set, else the project's, else the
        ''' side of a square of the area's size.
        ''' </summary>
        Public Property CharacteristicLength As Measure(Of UnitLength)
            Get
                If m_CharacteristicLength IsNot Nothing Then Return m_CharacteristicLength
                If ProjectSnowMeltSettings IsNot Nothing AndAlso ProjectSnowMeltSettings.ChatacteristicLength IsNot Nothing Then Return ProjectSnowMeltSettings.ChatacteristicLength
                Return Math.Sqrt(Math.Max(0, Area.ConvertTo(UnitArea.Meters2))) * UnitLength.Meters
            End Get
            Set(value As Measure(Of UnitLength))
                m_CharacteristicLength = value
            End Set
        End Property

        ''' <summary>
        ''' The surface temperature the slab holds while snow melts: ASHRAE's wet surface (film)
        ''' temperature of 0.5 °C unless set.
        ''' </summary>
        Public Property DesignSurfaceTemperature As Measure(Of UnitTemperature)
            Get
                If m_DesignSurfaceTemperature IsNot Nothing Then Return m_DesignSurfaceTemperature
                Return New Measure(Of UnitTemperature)(0.5, UnitTemperature.Celcius)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_DesignSurfaceTemperature = value
            End Set
        End Property

        ''' <summary>How the heat lost downward from the slab is found: worked out (the default) or a percentage of the load.</summary>
        Public Property BacklossMode As BackLossMode
            Get
                Return m_BacklossMode
            End Get
            Set(value As BackLossMode)
                m_BacklossMode = value
            End Set
        End Property

        ''' <summary>
        ''' The mean tube spacing: the one worked out from the area's circuits, else the quick
        ''' design spacing (a multi-spacing's equivalent spacing when there is one).
        ''' </summary>
        Public ReadOnly Property AverageSpacing As Measure(Of UnitLength)
            Get
                If RadiantPanel.TubeSpacing_Average IsNot Nothing AndAlso RadiantPanel.TubeSpacing_Average.RawValue > 0 Then Return RadiantPanel.TubeSpacing_Average
                If m_QuickDesignMultiSpacing IsNot Nothing Then Return m_QuickDesignMultiSpacing.AverageSpacing
                Return QuickDesignSpacing
            End Get
        End Property

        ''' <summary>Puts the circuit layout back to the defaults, at the area's panel's default spacing.</summary>
        Public Sub ResetCircuitLayoutSettingsToDefault()
            m_LayoutSettings = New CircuitLayoutSettings
            Dim spacing = RadiantPanel.RadiantPanel.DefaultSpacing
            If spacing IsNot Nothing AndAlso spacing.RawValue > 0 Then m_LayoutSettings.Spacing = spacing
        End Sub
#End Region

#Region "Quick design"
        ''' <summary>The leader run from the manifold to the area, or Nothing for none.</summary>
        Public Property QuickDesignLeaderLength As Measure(Of UnitLength)
            Get
                Return m_QuickDesignLeaderLength
            End Get
            Set(value As Measure(Of UnitLength))
                m_QuickDesignLeaderLength = value
            End Set
        End Property

        ''' <summary>The spacings of an area laid at more than one spacing, or Nothing.</summary>
        Public Property QuickDesignMultiSpacing As Radiant.MultipleSpacingSettings Implements IQuickDrawingDesignPanelInfo.MultiSpacing
            Get
                Return m_QuickDesignMultiSpacing
            End Get
            Set(value As Radiant.MultipleSpacingSettings)
                m_QuickDesignMultiSpacing = value
            End Set
        End Property

        ''' <summary>The area the circuits may cover: the panel's heated area.</summary>
        Public ReadOnly Property QuickDesignAvailableCircuitArea As Measure(Of UnitArea) Implements IQuickDrawingDesignPanelInfo.AvailableCircuitArea, IQuickDrawingDesignPanelInfo.PanelArea
            Get
                Return RadiantPanel.HeatedArea
            End Get
        End Property

        ''' <summary>The tube spacing: the one set for the quick design, else the panel's default.</summary>
        Public Property QuickDesignSpacing As Measure(Of UnitLength) Implements IQuickDrawingDesignPanelInfo.Spacing
            Get
                If m_QuickDesignSpacing IsNot Nothing Then Return m_QuickDesignSpacing
                Return RadiantPanel.RadiantPanel.DefaultSpacing
            End Get
            Set(value As Measure(Of UnitLength))
                m_QuickDesignSpacing = value
            End Set
        End Property

        ''' <summary>Sets a single spacing and drops the multi-spacing.</summary>
        Public Sub ResetQuickDesignSpacing(ByVal spacing As Measure(Of UnitLength)) Implements IQuickDrawingDesignPanelInfo.ResetSpacing
            m_QuickDesignSpacing = spacing
            m_QuickDesignMultiSpacing = Nothing
        End Sub

        ''' <summary>The leader length, zero when none is set.</summary>
        Public ReadOnly Property QuickDesignLeader As Measure(Of UnitLength) Implements IQuickDrawingDesignPanelInfo.LeaderLength
            Get
                Return If(m_QuickDesignLeaderLength, UnitLength.Zero)
            End Get
        End Property

        ''' <summary>The tube laid in the area: heated area over spacing (L = A / s).</summary>
        Private ReadOnly Property QuickDesignTubeInPanel As Measure(Of UnitLength)
            Get
                Dim s = If(m_QuickDesignMultiSpacing IsNot Nothing, m_QuickDesignMultiSpacing.AverageSpacing, QuickDesignSpacing)
                If s Is Nothing OrElse s.RawValue <= 0 Then Return UnitLength.Zero
                Return QuickDesignAvailableCircuitArea / s
            End Get
        End Property

        ''' <summary>
        ''' The number of circuits: the fewest whose length in the area, plus both leaders, stays
        ''' within the panel's target circuit length; one when no target leaves room for tube.
        ''' </summary>
        Public ReadOnly Property QuickDesignNumCircuits As Integer Implements IQuickDrawingDesignPanelInfo.NumCircuits
            Get
                Return QuickDesignCircuitRules.NumCircuits(QuickDesignTubeInPanel, RadiantPanel.RadiantPanel.TargetLength, QuickDesignLeader)
            End Get
        End Property

        ''' <summary>Each circuit's tube: its share of the tube in the area plus both leaders.</summary>
        Public ReadOnly Property CircuitLength As Measure(Of UnitLength) Implements IQuickDrawingDesignPanelInfo.CircuitLength
            Get
                Return QuickDesignCircuitRules.CircuitLength(QuickDesignTubeInPanel, QuickDesignNumCircuits, QuickDesignLeader)
            End Get
        End Property

        ''' <summary>The panel's tube (its ID).</summary>
        Public Property QuickDesignTubeTypeID As String Implements IQuickDrawingDesignPanelInfo.TubeTypeID
            Get
                Return RadiantPanel.RadiantPanel.TubeTypeID
            End Get
            Set(value As String)
                RadiantPanel.RadiantPanel.TubeTypeID = value
            End Set
        End Property

        ''' <summary>The flow through the area's panel, as worked out.</summary>
        Public Property QuickDesignTotalFlowRate As Measure(Of UnitVolumetricFlowRate) Implements IQuickDrawingDesignPanelInfo.TotalFlowRate
            Get
                Return RadiantPanel.TotalFlowRate
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                RadiantPanel.TotalFlowRate = value
            End Set
        End Property

        ''' <summary>The heating temperature drop of the area's panel, as worked out.</summary>
        Public Property QuickDesignHeatingDeltaT As Measure(Of UnitTemperatureDiff) Implements IQuickDrawingDesignPanelInfo.Heating_ActualDeltaT
            Get
                Return RadiantPanel.ActualDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                RadiantPanel.ActualDeltaT = value
            End Set
        End Property

        ''' <summary>The cooling temperature rise, as worked out (snow melt areas are not cooled).</summary>
        Public Property QuickDesignCoolingDeltaT As Measure(Of UnitTemperatureDiff) Implements IQuickDrawingDesignPanelInfo.Cooling_ActualDeltaT
            Get
                Return m_QuickDesignCoolingDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_QuickDesignCoolingDeltaT = value
            End Set
        End Property

        ''' <summary>The largest head loss of the area's circuits, as worked out.</summary>
        Public Property QuickDesignMaxCircuitHeadloss As Measure(Of UnitPressure) Implements IQuickDrawingDesignPanelInfo.MaxCircuitHeadloss
            Get
                Return m_QuickDesignMaxCircuitHeadloss
            End Get
            Set(value As Measure(Of UnitPressure))
                m_QuickDesignMaxCircuitHeadloss = value
            End Set
        End Property

        ''' <summary>The heat the water delivers to the slab: the snow melting load plus the back loss.</summary>
        Private ReadOnly Property QuickDesignTotalRadiantLoad As Measure(Of UnitPower) Implements IQuickDrawingDesignPanelInfo.Heating_TotalRadiantLoad
            Get
                Return TotalLoad
            End Get
        End Property

        ''' <summary>The manifold the quick design gives the area's circuits.</summary>
        Private ReadOnly Property QuickDesignPanelManifold As Manifold Implements IQuickDrawingDesignPanelInfo.Manifold
            Get
                Return QuickDesignManifold
            End Get
        End Property

        ''' <summary>Snow melt areas belong to no thermostat zone.</summary>
        Private ReadOnly Property QuickDesignPanelZone As Zone Implements IQuickDrawingDesignPanelInfo.Zone
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The supply water temperature the slab needs.</summary>
        Private ReadOnly Property QuickDesignHeatingRequiredSupplyTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Heating_RequiredSupplyTemp
            Get
                Return RadiantPanel.RequiredSupplyWaterTemp
            End Get
        End Property

        ''' <summary>Nothing: snow melt areas are not cooled.</summary>
        Private ReadOnly Property QuickDesignCoolingRequiredSupplyTemp As Measure(Of UnitTemperature) Implements IQuickDrawingDesignPanelInfo.Cooling_RequiredSupplyTemp
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>Zero: snow melt areas are not cooled.</summary>
        Private ReadOnly Property QuickDesignCoolingTotalRadiantLoad As Measure(Of UnitPower) Implements IQuickDrawingDesignPanelInfo.Cooling_TotalRadiantLoad
            Get
                Return UnitPower.Zero
            End Get
        End Property
#End Region

    End Class

End Namespace
