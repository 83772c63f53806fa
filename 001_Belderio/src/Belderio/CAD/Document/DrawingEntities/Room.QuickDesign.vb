Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' A room's quick design: its circuits worked out from its heated area, tube spacing, the
    ' panel's target circuit length and the leader run to the manifold.
    Partial Public Class Room
        Implements IQuickDrawingDesignPanelInfo

#Region "Fields"
        Private m_QuickDesignSpacing As Measure(Of UnitLength)
        Private m_QuickDesignMultiSpacing As Radiant.MultipleSpacingSettings
        Private m_QuickDesignLeaderLength As Measure(Of UnitLength)
        Private m_QuickDesignCoolingDeltaT As Measure(Of UnitTemperatureDiff)
        Private m_QuickDesignMaxCircuitHeadloss As Measure(Of UnitPressure)
#End Region

#Region "Quick design"
        ''' <summary>The leader run from the manifold to the room, or Nothing for none.</summary>
        Public Property QuickDesignLeaderLength As Measure(Of UnitLength)
            Get
                Return m_QuickDesignLeaderLength
            End Get
            Set(value As Measure(Of UnitLength))
                m_QuickDesignLeaderLength = value
            End Set
        End Property

        ''' <summary>The spacings of a room laid at more than one spacing, or Nothing.</summary>
        Public Property QuickDesignMultiSpacing As Radiant.MultipleSpacingSettings Implements IQuickDrawingDesignPanelInfo.MultiSpacing
            Get
                Return m_QuickDesignMultiSpacing
            End Get
            Set(value As Radiant.MultipleSpacingSettings)
                m_QuickDesignMultiSpacing = value
            End Set
        End Property

        ''' <summary>The floor area the circuits may cover: the panel's heated area.</summary>
        Public ReadOnly Property QuickDesignAvailableCircuitArea As Measure(Of UnitArea) Implements IQuickDrawingDesignPanelInfo.AvailableCircuitArea
            Get
                Return FloorRadiantPanel.HeatedArea
            End Get
        End Property

        ''' <summary>The tube spacing: the one set for the quick design, else the panel's default.</summary>
        Public Property QuickDesignSpacing As Measure(Of UnitLength) Implements IQuickDrawingDesignPanelInfo.Spacing
            Get
                If m_QuickDesignSpacing IsNot Nothing Then Return m_QuickDesignSpacing
                Return FloorRadiantPanel.RadiantPanel.DefaultSpacing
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

        ''' <summary>The tube laid in the room: heated area over spacing (L = A / s).</summary>
        Private ReadOnly Property QuickDesignTubeInPanel As Measure(Of UnitLength)
            Get
                Dim s = QuickDesignSpacing
                If s Is Nothing OrElse s.RawValue <= 0 Then Return UnitLength.Zero
                Return QuickDesignAvailableCircuitArea / s
            End Get
        End Property

        ''' <summary>
        ''' The number of circuits: the fewest whose length in the room, plus both leaders, stays
        ''' within the panel's target circuit length; one when no target leaves room for tube.
        ''' </summary>
        Public ReadOnly Property QuickDesignNumCircuits As Integer Implements IQuickDrawingDesignPanelInfo.NumCircuits
            Get
                Return QuickDesignCircuitRules.NumCircuits(QuickDesignTubeInPanel, FloorRadiantPanel.RadiantPanel.TargetLength, QuickDesignLeader)
            End Get
        End Property

        ''' <summary>Each circuit's tube: its share of the tube in the room plus both leaders.</summary>
        Public ReadOnly Property CircuitLength As Measure(Of UnitLength) Implements IQuickDrawingDesignPanelInfo.CircuitLength
            Get
                Return QuickDesignCircuitRules.CircuitLength(QuickDesignTubeInPanel, QuickDesignNumCircuits, QuickDesignLeader)
            End Get
        End Property

        ''' <summary>The panel's tube (its ID).</summary>
        Public Property QuickDesignTubeTypeID As String Implements IQuickDrawingDesignPanelInfo.TubeTypeID
            Get
                Return FloorRadiantPanel.RadiantPanel.TubeTypeID
            End Get
            Set(value As String)
                FloorRadiantPanel.RadiantPanel.TubeTypeID = value
            End Set
        End Property

        ''' <summary>The flow through the room's panel, as worked out.</summary>
        Public Property QuickDesignTotalFlowRate As Measure(Of UnitVolumetricFlowRate) Implements IQuickDrawingDesignPanelInfo.TotalFlowRate
            Get
                Return FloorRadiantPanel.TotalFlowRate
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                FloorRadiantPanel.TotalFlowRate = value
            End Set
        End Property

        ''' <summary>The heating temperature drop of the room's panel, as worked out.</summary>
        Public Property QuickDesignHeatingDeltaT As Measure(Of UnitTemperatureDiff) Implements IQuickDrawingDesignPanelInfo.Heating_ActualDeltaT
            Get
                Return FloorRadiantPanel.ActualDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                FloorRadiantPanel.ActualDeltaT = value
            End Set
        End Property

        ''' <summary>The cooling temperature rise, as worked out.</summary>
        Public Property QuickDesignCoolingDeltaT As Measure(Of UnitTemperatureDiff) Implements IQuickDrawingDesignPanelInfo.Cooling_ActualDeltaT
            Get
                Return m_QuickDesignCoolingDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_QuickDesignCoolingDeltaT = value
            End Set
        End Property

        ''' <summary>The largest head loss of the room's circuits, as worked out.</summary>
        Public Property QuickDesignMaxCircuitHeadloss As Measure(Of UnitPressure) Implements IQuickDrawingDesignPanelInfo.MaxCircuitHeadloss
            Get
                Return m_QuickDesignMaxCircuitHeadloss
            End Get
            Set(value As Measure(Of UnitPressure))
                m_QuickDesignMaxCircuitHeadloss = value
            End Set
        End Property

        ''' <summary>The heat the water delivers to the room's panel.</summary>
        Public ReadOnly Property QuickDesignTotalRadiantLoad As Measure(Of UnitPower) Implements IQuickDrawingDesignPanelInfo.Heating_TotalRadiantLoad
            Get
                Return FloorRadiantPanel.TotalRadiantLoad
            End Get
        End Property
#End Region

    End Class

End Namespace
