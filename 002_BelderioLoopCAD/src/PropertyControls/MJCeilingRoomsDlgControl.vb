Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.PropertyControls.BindingWrapperClasses

Namespace PropertyControls

    ''' <summary>
    ''' The ceiling tab of the rooms dialog: the ceiling height and area, the space above, the
    ''' ceiling construction, and the exterior design temperatures when the space above is custom.
    ''' Every field is bound to the ceiling view of the selected rooms.
    ''' </summary>
    Friend Class MJCeilingRoomsDlgControl

#Region "Fields"
        Private WithEvents m_CeilingBinder As MJCeilingPropertiesView
        Private m_HeatlossMethodID As String = String.Empty
        Private m_Loading As Boolean
#End Region

#Region "Binding"
        ''' <summary>
        ''' Binds the controls to the ceiling view; heatlossMethodID picks the construction
        ''' choices offered for the ceiling.
        ''' </summary>
        Public Sub Initialize(ceilingView As MJCeilingPropertiesView, heatlossMethodID As String)
            m_CeilingBinder = ceilingView
            m_HeatlossMethodID = heatlossMethodID
            BindingData()
        End Sub

        ''' <summary>Shows the view's current values when the ceiling tab is brought up.</summary>
        Public Sub UpdateTab()
            If m_CeilingBinder Is Nothing Then Return
            For Each c As Control In New Control() {HeightMeasureInputTextBox, AreaMeasureLabel, ConstructionInputTextBox,
                                                   ExteriorWinterTempMeasureInputTextBox, ExteriorSummerTempMeasureInputTextBox, DesignTempOverridesPanel}
                For Each b As Binding In c.DataBindings
                    b.ReadValue()
                Next
            Next
            SelectSpaceAbove()
        End Sub

        ''' <summary>
        ''' Clears and adds each binding, since this runs again for every new selection of rooms.
        ''' </summary>
        Private Sub BindingData()
            HeightMeasureInputTextBox.BindValue(m_CeilingBinder, "Height", App.AW.MeasureInputTemplates.CeilingHeightInputTemplate)
            AreaMeasureLabel.BindValue(m_CeilingBinder, "Area", App.AW.MeasureInputTemplates.RoomAreaInputTemplate)

            m_Loading = True
            Try
                SpaceAboveComboBoxEx.DataSource = m_CeilingBinder.GetSpaceAboveList
                SpaceAboveComboBoxEx.DisplayMember = "Value"
                SpaceAboveComboBoxEx.ValueMember = "Key"
                SelectSpaceAbove()
            Finally
                m_Loading = False
            End Try

            ConstructionInputTextBox.BindValue(m_CeilingBinder, "Construction", App.AW.MeasureInputTemplates.InsulationInputTemplate)
            ConstructionInputTextBox.StructureType = HeatLoss.StructureConstructionTypes.Ceiling

            DesignTempOverridesPanel.DataBindings.Clear()
            DesignTempOverridesPanel.DataBindings.Add("Visible", m_CeilingBinder, "AreDesignTempOverridesVisible")
            ExteriorWinterTempMeasureInputTextBox.BindValue(m_CeilingBinder, "ExteriorWinterTemp", m_CeilingBinder.ExteriorWinterTempOverrideInputTemplate)
            ExteriorSummerTempMeasureInputTextBox.BindValue(m_CeilingBinder, "ExteriorSummerTemp", m_CeilingBinder.ExteriorSummerTempOverrideInputTemplate)
        End Sub

        ''' <summary>Selects the view's space above; a mixed selection of rooms selects nothing.</summary>
        Private Sub SelectSpaceAbove()
            Dim wasLoading = m_Loading
            m_Loading = True
            Try
                If String.IsNullOrEmpty(m_CeilingBinder.SpaceAbove) Then
                    SpaceAboveComboBoxEx.SelectedIndex = -1
                Else
                    SpaceAboveComboBoxEx.SelectedValue = m_CeilingBinder.SpaceAbove
                End If
            Finally
                m_Loading = wasLoading
            End Try
        End Sub

        Public ReadOnly Property Title As String
            Get
                Return "Ceiling Properties"
            End Get
        End Property
#End Region

#Region "Event handlers"
        Private Sub SpaceAboveComboBoxEx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SpaceAboveComboBoxEx.SelectedIndexChanged
            If m_Loading OrElse m_CeilingBinder Is Nothing OrElse SpaceAboveComboBoxEx.SelectedValue Is Nothing Then Return
            m_CeilingBinder.SpaceAbove = CStr(SpaceAboveComboBoxEx.SelectedValue)
        End Sub

        Private Sub m_CeilingBinder_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles m_CeilingBinder.PropertyChanged
            If e.PropertyName = "AreDesignTempOverridesVisible" Then
                For Each b As Binding In DesignTempOverridesPanel.DataBindings
                    b.ReadValue()
                Next
            End If
        End Sub

        ''' <summary>Opens the construction choices of the heat loss method for the ceiling.</summary>
        Private Sub ConstructionInputTextBox_ButtonClick(sender As Object, e As EventArgs) Handles ConstructionInputTextBox.ButtonClick
            Dim ho As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(m_HeatlossMethodID)
            ConstructionInputTextBox.SelectConstruction(ConstructionInputTextBox, App.AW.MeasureDisplayTemplates, ho.ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)
        End Sub
#End Region

    End Class

End Namespace
