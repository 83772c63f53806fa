' Builds the floor-properties panel for one or more selected floor rooms by tying its controls to
' two view objects, a floor view and a radiant view, which supply both the values and the
' per-field visibility and enabled flags. Create stores the view name and both views, forces the
' panels' handles to exist, then BindingData wires every control, so both views must be set before
' any binding or event handler runs. The two combo boxes are not data-bound: they are filled and
' selected by hand, user choices are pushed back in SelectionChangeCommitted, and floor-view
' PropertyChanged events move the space-below selection the other way. Button handlers open
' construction, panel and slab-insulation editors or the ambient-temperature dialog, then write
' results into the views.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Heatloss
Imports Belderio.Library
Imports Belderio.Units



Namespace PropertyControls
Partial Class MJFloorRoomsDlgContro

    ''' <summary>
    ''' Set by Create and used by the construction button handler as the key that picks the
    ''' heat-loss method whose selection controls are offered.
    ''' </summary>
    Public viewname As String = String.Empty
    ''' <summary>
    ''' WithEvents, so assigning a new view in Create unhooks the old one and routes this view's
    ''' PropertyChanged to m_FloorBinder_PropertyChanged.
    ''' </summary>
    Private WithEvents m_FloorBinder As BindingWrapperClasses.MJFloorPropertiesView
    ''' <summary>
    ''' Radiant view behind the panel-type text box and the floor insulation panel; the floor view
    ''' drives everything else.
    ''' </summary>
    Private WithEvents m_RadiantBinder As BindingWrapperClasses.MJRadiantPropertiesView


    ''' <summary>
    ''' The order matters: both views must be stored before BindingData reads them, and BindingForm
    ''' runs first so each panel has a handle before its Visible binding is added.
    ''' </summary>
    Public Sub Create(dataview As BindingWrapperClasses.MJFloorPropertiesView,
                      radiantview As BindingWrapperClasses.MJRadiantPropertiesView,
                      currentViewName As String)

        Me.viewname = currentViewName

        m_FloorBinder = dataview
        m_RadiantBinder = radiantview

        BindingForm()
        BindingData()

    End Sub

    Private Sub LoadControls(ByVal ctrl As Control)
        ' Calls the framework's non-public Control.CreateControl(Boolean) with True, which creates
        ' the handle even when the panel is hidden. Bindings added to a control whose handle has
        ' never been created may not push values, and several of these panels start hidden by
        ' binding. Where the method does not exist (Mono), reading Handle creates the handle.
        Dim create As Reflection.MethodInfo = ctrl.GetType.GetMethod("CreateControl",
                                                                     Reflection.BindingFlags.Instance Or
                                                                     Reflection.BindingFlags.NonPublic)
        If create Is Nothing Then ctrl.Handle.ToInt64() : Return
        Dim args As Reflection.ParameterInfo() = create.GetParameters()
        create.Invoke(ctrl, New Object() {True})
    End Sub

    ''' <summary>
    ''' Each panel listed here gets a Visible binding in BindingData; a new panel that can start
    ''' hidden by binding should be added here too.
    ''' </summary>
    Private Sub BindingForm()

        LoadControls(ConstructionTypePanel)
        LoadControls(CoveringRVPanel)
        LoadControls(FloorStructurePanel)

        LoadControls(PanelTypePanel)
        LoadControls(SpaceBelowPanel)
        LoadControls(DesignTempOverridesPanel)

        LoadControls(CrawlSpaceInsPanel)
        LoadControls(SlabInsulationPlacementPanel)
        LoadControls(SlabInsulPanel)
        LoadControls(FloorInsulationPanel)
        LoadControls(BasementInsulationPanel)

    End Sub

    ''' <summary>
    ''' Public so it can be called again to rebind; most sections clear a control's DataBindings
    ''' first, since WinForms throws if a second binding targets the same property of one control.
    ''' </summary>
    Public Sub BindingData()
        ' this is complicated, because we're allow multiple selection and the screen values display
        ' some checking

        ' construction type stuff
        Me.ConstructionTypeComboBoxEx.DataBindings.Clear()
        Me.ConstructionTypeComboBoxEx.DataSource = FloorplanDrawing.GetFloorplanTypeList
        Me.ConstructionTypeComboBoxEx.ValueMember = "Key"
        Me.ConstructionTypeComboBoxEx.DisplayMember = "Text"
        Me.ConstructionTypeComboBoxEx.SelectedValue = m_FloorBinder.FloorplanConstructionType.ToString

        ' bind the enabled state of the ConstructionTypeComboBoxEx to the floor view
        Me.ConstructionTypeComboBoxEx.DataBindings.Add("Enabled", m_FloorBinder, "IsConstructionTypeEnabled")
        ConstructionTypePanel.DataBindings.Clear()
        ConstructionTypePanel.DataBindings.Add("Visible", m_FloorBinder, "IsConstructionTypeVisible")

        ' Floor covering stuff
        Me.CoveringRVBuildingConstructionInputTextBox.DataBindings.Clear()

        ' Covering uses the AllowZero insulation template, while the floor construction box below
        ' uses InsulationInputTemplate.
        Me.CoveringRVBuildingConstructionInputTextBox.BindValue(m_FloorBinder, "FloorCovering", App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
        ' This box and the floor construction box share one ButtonClick handler that works on the
        ' sender, so each box carries its own StructureType.
        Me.CoveringRVBuildingConstructionInputTextBox.StructureType = HeatLoss.StructureConstructionTypes.FloorCovering

        Me.CoveringRVBuildingConstructionInputTextBox.DataBindings.Add("Enabled", m_FloorBinder, "IsFloorCoveringEnabled")
        Me.CoveringRVPanel.DataBindings.Clear()
        Me.CoveringRVPanel.DataBindings.Add("Visible", m_FloorBinder, "IsFloorCoveringVisible")


        ' Floor construction stuff
        Me.FloorConstructionBuildingConstructionInputTextBox.DataBindings.Clear()

        Me.FloorConstructionBuildingConstructionInputTextBox.BindValue(m_FloorBinder, "FloorConstruction", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        Me.FloorConstructionBuildingConstructionInputTextBox.StructureType = HeatLoss.StructureConstructionTypes.FloorConstruction
        Me.FloorConstructionBuildingConstructionInputTextBox.DataBindings.Add("Enabled", m_FloorBinder, "IsFloorConstructionEnabled")
        Me.FloorStructurePanel.DataBindings.Clear()
        Me.FloorStructurePanel.DataBindings.Add("Visible", m_FloorBinder, "IsFloorConstructionVisible")


        Me.PanelTypeTextBoxX.DataBindings.Clear()
        ' Shows the radiant view's panel structure name; editing happens through the box's custom
        ' button, not by typing.
        Me.PanelTypeTextBoxX.DataBindings.Add("Text", m_RadiantBinder, "PanelStructureName")
        Me.PanelTypeTextBoxX.DataBindings.Add("Enabled", m_RadiantBinder, "IsPanelTypeEnabled")
        Me.PanelTypePanel.DataBindings.Clear()
        Me.PanelTypePanel.DataBindings.Add("Visible", m_RadiantBinder, "IsPanelTypeVisible")


        ' ambient space
        Me.SpaceBelowComboBoxEx.DataSource = Me.m_FloorBinder.SpaceBelowList
        Me.SpaceBelowComboBoxEx.DisplayMember = "Value"
        Me.SpaceBelowComboBoxEx.ValueMember = "Key"
        ' With no space below set, the combo keeps whatever item assigning DataSource selected,
        ' and nothing is written back because only SelectionChangeCommitted updates the view.
        If Me.m_FloorBinder.SpaceBelow IsNot Nothing Then
            Me.SpaceBelowComboBoxEx.SelectedValue = Me.m_FloorBinder.SpaceBelow.Key
        End If

        Me.SpaceBelowPanel.DataBindings.Clear()
        ' This panel is bound for both visibility and enabled state, unlike the other panels,
        ' which only bind Visible.
        Me.SpaceBelowPanel.DataBindings.Add("Visible", Me.m_FloorBinder, "AreSuspendedFieldsVisible")
        Me.SpaceBelowPanel.DataBindings.Add("Enabled", Me.m_FloorBinder, "IsSpaceBelowEnabled")

        ' exterior design temp overrides
        Me.DesignTempOverridesPanel.DataBindings.Clear()
        Me.DesignTempOverridesPanel.DataBindings.Add("Visible", Me.m_FloorBinder, "AreDesignTempOverridesVisible")
        ' The winter and summer boxes take their input templates from the floor view, not from the
        ' shared application templates.
        Me.ExteriorWinterTempMeasureInputTextBox.BindValue(Me.m_FloorBinder, "ExteriorWinterTemp", Me.m_FloorBinder.ExteriorWinterTempOverrideInputTemplate)
        Me.ExteriorSummerTempMeasureInputTextBox.BindValue(Me.m_FloorBinder, "ExteriorSummerTemp", Me.m_FloorBinder.ExteriorSummerTempOverrideInputTemplate)


        ' Crawlspace
        Me.CrawlSpaceMeasureInputTextBox.DataBindings.Clear()
        Me.CrawlSpaceInsPanel.DataBindings.Clear()
        Me.CrawlSpaceLabelX.DataBindings.Clear()

        Me.CrawlSpaceMeasureInputTextBox.BindValue(Me.m_FloorBinder, "CrawlSpaceInsulation",
                                           App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
        Me.CrawlSpaceMeasureInputTextBox.DataBindings.Add("Enabled", Me.m_FloorBinder, "IsCrawlSpaceInsulationEnabled")
        Me.CrawlSpaceInsPanel.DataBindings.Add("Visible", Me.m_FloorBinder, "IsCrawlSpaceInsulationVisible")


        Me.SlabInsulationPlacementPanel.DataBindings.Clear()
        Me.SlabInsulPanel.DataBindings.Clear()
        ' Both slab panels follow the single AreSlabFieldsVisible flag, so they always show or
        ' hide together.
        Me.SlabInsulationPlacementPanel.DataBindings.Add("Visible", Me.m_FloorBinder, "AreSlabFieldsVisible")
        Me.SlabInsulPanel.DataBindings.Add("Visible", Me.m_FloorBinder, "AreSlabFieldsVisible")

        Me.InsulationPlacementTextBoxX.DataBindings.Clear()
        Me.InsulationPlacementTextBoxX.DataBindings.Add("Text", Me.m_FloorBinder, "InsulationPlacementSlab")

        Me.SlabInsulationMeasureInputTextBox.BindValue(Me.m_FloorBinder, "InsulationSlab", App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)


        ' This is a radiant control property
        Me.FloorInsulationPanel.DataBindings.Clear()
        Me.FLoorInsulationMeasureInputTextBox.DataBindings.Clear()
        ' Driven by the radiant view, unlike the neighbouring insulation fields, which use the
        ' floor view.
        Me.FloorInsulationPanel.DataBindings.Add("Visible", Me.m_RadiantBinder, "IsInsulationFloorPanelVisible")
        Me.FLoorInsulationMeasureInputTextBox.BindValue(Me.m_RadiantBinder, "InsulationFloorPanel", App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
        Me.FLoorInsulationMeasureInputTextBox.DataBindings.Add("Enabled", Me.m_RadiantBinder, "IsInsulationFloorPanelEnabled")

        ' Basement
        Me.BasementInsulationMeasureInputTextBox.BindValue(Me.m_FloorBinder, "InsulationBasement", App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
        Me.BasementInsulationPanel.DataBindings.Clear()
        Me.BasementInsulationPanel.DataBindings.Add("Visible", Me.m_FloorBinder, "AreBasementFieldsVisible")

    End Sub

    ''' <summary>
    ''' Opens the slab insulation dialog through the floor view, passing this control; the placement
    ''' text box only displays its result.
    ''' </summary>
    Private Sub Editor_frm_ButtonEditLoadConstruction_ButtonClick(sender As Object, e As EventArgs) Handles InsulationPlacementTextBoxX.ButtonCustomClick
        Me.m_FloorBinder.ShowInsulationSlabDlg(Me)
    End Sub

    ''' <summary>
    ''' Despite the name, bindings stay active: ReadValue pushes each data-source value into its
    ''' control, and only bindings on direct children of this control are visited, not those on
    ''' controls nested inside the panels.
    ''' </summary>
    Public Sub DisableDataBindings()
        For Each c As Control In Me.Controls
            For Each b As System.Windows.Forms.Binding In c.DataBindings
                b.ReadValue()
            Next
        Next
    End Sub


    Public ReadOnly Property Title As String
        Get
            Return "Floor Properties"
        End Get
    End Property

    Private Sub ButtonEditLoadConstruction_ButtonClick(sender As Object, e As EventArgs) Handles PanelTypeTextBoxX.ButtonCustomClick
        Me.m_RadiantBinder.EditPanelConstruction(Me)
    End Sub

    ''' <summary>
    ''' Shared by the covering and floor construction boxes; the cast throws if this handler is
    ''' wired to any other control type.
    ''' </summary>
    Private Sub Editor_frm_ComboBoxExFloorConstructionList_ButtonClick(sender As Object, e As EventArgs) Handles FloorConstructionBuildingConstructionInputTextBox.ButtonClick, CoveringRVBuildingConstructionInputTextBox.ButtonClick
        Dim uIBuildingConstructionInputTextBox As Heatloss.UI.BuildingConstructionInputTextBox = CType(sender, Heatloss.UI.BuildingConstructionInputTextBox)


        ' first version of select construction consolidated the data gathering process
        ' for the "Covering and Construction" var's it was found necessary to pull out the customization
        ' from the generalized algorithm

        ' pass control to UI component
        Dim heatlossMethods = LoopCADAddOnBase.HeatlossMethods
        ' The current view name selects the heat-loss method, whose ConstructionSelectionControls
        ' decide what the picker shows.
        Dim heatlossMethod_ As IHeatlossMethod = heatlossMethods(viewname)

        uIBuildingConstructionInputTextBox.SelectConstruction(
                uIBuildingConstructionInputTextBox,
                App.AW.MeasureDisplayTemplates,
                heatlossMethod_.ConstructionSelectionControls,
                App.AW.MainAddOn.SettingsPath)


        ' Rebinds the floor view after the picker closes, whether or not a construction was
        ' chosen.
        m_FloorBinder.BindData()

    End Sub

    Private Sub Editor_frm_ComboBoxEx1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ConstructionTypeComboBoxEx.SelectionChangeCommitted
        ' Late-bound: the item's tag, not its Key, supplies the new construction type, then the
        ' radiant view rebinds for that type.
        Me.m_FloorBinder.FloorplanConstructionType = Me.ConstructionTypeComboBoxEx.SelectedItem.tag

        Me.m_RadiantBinder.BindData()
    End Sub

    Private Sub Editor_frm_ComboBoxEx2_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles SpaceBelowComboBoxEx.SelectionChangeCommitted
        ' Stores the whole selected item, not only its key; if the view then raises
        ' PropertyChanged for SpaceBelow, the handler below re-selects the same key.
        Me.m_FloorBinder.SpaceBelow = Me.SpaceBelowComboBoxEx.SelectedItem
    End Sub

    ''' <summary>
    ''' Applies nothing unless the dialog returns OK; summer is written before winter, and the
    ''' dialog is disposed after either outcome.
    ''' </summary>
    Private Sub TempCustomizeLinkLabel_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TempCustomizeLinkLabel.LinkClicked

        Dim dlg As New UnconditionedSpaceAmbientDialog(True, True, App.AW.CurrentDocument.DesignSettings.DesignLocation)
        Dim result As DialogResult = dlg.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            UpdateSummerTemp(dlg.CoolingAmbientTemperature)
            UpdateWinterTemp(dlg.HeatingAmbientTemperature)
        End If
        dlg.Dispose()

    End Sub

    ''' <summary>
    ''' Writes the view first, then sets the text box directly; Update paints any pending
    ''' invalidation and Refresh repaints, so the new temperature shows at once.
    ''' </summary>
    Private Sub UpdateWinterTemp(temp As Belderio.Units.Measure(Of Belderio.Units.UnitTemperature))
        Me.m_FloorBinder.ExteriorWinterTemp = temp
        Me.ExteriorWinterTempMeasureInputTextBox.SetValue(temp)
        Me.ExteriorWinterTempMeasureInputTextBox.Update()
        Me.ExteriorWinterTempMeasureInputTextBox.Refresh()
    End Sub

    Private Sub UpdateSummerTemp(temp As Belderio.Units.Measure(Of Belderio.Units.UnitTemperature))
        Me.m_FloorBinder.ExteriorSummerTemp = temp
        Me.ExteriorSummerTempMeasureInputTextBox.SetValue(temp)
        Me.ExteriorSummerTempMeasureInputTextBox.Update()
        Me.ExteriorSummerTempMeasureInputTextBox.Refresh()
    End Sub

    ''' <summary>
    ''' Only SpaceBelow is handled here because its combo is not data-bound; a Nothing value clears
    ''' the selection, otherwise the item with the matching key is selected.
    ''' </summary>
    Private Sub m_FloorBinder_PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Handles m_FloorBinder.PropertyChanged

        Select Case e.PropertyName
            Case "SpaceBelow"
                If Me.m_FloorBinder.SpaceBelow IsNot Nothing Then
                    Me.SpaceBelowComboBoxEx.SelectedValue = Me.m_FloorBinder.SpaceBelow.Key
                Else
                    Me.SpaceBelowComboBoxEx.SelectedItem = Nothing
                End If
        End Select


    End Sub
    Private Sub PanelTypePanel_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelTypePanel.Paint
    End Sub
    Private Sub CoveringRVPanel_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles CoveringRVPanel.Paint
    End Sub
    Private Sub ConstructionTypePanel_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles ConstructionTypePanel.Paint
    End Sub
    Private Sub FloorStructurePanel_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles FloorStructurePanel.Paint

    End Sub
    Private Sub SpaceBelowPanel_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SpaceBelowPanel.Paint
    End Sub
End Class

End Namespace
