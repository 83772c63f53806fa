Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Heatloss.UI
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.CSA
Imports Belderio.Radiant
Imports Belderio.UI

Partial Public Class QuickDesignAreaForm
    Inherits System.Windows.Forms.Form

    Private m_EditedArea As Belderio.CAD.Document.QuickDesignArea
    'Reference to the panel structure
    Private m_EditedPanelStructure As Belderio.Radiant.RadiantPanelStructure
    Private m_BasementWallInsulation As Belderio.Units.Measure(Of Belderio.Units.UnitRValue)
    Private m_SlabInsulation As Belderio.Units.Measure(Of Belderio.Units.UnitRValue)

#Region "Foundation and Exposed space settings"

    ''' <summary>
    ''' Updates the foundaiton settings display values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateLinearInputTemplates_AutoCalculationOff()
        Dim constructions As Belderio.CAD.Document.Building.ConstructionDefaults = Me.m_EditedArea.Constructions

        '-----------------------------
        'CSA Basement
        '-----------------------------
        Me.BasementTypeTextBox.Text = constructions.CSABasement.Description

        ' The binding uses the property name as a string, so renaming BasementWallInsulation,
        ' BasementFloorInsulation or SlabInsulation breaks it without a compile error.
        BasementFloorInsulationMeasureInputTextBox.BindValue(Me, "BasementFloorInsulation", App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)

        BasementWallInsulationMeasureInputTextBox.BindValue(Me, "BasementWallInsulation", App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)

        '-----------------------------
        'CSA Slab
        '-----------------------------
        Me.SlabTypeTextBox.Text = constructions.CSASlab.Description

        SLabInsualtionMeasureInputTextBox.BindValue(Me, "SlabInsulation", App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)

    End Sub

    ''' <summary>
    ''' Updates the foundaiton settings display values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateLinearInputTemplates_AutoCalculationOn()
        ' For structure types other than CSA basement or slab, the settings control is not
        ' initialized.
        If Me.m_EditedArea.StructureType = FloorplanStructureType.CSABasement Then
            CsABasementSettingsControl.Initialize(m_EditedArea.Constructions.CSABasementFoundation, App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero, App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)
        ElseIf Me.m_EditedArea.StructureType = FloorplanStructureType.CsaSlab Then
            CsABasementSettingsControl.Initialize(m_EditedArea.Constructions.CSASlabFoundation, App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero, App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)
        End If
    End Sub

    ''' <summary>
    ''' Updates the visibility of the exposed wall insulation input box and label base on if the user wants wall insulation.
    ''' </summary>
    Private Sub UpdateWallInsulationInputVisiblity()
        If Me.m_EditedArea.Constructions.CSABasement.HasWallInsulation Then
            BasementWallInsulationMeasureInputTextBox.Visible = True
            BasementWallInsulationLabelX.Visible = True
        Else
            BasementWallInsulationMeasureInputTextBox.Visible = False
            BasementWallInsulationLabelX.Visible = False
        End If
        ' The floor insulation input stays hidden whatever the wall-insulation choice is.
        BasementFloorInsulationMeasureInputTextBox.Visible = False
        BasementFloorInsulationLabelX.Visible = False
    End Sub

    ''' <summary>
    ''' Basement wall insulation level
    ''' </summary>
    ''' <remarks></remarks>
    Public Property BasementWallInsulation As Belderio.Units.Measure(Of Belderio.Units.UnitRValue)
        Get
            Return m_BasementWallInsulation
        End Get
        Set(value As Belderio.Units.Measure(Of Belderio.Units.UnitRValue))
            m_BasementWallInsulation = value
        End Set
    End Property
    ''' <summary>
    ''' basement slab insulation level
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SlabInsulation As Belderio.Units.Measure(Of Belderio.Units.UnitRValue)
        Get
            Return m_SlabInsulation
        End Get
        Set(value As Belderio.Units.Measure(Of Belderio.Units.UnitRValue))
            m_SlabInsulation = value
        End Set
    End Property

    Private Sub UpdateLinearInputTemplates()
        ' Any foundation loss model other than CSA or ManualInput leaves the inputs as they are.
        Select Case App.AW.CurrentDocument.DesignSettings.FoundationLossModel
            Case FoundationLossModel.CSA
                Me.UpdateLinearInputTemplates_AutoCalculationOn()
            Case FoundationLossModel.ManualInput
                Me.UpdateLinearInputTemplates_AutoCalculationOff()
        End Select
    End Sub

    'Handles the changing of custom foundation settings when in CSA 2012 mode
    Private Sub On_FoundationSettingsChanged(ByVal e As Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.FoundationSettingsChnagedEventArgs) Handles CsABasementSettingsControl.FoundationSettingsChanged
        ' The changed settings go to whichever foundation matches the area's structure type; other
        ' types ignore the event.
        If Me.m_EditedArea.StructureType = FloorplanStructureType.CSABasement Then
            Me.m_EditedArea.Constructions.CSABasementFoundation = e.NewFoundationSettings
        ElseIf Me.m_EditedArea.StructureType = FloorplanStructureType.CsaSlab Then
            Me.m_EditedArea.Constructions.CSASlabFoundation = e.NewFoundationSettings
        End If
    End Sub

    'Shows the reset link only while the settings have not been applied to all areas
    Private Sub On_IsResetLinkVisible(ByVal e As Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles CsABasementSettingsControl.IsResetLinkVisible
        e.Visible = Not m_IsApplied
    End Sub

    ''' <summary>
    ''' Makes the current foundation settings the document default and clears the custom settings of all areas with the same structure type.
    ''' </summary>
    Private Sub On_ResetSettingsLinkClicked(ByVal e As LinkLabelLinkClickedEventArgs) Handles CsABasementSettingsControl.ResetSettingsLinkClicked
        Select Case Me.m_EditedArea.StructureType
            Case FloorplanStructureType.CSABasement
                ' The document default gets a clone, so it does not share the instance that this
                ' area and the matching areas drop in the lines below. The clone has to be taken
                ' before the next line sets this area's copy to Nothing. Calling Clone on Nothing
                ' would throw, so this branch needs the area to hold custom basement settings when
                ' the link is clicked.
                Me.m_EditedArea.Document.ConstructionDefaults.CSABasementFoundation = Me.m_EditedArea.Constructions.CSABasementFoundation.Clone()
                Me.m_EditedArea.Constructions.CSABasementFoundation = Nothing

                For Each floorplan As FloorplanDrawing In Me.m_EditedArea.Document.Floorplans
                    For Each area As QuickDesignArea In floorplan.QuickDesignAreas
                        ' The loop also reaches the current area, which was already cleared above;
                        ' clearing it twice does no harm.
                        If area.StructureType = Me.m_EditedArea.StructureType Then area.Constructions.CSABasementFoundation = Nothing
                    Next
                Next
            Case FloorplanStructureType.CsaSlab
                ' As in the basement case, this clone must come before the area's slab settings
                ' are cleared, and it needs those settings to be set.
                Me.m_EditedArea.Document.ConstructionDefaults.CSASlabFoundation = Me.m_EditedArea.Constructions.CSASlabFoundation.Clone()
                Me.m_EditedArea.Constructions.CSASlabFoundation = Nothing

                For Each floorplan As FloorplanDrawing In Me.m_EditedArea.Document.Floorplans
                    For Each area As QuickDesignArea In floorplan.QuickDesignAreas
                        If area.StructureType = Me.m_EditedArea.StructureType Then area.Constructions.CSASlabFoundation = Nothing
                    Next
                Next
        End Select

        m_IsApplied = True
    End Sub

#End Region

#Region "From Base Form Code"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub BuildingConstructionInputTextBox_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FloorCoveringInputBox.ButtonClick
        ' The handler depends on sender being a BuildingConstructionInputTextBox, because this
        ' conversion happens implicitly.
        Dim input_textbox As BuildingConstructionInputTextBox = sender

        Dim heatlossMethod As IHeatlossMethod = LoopCADAddOnBase.HeatlossMethods(True)(GetHeatlossMethodName())

        input_textbox.SelectConstruction(input_textbox, App.AW.MeasureDisplayTemplates, heatlossMethod.ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)

    End Sub

    Private Sub rbCSABasement_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim settingsdialog As New CSABasementSelectionDialog
        Dim result As Windows.Forms.DialogResult = settingsdialog.ShowDialogSlabBelowGrade(Me, Me.m_EditedArea.Constructions.CSABasement.BasementTable, Me.m_EditedArea.Constructions.CSABasement.FloorInsulation, Me.m_EditedArea.Constructions.CSABasement.WallInsulation, App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)

        If result = Windows.Forms.DialogResult.OK Then
            ' Edits go into a clone, and the area's basement is replaced only after the dialog
            ' returns OK, so cancelling leaves the area unchanged.
            Dim newbasement = Me.m_EditedArea.Constructions.CSABasement.Clone

            newbasement.BasementTable = settingsdialog.SelectedSlabBelowGradeTable

            newbasement.WallInsulation = settingsdialog.SelectedWallInsulation
            ' The bound wall-insulation box reads m_BasementWallInsulation through BasementWallInsulation, so
            ' this field must be updated before the Rebind calls below.
            m_BasementWallInsulation = settingsdialog.SelectedWallInsulation

            Me.m_EditedArea.Constructions.CSABasement = newbasement

            Me.BasementTypeTextBox.Text = newbasement.Description
            BasementFloorInsulationMeasureInputTextBox.Rebind()
            BasementWallInsulationMeasureInputTextBox.Rebind()

            Me.UpdateWallInsulationInputVisiblity()
        End If
        settingsdialog.Dispose()

    End Sub

    Private Sub rbCSASlab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim settingsdialog As New CSABasementSelectionDialog
        Dim result As Windows.Forms.DialogResult = settingsdialog.ShowDialogSlabOnGrade(Me, Me.m_EditedArea.Constructions.CSASlab.SlabTable, Me.m_EditedArea.Constructions.CSASlab.Insulation, App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)

        If result = Windows.Forms.DialogResult.OK Then
            Dim s = Me.m_EditedArea.Constructions.CSASlab.Clone
            s.SlabTable = settingsdialog.SelectedSlabOnGradeTable
            s.Insulation = settingsdialog.SelectedFloorInsulation
            ' The Rebind below reads m_SlabInsulation through SlabInsulation, so it must be set first.
            m_SlabInsulation = settingsdialog.SelectedFloorInsulation
            Me.m_EditedArea.Constructions.CSASlab = s
            Me.SlabTypeTextBox.Text = s.Description
            SLabInsualtionMeasureInputTextBox.Rebind()
        End If
        settingsdialog.Dispose()

    End Sub

    Private Sub SpaceAboveCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This is an exact text match against the combo item. It must stay in step with the same
        ' literal in UpdateCeilingAreaInputEnabled. A Nothing selection would throw here.
        m_EditedArea.SpaceAboveHeated = (SpaceAboveCombo.SelectedItem.ToString = "Heated")
    End Sub

    Private Sub SpaceBelowCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The selected item object itself is stored, not its text.
        m_EditedArea.ExposedSpaceBelow = SpaceBelowCombo.SelectedItem
    End Sub

    'The ceiling area can only be entered when the space above is not heated
    Private Sub UpdateCeilingAreaInputEnabled(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The same "Heated" literal as in SpaceAboveCombo_SelectedIndexChanged; a ceiling area is
        ' entered only when the space above is unheated.
        CeilingAreaInputBox.Enabled = (SpaceAboveCombo.SelectedItem.ToString <> "Heated")
    End Sub

#End Region

#Region "Update"
    Private Sub quickDesignAreaHeatingPipe_HeatingPipeChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.UpdatePreview()
    End Sub

    Private Sub OnHeatlossMethodChanged(sender As Object, e As EventArgs)
        ' The document design is recalculated before the preview is redrawn, so the preview
        ' reflects the new heat loss method.
        App.AW.UpdateDocumentDesign()

        Me.UpdatePreview()
    End Sub

    Private Sub GetManualHeatloss(sender As Object, e As EventArgs)
        If LoopCADAddOnBase.Instance.IsSpreadsheetHeatlossEnabled Then
            ' This runs only when spreadsheet heat loss is enabled. The document design is updated
            ' before the preview, so the preview shows the recalculated values.
            m_EditedArea.IsManualHeatloss = False

            App.AW.UpdateDocumentDesign()
            Me.UpdatePreview()
        End If
    End Sub

#End Region

#Region "Reset Ceiling Area Button"

    ''' <summary>
    ''' Resets the value in the ceiling area input box to the default automaitically determined value
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub OnClick_ResetExposedCeilingAreaButton(sender As Object, e As EventArgs) Handles ExposedCeilingAreaResetButton.Click
        ' Setting this to Nothing removes the user's override. The button is then hidden and the
        ' preview is redrawn with the reset value.
        Me.m_EditedArea.NetCeilingArea = Nothing
        Me.CeilingAreaInputBox.Refresh()

        Me.ExposedCeilingAreaResetButton.Visible = False

        UpdatePreview()
    End Sub

    ''' <summary>
    ''' Shows or hides the reset  exposed ceiling area button. 
    ''' </summary>
    Private Sub UpdateResetButtonVisibility()
        ' The reset button is shown only while BaseCeilingAreaValue holds a value.
        If Me.m_EditedArea.BaseCeilingAreaValue Is Nothing Then
            Me.ExposedCeilingAreaResetButton.Visible = False
        Else
            Me.ExposedCeilingAreaResetButton.Visible = True
        End If
    End Sub

    Private Sub OnValidated_CeilingAreaInputBox(sender As Object, e As EventArgs) Handles CeilingAreaInputBox.Validated
        'Check if the reset button needs to be made visible with changes to the ceiling area
        Me.UpdateResetButtonVisibility()
    End Sub


#End Region

#Region "Event handlers for radiant heat panel and structure"
    ''' <summary>
    ''' This flag is shared by the reset link and the apply-to-all link. Once either handler sets it
    ''' to True, both links report themselves hidden the next time their visibility is checked.
    ''' </summary>
    Private m_IsApplied As Boolean

    Private Sub IgnoreEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

#End Region

#Region "Suspended Panel Apply to All"

    ''' <summary>
    ''' Applies the current radiant panel structure insulation settings to all other suspended panels assigned to floor heating.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub SuspendedPanelApplyAllLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles SuspendedPanelApplyAllLinkLabel.LinkClicked
        For Each floorplan As FloorplanDrawing In Me.m_EditedArea.Document.Floorplans
            For Each area As QuickDesignArea In floorplan.QuickDesignAreas
                ' This skips the current area and any area whose panel has no primary insulation
                ' layer. Only the Rv value is copied, so each area keeps its own layer object.
                ' m_EditedPanelStructure must already be set when the link is clicked.
                If area.StructureType = Me.m_EditedArea.StructureType AndAlso Not area Is Me.m_EditedArea AndAlso Not area.FloorHeatingPanel.RadiantPanel.PanelStructure.PrimaryInsulationLayer Is Nothing Then
                    area.FloorHeatingPanel.RadiantPanel.PanelStructure.PrimaryInsulationLayer.Rv = Me.m_EditedPanelStructure.PrimaryInsulationLayer.Rv
                End If
            Next
        Next

        ' Setting the shared flag also hides the reset link the next time it checks its
        ' visibility.
        m_IsApplied = True
        SuspendedPanelApplyAllLinkLabel.Visible = Not m_IsApplied
    End Sub

#End Region

End Class
