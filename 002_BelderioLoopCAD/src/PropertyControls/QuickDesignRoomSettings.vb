Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD.QuickDesignUI
Imports Belderio.Units

Namespace PropertyControls

    ''' <summary>
    ''' The quick design settings of one room on the rooms dialog's radiant tab: the tube spacing
    ''' and leader length the user sets, and the circuits they give (count and length). Values are
    ''' edited on a binder and written to the room by DoUpdate.
    ''' </summary>
    Public Class QuickDesignRoomSettings

#Region "Fields"
        Private m_Binder As QuickDesignRoomSettingsBinder
        Private m_Loading As Boolean
#End Region

#Region "Events"
        ''' <summary>Raised when the user changes the spacing, so the radiant tab can recalculate.</summary>
        Public Event SpacingChanged(sender As Object, e As EventArgs)
#End Region

#Region "Binding"
        ''' <summary>
        ''' Shows the binder's values. The settings can be edited only for a radiant heated or
        ''' cooled room.
        ''' </summary>
        Public Sub Init(binder As QuickDesignRoomSettingsBinder, isRadiantConditioned As Boolean)
            m_Binder = binder
            m_Loading = True
            Try
                SpacingMeasureInputTextBox.SetValue(binder.Spacing, LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
                LeaderLengthMeasureInputTextBox.SetValue(binder.LeaderLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate)
            Finally
                m_Loading = False
            End Try
            Me.Enabled = isRadiantConditioned
            RefreshCircuits()
        End Sub

        ''' <summary>Writes the edited settings to the room.</summary>
        Public Sub DoUpdate()
            If m_Binder IsNot Nothing Then m_Binder.DoUpdate()
        End Sub

        ''' <summary>
        ''' The panel (and with it the spacing) was changed on the radiant tab: shows the new
        ''' spacing, in the template of the panel's attachment method when given.
        ''' </summary>
        Public Sub PanelChanged(spacing As Measure(Of UnitLength), template As IMeasureInputTemplate)
            If m_Binder Is Nothing Then Return
            m_Binder.Spacing = spacing
            m_Loading = True
            Try
                SpacingMeasureInputTextBox.SetValue(spacing, template)
            Finally
                m_Loading = False
            End Try
            RefreshCircuits()
        End Sub

        ''' <summary>Shows the number of circuits and each circuit's length.</summary>
        Private Sub RefreshCircuits()
            If m_Binder Is Nothing Then Return
            NumCircuitsLabelX.Text = m_Binder.NumCircuits.ToString
            CircuitLengthMeasureLabel.SetValue(m_Binder.CircuitLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
        End Sub
#End Region

#Region "Event handlers"
        Private Sub SpacingMeasureInputTextBox_ValueChanged(sender As Object, e As EventArgs) Handles SpacingMeasureInputTextBox.ValueChanged
            If m_Loading OrElse m_Binder Is Nothing Then Return
            m_Binder.Spacing = CType(SpacingMeasureInputTextBox.Value, Measure(Of UnitLength))
            RefreshCircuits()
            RaiseEvent SpacingChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub LeaderLengthMeasureInputTextBox_ValueChanged(sender As Object, e As EventArgs) Handles LeaderLengthMeasureInputTextBox.ValueChanged
            If m_Loading OrElse m_Binder Is Nothing Then Return
            m_Binder.LeaderLength = CType(LeaderLengthMeasureInputTextBox.Value, Measure(Of UnitLength))
            RefreshCircuits()
        End Sub
#End Region

        ''' <summary>
        ''' The quick design values of one room being edited: spacing and leader length start as
        ''' the room's and are written back by DoUpdate; the circuits follow from them.
        ''' </summary>
        Public Class QuickDesignRoomSettingsBinder

            Private ReadOnly m_Room As Room
            Private m_Spacing As Measure(Of UnitLength)
            Private m_LeaderLength As Measure(Of UnitLength)
            Private m_SpacingChanged As Boolean
            Private m_LeaderChanged As Boolean

            ''' <summary>Reads the room's quick design spacing and leader length.</summary>
            Public Sub New(room As Room)
                m_Room = room
                m_Spacing = room.QuickDesignSpacing
                m_LeaderLength = room.QuickDesignLeader
            End Sub

            ''' <summary>The tube spacing.</summary>
            Public Property Spacing As Measure(Of UnitLength)
                Get
                    Return m_Spacing
                End Get
                Set(value As Measure(Of UnitLength))
                    m_Spacing = value
                    m_SpacingChanged = True
                End Set
            End Property

            ''' <summary>The leader run from the manifold to the room.</summary>
            Public Property LeaderLength As Measure(Of UnitLength)
                Get
                    Return m_LeaderLength
                End Get
                Set(value As Measure(Of UnitLength))
                    m_LeaderLength = value
                    m_LeaderChanged = True
                End Set
            End Property

            ''' <summary>The room's heated area the circuits cover.</summary>
            Public ReadOnly Property Area As Measure(Of UnitArea)
                Get
                    Return m_Room.QuickDesignAvailableCircuitArea
                End Get
            End Property

            ''' <summary>
            ''' The number of circuits: the fewest whose tube (area / spacing shared out, plus both
            ''' leaders) stays within the panel's target circuit length; one without a target.
            ''' </summary>
            Public ReadOnly Property NumCircuits As Integer
                Get
                    If m_Spacing Is Nothing OrElse m_Spacing.RawValue <= 0 OrElse Area Is Nothing Then Return 0
                    Dim tube = (Area / m_Spacing).RawValue
                    If tube <= 0 Then Return 0
                    Dim target = m_Room.FloorRadiantPanel.RadiantPanel.TargetLength
                    If target Is Nothing Then Return 1
                    Dim leader = If(m_LeaderLength Is Nothing, 0.0, m_LeaderLength.RawValue)
                    Dim perCircuit = target.RawValue - 2 * leader
                    If perCircuit <= 0 Then Return 1
                    Return CInt(Math.Ceiling(tube / perCircuit - 0.000000001))
                End Get
            End Property

            ''' <summary>Each circuit's length, or Nothing when it cannot be worked out.</summary>
            Public ReadOnly Property CircuitLength As Measure(Of UnitLength)
                Get
                    Return QuickDesignRoomSettingsUtilities.CalculateCircuitLength(NumCircuits, m_LeaderLength, m_Spacing, Area)
                End Get
            End Property

            ''' <summary>Writes the changed spacing and leader length to the room.</summary>
            Public Sub DoUpdate()
                If Not m_SpacingChanged AndAlso Not m_LeaderChanged Then Return
                m_Room.OpenForWrite()
                If m_SpacingChanged AndAlso m_Spacing IsNot Nothing Then m_Room.ResetQuickDesignSpacing(m_Spacing)
                If m_LeaderChanged Then m_Room.QuickDesignLeaderLength = m_LeaderLength
                m_SpacingChanged = False
                m_LeaderChanged = False
            End Sub

        End Class

    End Class

End Namespace
