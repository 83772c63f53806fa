' Connects a room-properties panel for radiant heating to three view objects: radiant, general and
' floor properties. SetDBind stores the views, creates handles for panels that start hidden, then
' binds each control to a view property. The bindings apply only when the room's heating type is a
' single Radiant value. User edits to the check boxes are written back by hand. Buttons hand
' editing off to the radiant view. In quick-design mode, spacing changes flow both ways between
' the radiant view and the quick-design settings control.
Imports System.Reflection
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.PropertyControls.BindingWrapperClasses

Namespace PropertyControls

Friend Class MJRadiantRoomsDlgControl
	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

	End Sub


	''' <summary>
	''' Name used as the key into the heat-loss method collection when the covering construction
	''' button is clicked; empty until SetDBind supplies it.
	''' </summary>
	Public HeatLoadMethodName As String = String.Empty


	''' <summary>
	''' Declared WithEvents so the Handles clause on m_RadiantBinder.PanelChanged is wired
	''' automatically when SetDBind assigns the views; SetDataBindings dereferences all three, so
	''' SetDBind must run first.
	''' </summary>
	Private WithEvents m_FloorBinder As MJFloorPropertiesView

	Private WithEvents m_RadiantBinder As MJRadiantPropertiesView

	Private WithEvents m_GeneralRoomProperties As MJGeneralPropertiesView

	''' <summary>
	''' Entry point for the host: stores the views and the method name, then builds handles before
	''' binding so hidden panels receive their binding values.
	''' </summary>
	Public Sub SetDBind(radiantpanelBind As MJRadiantPropertiesView, generalBind As MJGeneralPropertiesView, floorBind As MJFloorPropertiesView, heatlossMehodName As String)
		' Both notice labels are moved onto FlowLayoutPanel2's position so whichever notice is
		' shown occupies the same spot as the property panel it replaces.
		RadiantNotAvailableLabelX.Location = New Point(FlowLayoutPanel2.Location.X, FlowLayoutPanel2.Location.Y)
		NoPanelsLabelX.Location = New Point(FlowLayoutPanel2.Location.X, FlowLayoutPanel2.Location.Y)
		HeatLoadMethodName = heatlossMehodName
		m_RadiantBinder = radiantpanelBind
		m_FloorBinder = floorBind
		m_GeneralRoomProperties = generalBind
		' Must precede SetDataBindings; bindings added to a control without a handle on a hidden
		' panel may not take effect until it is shown.
		InitializeLayout()
		SetDataBindings()
	End Sub

	''' <summary>
	''' Calls the non-public CreateControl(Boolean) with True so the control is created even while
	''' it is hidden. This lets bindings on panels that start invisible take effect. Where the
	''' method does not exist (Mono), reading Handle creates the handle.
	''' </summary>
	Private Sub CreateControlRecursive(control As Control)
		Dim mi As MethodInfo = control.GetType().GetMethod("CreateControl", BindingFlags.Instance Or BindingFlags.NonPublic)
		If mi Is Nothing Then control.Handle.ToInt64() : Return
		Dim pi As ParameterInfo() = mi.GetParameters()
		mi.Invoke(control, New Object() {True})
	End Sub

	''' <summary>
	''' Forces handle creation for every panel or label whose Visible property is later bound, since
	''' several of them can start hidden.
	''' </summary>
	Private Sub InitializeLayout()
		CreateControlRecursive(IncludeBackLossesPanel)
		CreateControlRecursive(InsulationSlabPanel)
		CreateControlRecursive(BasementInsulationPanel)
		CreateControlRecursive(PanelInsualtionPanel)
		CreateControlRecursive(SlabPanelInsulationPanel)
		CreateControlRecursive(DesignSpacingPanel)
		CreateControlRecursive(AutoSupplementalPanel)
		CreateControlRecursive(ActualSurfaceTempMeasureLabel)
		CreateControlRecursive(ActualSurfaceTempLabelX)
		CreateControlRecursive(CircuitLayoutPanel)
		CreateControlRecursive(QuickDesignPanel)

	End Sub

	''' <summary>
	''' Safe to call repeatedly: each control's bindings are cleared before being added, because
	''' WinForms throws when a second binding targets the same control property.
	''' </summary>
	Public Sub SetDataBindings()


		' Resets the spacing-change flags each time bindings are rebuilt; the quick-design spacing
		' handler below sets QDSpacingChanged back to True.
		m_RadiantBinder.QDSpacingChanged = False
		m_RadiantBinder.LayoutSpacingChanged = False
		' When the heating type has mixed values or is not Radiant, no bindings are made and the
		' controls keep their designer state.
		If m_GeneralRoomProperties.HeatingTypeHasMultipleValues = False AndAlso m_GeneralRoomProperties.HeatingType Is HeatingType.Radiant Then

			RadiantNotAvailableLabelX.Visible = False
			NoPanelsLabelX.Visible = False
			FlowLayoutPanel2.Visible = True

			IncludbacklossCheckboxX2.DataBindings.Clear()
			IncludbacklossCheckboxX2.DataBindings.Add("CheckState", m_RadiantBinder, "IncludeBacklossesCheckState")
			IncludeBackLossesPanel.DataBindings.Clear()
			IncludeBackLossesPanel.DataBindings.Add("Visible", m_RadiantBinder, "IsIncludeBackLossVisible")

			BackLossPercentComboBoxEx.DataBindings.Clear()
			BackLossPercentComboBoxEx.DataBindings.Add("DataSource", m_RadiantBinder, "BackLossItemList")
			BackLossPercentComboBoxEx.DataBindings.Add("Enabled", m_RadiantBinder, "IsBackLossPercentEnabled")
			BackLossPercentComboBoxEx.DataBindings.Add("SelectedItem", m_RadiantBinder, "BackLossPercent")

			IsAutoBackLossCheckBoxX.DataBindings.Clear()
			' Formatting is enabled and the source updates on property change, so enabling follows
			' the view immediately.
			IsAutoBackLossCheckBoxX.DataBindings.Add("Enabled", m_RadiantBinder, "IsEnabledIsAutoBacklossCheck", True, DataSourceUpdateMode.OnPropertyChanged)
			' CheckState is copied once instead of bound; the CheckedChangedEx handler writes user
			' changes back and ignores changes whose event source is code.
			IsAutoBackLossCheckBoxX.CheckState = m_RadiantBinder.IsAutoBackLoss


			PanelTypeTextBox.DataBindings.Clear()
			PanelTypeTextBox.DataBindings.Add("Text", m_RadiantBinder, "PanelStructureName")
			PanelTypeTextBox.DataBindings.Add("Enabled", m_RadiantBinder, "IsPanelTypeEnabled")

			CoveringBuildingConstructionInputTextBox.DataBindings.Clear()
			CoveringBuildingConstructionInputTextBox.BindValue(m_RadiantBinder, "FloorCoveringRV", Belderio.CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
			' Marks the covering input as an insulation construction, matching the insulation
			' template used for its value.
			CoveringBuildingConstructionInputTextBox.StructureType = StructureConstructionTypes.Insulation

			InsulationSlabPanel.DataBindings.Clear()
			' Slab and basement fields come from the floor view, not the radiant view, so their
			' visibility follows the floor's own flags.
			InsulationSlabPanel.DataBindings.Add("Visible", m_FloorBinder, "AreSlabFieldsVisible")
			SlabInsulationMeasureInputTextBox.BindValue(m_FloorBinder, "InsulationSlab", Belderio.CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
			BasementInsulationMeasureInputTextBox.BindValue(m_FloorBinder, "InsulationBasement", Belderio.CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
			BasementInsulationPanel.DataBindings.Clear()
			BasementInsulationPanel.DataBindings.Add("Visible", m_FloorBinder, "AreBasementFieldsVisible")


			PanelInsualtionPanel.DataBindings.Clear()
			PanelInsulationMeasureInputTextBox.DataBindings.Clear()

			' Each insulation input has two bindings: the panel's visibility and the text box's
			' enabled state, which the radiant view controls separately.
			PanelInsualtionPanel.DataBindings.Add("Visible", m_RadiantBinder, "IsInsulationFloorPanelVisible")
			PanelInsulationMeasureInputTextBox.BindValue(m_RadiantBinder, "InsulationFloorPanel", Belderio.CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
			PanelInsulationMeasureInputTextBox.DataBindings.Add("Enabled", m_RadiantBinder, "IsInsulationFloorPanelEnabled")

			SlabPanelInsulationPanel.DataBindings.Clear()
			SlabPanelInsulationMeasureInputTextBox.DataBindings.Clear()
			SlabPanelInsulationPanel.DataBindings.Add("Visible", m_RadiantBinder, "IsInsulationSlabPanelVisible")
			SlabPanelInsulationMeasureInputTextBox.BindValue(m_RadiantBinder, "InsulationSlabPanel", Belderio.CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
			SlabPanelInsulationMeasureInputTextBox.DataBindings.Add("Enabled", m_RadiantBinder, "IsInsulationSlabPanelEnabled")


			DesignSpacingMeasureInputComboBox.DataBindings.Clear()
			' The spacing template comes from the radiant view itself, so spacing displays in
			' whatever unit the view provides; the actual-spacing label below uses the same
			' template.
			DesignSpacingMeasureInputComboBox.BindValue(m_RadiantBinder, "DesignSpacing", m_RadiantBinder.SpacingInputTemplate)

			DesignSpacingPanel.DataBindings.Clear()
			DesignSpacingPanel.DataBindings.Add("Visible", m_RadiantBinder, "IsDesignSpacingVisible")



			MaxSurfaceTempMeasureInputTextBox.DataBindings.Clear()
			MaxSurfaceTempMeasureInputTextBox.BindValue(m_RadiantBinder, "TempSurfaceMax", LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate)
			AutoSupplementalCheckBox.DataBindings.Clear()
			SupplementalMeasureInputTextBox.DataBindings.Clear()
			AutoSupplementalCheckBox.DataBindings.Clear()
			' As with the back-loss check, the auto-supplemental state is copied here and written
			' back only through its change handler.
			AutoSupplementalCheckBox.CheckState = m_RadiantBinder.IsAutoSupplemental
			SupplementalMeasureInputTextBox.BindValue(m_RadiantBinder, "SupplementalHeat", Belderio.CAD.Application.App.AW.MeasureInputTemplates.HeatLossTemplate)
			AutoSupplementalCheckBox.DataBindings.Add("Enabled", m_RadiantBinder, "IsEnabledIsAutoSupplementalCheck", True, DataSourceUpdateMode.OnPropertyChanged)
			SupplementalMeasureInputTextBox.DataBindings.Add("Enabled", m_RadiantBinder, "IsSupplementalHeatEnabled", True, DataSourceUpdateMode.OnPropertyChanged)

			AutoSupplementalPanel.DataBindings.Clear()
			AutoSupplementalPanel.DataBindings.Add("Visible", m_RadiantBinder, "IsSupplementalHeatVisible")

			' The remaining measure labels are read-only displays of computed view values:
			' spacing, outputs, temperatures and back losses.
			ActualSpacingMeasureLabel.BindValue(m_RadiantBinder, "ActualSpacing", m_RadiantBinder.SpacingInputTemplate)

			RequiredPanelOutputMeasureLabel.BindValue(m_RadiantBinder, "TotalRequiredPanelOutput", Belderio.CAD.Application.App.AW.MeasureInputTemplates.HeatLossTemplate)
			RequiredPanelUnitOutputMeasureLabel.BindValue(m_RadiantBinder, "TotalRequiredPanelOutputUnit", Belderio.CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)

			If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign = False Then
				ActualPanelOutputMeasureLabel.BindValue(m_RadiantBinder, "TotalActualPanelOutput", Belderio.CAD.Application.App.AW.MeasureInputTemplates.HeatLossTemplate)
				ActualPanelUnitOutputMeasureLabel.BindValue(m_RadiantBinder, "TotalActualPanelOutputUnit", Belderio.CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)
			Else
				''Hide this information if we are using quick design because the actual output equals the required output
				Panel15.Visible = False
			End If


			RequiredWaterTempMeasureLabel.BindValue(m_RadiantBinder, "TempWaterReq", LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)


			RequiredSurfaceTempMeasureLabel.BindValue(m_RadiantBinder, "TempSurfaceReq", Belderio.CAD.Application.App.AW.MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)


			ActualSurfaceTempLabelX.DataBindings.Clear()
			ActualSurfaceTempMeasureLabel.DataBindings.Clear()
			ActualSurfaceTempMeasureLabel.BindValue(m_RadiantBinder, "TempSurfaceActual", Belderio.CAD.Application.App.AW.MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
			' The value and its caption share one visibility source so they appear and disappear
			' together.
			ActualSurfaceTempMeasureLabel.DataBindings.Add("Visible", m_RadiantBinder, "IsTempSurfaceActualVisible")
			ActualSurfaceTempLabelX.DataBindings.Add("Visible", m_RadiantBinder, "IsTempSurfaceActualVisible")

			BackLossesMeasureLabel.BindValue(m_RadiantBinder, "TotalBacklosses", Belderio.CAD.Application.App.AW.MeasureInputTemplates.HeatLossTemplate)
			BackLossesUnitMeasureLabel.BindValue(m_RadiantBinder, "TotalBacklossesUnit", Belderio.CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)

			RecoveredBackLossMeasureLabel2.BindValue(m_RadiantBinder, "RecoveredPanelLosses", Belderio.CAD.Application.App.AW.MeasureInputTemplates.HeatLossTemplate)
			RecoveredBackLossUnitMeasureLabel2.BindValue(m_RadiantBinder, "RecoveredPanelLossesUnit", Belderio.CAD.Application.App.AW.MeasureInputTemplates.UnitLoadTemplate)

			CircuitLayoutDescriptionLabelX2.DataBindings.Clear()
			CircuitLayoutDescriptionLabelX2.DataBindings.Add("Text", m_RadiantBinder, "CircuitLayoutDescription")
			LayoutSettingsButton2.DataBindings.Clear()
			LayoutSettingsButton2.DataBindings.Add("Enabled", m_RadiantBinder, "IsCircuitSettingsEnabled")
			CircuitLayoutPanel.DataBindings.Clear()
			CircuitLayoutPanel.DataBindings.Add("Visible", m_RadiantBinder, "IsCircuitSettingsVisible")


			' QuickDesignPanel is among the panels given a handle in InitializeLayout, so its
			' bound visibility applies even while hidden.
			QuickDesignPanel.DataBindings.Clear()
			QuickDesignPanel.DataBindings.Add("Visible", m_RadiantBinder, "IsQuickDesignVisible")
		End If


	End Sub

	''' <summary>
	''' Only changes made by the user are pushed to the view; programmatic updates are skipped to
	''' avoid writing the value back in a loop.
	''' </summary>
	Private Sub IncludbacklossCheckboxX2_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles IncludbacklossCheckboxX2.CheckedChangedEx
		If e.EventSource <> DevComponents.DotNetBar.eEventSource.Code Then
			m_RadiantBinder.IncludeBacklossesCheckState = e.NewChecked.CheckState
		End If
	End Sub

	''' <summary>
	''' Construction editing is delegated to the radiant view, with this control passed as the
	''' owner.
	''' </summary>
	Private Sub PanelTypeTextBox_ButtonCustomClick(sender As Object, e As EventArgs) Handles PanelTypeTextBox.ButtonCustomClick
		m_RadiantBinder.EditPanelConstruction(Me)
	End Sub

	Private Sub LayoutSettingsButton2_Click(sender As Object, e As EventArgs) Handles LayoutSettingsButton2.Click
		m_RadiantBinder.EditCircuitLayout(Me)
	End Sub

	''' <summary>
	''' Looks up the heat-loss method named in HeatLoadMethodName to obtain its construction
	''' selection controls, then opens the selection on the clicked box.
	''' </summary>
	Private Sub CoveringBuildingConstructionInputTextBox_ButtonClick(sender As Object, e As EventArgs) Handles CoveringBuildingConstructionInputTextBox.ButtonClick
		Dim ConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox = DirectCast(sender, Belderio.Heatloss.UI.BuildingConstructionInputTextBox)
		Dim hlm As IHeatlossMethod = LoopCADAddOnBase.HeatlossMethods(True).Item(HeatLoadMethodName)
		Dim selected As Boolean = ConstructionInput.SelectConstruction(ConstructionInput, Belderio.CAD.Application.App.AW.MeasureDisplayTemplates, hlm.ConstructionSelectionControls, Belderio.CAD.Application.App.AW.MainAddOn.SettingsPath)

		' Quick-design panel temperature is recalculated after the dialog closes, whether or not a
		' construction was chosen.
		m_RadiantBinder.AutoCalcQuickDesignPanelTemp()
	End Sub

	Private Sub IsAutoBackLossCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles IsAutoBackLossCheckBoxX.CheckedChangedEx
		If e.EventSource <> DevComponents.DotNetBar.eEventSource.Code Then
			m_RadiantBinder.IsAutoBackLoss = IsAutoBackLossCheckBoxX.CheckState
		End If
	End Sub

	Private Sub AutoSupplementalCheckBox_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles AutoSupplementalCheckBox.CheckedChangedEx
		If e.EventSource <> DevComponents.DotNetBar.eEventSource.Code Then
			m_RadiantBinder.IsAutoSupplemental = AutoSupplementalCheckBox.CheckState
		End If
	End Sub

	''' <summary>
	''' Setting the flag before recalculating lets the radiant view tell a quick-design spacing edit
	''' apart from a layout spacing edit.
	''' </summary>
	Private Sub QuickDesignRoomSettings1_SpacingChanged(sender As Object, e As EventArgs) Handles QuickDesignRoomSettings1.SpacingChanged
		m_RadiantBinder.QDSpacingChanged = True
		m_RadiantBinder.AutoCalcQuickDesignPanelTemp()
	End Sub

	''' <summary>
	''' The radiant view raises PanelChanged with new spacing; in quick-design mode that spacing and
	''' its template are pushed into the quick-design settings control.
	''' </summary>
	Private Sub m_RadiantBinder_PanelChanged(spacingChangedEventArgs As MJRadiantPropertiesView.SpacingChangedEventArgs) Handles m_RadiantBinder.PanelChanged
		If Belderio.CAD.Application.App.AW.CurrentDocument.RadiantQuickDesign = True Then
			''Set the spacing in this control
			QuickDesignRoomSettings1.PanelChanged(spacingChangedEventArgs.NewSpacing, spacingChangedEventArgs.NewSpacingTemplate)
		End If
	End Sub


End Class
End Namespace
