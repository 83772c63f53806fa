' Implements a WinForms editor panel for one skylight. It works through a binding view object
' rather than the skylight itself. BindWrapper stores the view, a heat-loss method id and a
' construction-visibility flag, then RefreshControls binds or fills every field. Every handler
' dereferences m_SkylightBinder, so BindWrapper must run before the user interacts. Combo
' selections are written back to the view by hand in SelectionChangeCommitted handlers, and
' UpdateControlEnabled re-reads the view's enable flags afterwards. Deletion is only confirmed
' here and then raised as an event for the owner to carry out.
Imports System.ComponentModel
Imports Belderio.CAD.Application

Namespace PropertyControls
Friend Class CSA2012SkylightPropertiesControl

	Private WithEvents m_SkylightBinder As BindingWrapperClasses.CSA2012SkylightPropertiesView

	''' <summary>
	''' An empty value means no explicit method was supplied, and the document default is used
	''' instead.
	''' </summary>
	Private m_HeatLossMethodID As String = String.Empty

	Public Event DeleteSkylight(sender As Object, e As EventArgsClasses.CSA2012DeleteSkylightEventArgs)

#Region "Binding"

	''' <summary>
	''' Returns the id given to BindWrapper, or the current document's design setting when that id
	''' is null or empty. The fallback is evaluated on every read, not cached.
	''' </summary>
	Private Property HeatlossMethodID As String
		Get
			If String.IsNullOrEmpty(m_HeatLossMethodID) Then
				Return App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
			Else
				Return m_HeatLossMethodID
			End If
		End Get
		Set(ByVal value As String)
			m_HeatLossMethodID = value
		End Set
	End Property

	Private m_ShowConstruction As Boolean = True

	Public Sub BindWrapper(skylightBinder As BindingWrapperClasses.CSA2012SkylightPropertiesView, methodID As String, showConstruction As Boolean)
		m_SkylightBinder = skylightBinder
		m_HeatLossMethodID = methodID
		m_ShowConstruction = showConstruction
		RefreshControls()
	End Sub


	''' <summary>
	''' Can be called repeatedly: existing bindings on the name, tilt and coverage controls are
	''' cleared before being re-added, because WinForms rejects a second binding to the same
	''' property.
	''' </summary>
	Public Sub RefreshControls()

		'Name
		SkylightNameLabelX.DataBindings.Clear()
		SkylightNameLabelX.DataBindings.Add("Text", m_SkylightBinder, "Name")

		'Construction
		If m_ShowConstruction Then
			SkylightConstructionInputTextBox.BindValue(m_SkylightBinder, "SkylightConstruction", App.AW.MeasureInputTemplates.InsulationInputTemplate)
			SkylightConstructionInputTextBox.Selected = m_SkylightBinder.SkylightConstruction
			SkylightConstructionInputTextBox.StructureType = HeatLoss.StructureConstructionTypes.Skylight
			SkylightConstructionInputTextBox.Visible = True
			ConstructionLabelX.Visible = True
		Else
			SkylightConstructionInputTextBox.Visible = False
			ConstructionLabelX.Visible = False
		End If

		'Dimensions
		TiltTextBoxX.DataBindings.Clear()
		LengthMeasureInputTextBox.BindValue(m_SkylightBinder, "Length", LoopCADAddOnBase.MeasureInputTemplates.GenericLengthTemplate)
		WidthMeasureInputTextBox.BindValue(m_SkylightBinder, "Width", LoopCADAddOnBase.MeasureInputTemplates.GenericLengthTemplate)
		TiltTextBoxX.DataBindings.Add(New System.Windows.Forms.Binding("Text", m_SkylightBinder, "Tilt"))

		'Internal Shading
		InternalShadingComboBoxEx.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(HeatLoss.ManualJ.Fenestration.InternalShading))
		InternalShadingComboBoxEx.DisplayMember = "Value"
		InternalShadingComboBoxEx.ValueMember = "Key"
		' Set once rather than bound; the view only changes when InternalShadingChanged writes the
		' new value.
		InternalShadingComboBoxEx.SelectedValue = m_SkylightBinder.InternalShading
		'Handle InternalCoverageBinging
		LoadCoveragePercentages(InternalCoverageComboBoxEx)
		InternalCoverageComboBoxEx.DataBindings.Clear()
		' The view's InternalShadingCoverage is bound to strings such as "30%", as produced by
		' LoadCoveragePercentages.
		InternalCoverageComboBoxEx.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", m_SkylightBinder, "InternalShadingCoverage"))
		InternalShadingPanel.Visible = False

		'Exposure
		ExposureComboBoxEx.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(HeatLoss.ManualJ.Fenestration.Exposure))
		ExposureComboBoxEx.DisplayMember = "Value"
		ExposureComboBoxEx.ValueMember = "Key"
		ExposureComboBoxEx.SelectedValue = m_SkylightBinder.Exposure
		AreaMeasureLabel.BindValue(m_SkylightBinder, "Area", LoopCADAddOnBase.MeasureInputTemplates.SkylightAreaInputTemplate)
		UpdateControlEnabled()
	End Sub

	Private Sub UpdateControlEnabled()
		InternalCoverageComboBoxEx.Enabled = m_SkylightBinder.IsInternalShadingCoverageEnabled
		ExposureComboBoxEx.Enabled = m_SkylightBinder.IsExposureEnabled
	End Sub

	Private Sub OnConstructionButtonClick(sender As Object, e As EventArgs) Handles SkylightConstructionInputTextBox.ButtonClick
		'The user has clicked on the construction button.
		Dim BCITxt = DirectCast(sender, Heatloss.UI.BuildingConstructionInputTextBox)
		' HeatlossMethodID goes through the property's fallback, so a BindWrapper call with an
		' empty id still resolves to the document's method.
		Dim HeatLossMethod = HeatlossMethods(True)(HeatlossMethodID)
		Dim DResult As DialogResult
		DResult = BCITxt.SelectConstruction(BCITxt, App.AW.MeasureDisplayTemplates, HeatLossMethod.ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)
		' Only OK copies the choice into the view; a cancelled dialog leaves the skylight's
		' construction unchanged.
		If DResult = Windows.Forms.DialogResult.OK Then
			m_SkylightBinder.SkylightConstruction = BCITxt.Selected
		End If
	End Sub

	Private Sub InternalShadingChanged(sender As Object, e As EventArgs) Handles InternalShadingComboBoxEx.SelectionChangeCommitted
		m_SkylightBinder.InternalShading = InternalShadingComboBoxEx.SelectedValue
		UpdateControlEnabled()
	End Sub

	''' <summary>
	''' Runs after the tilt box passes validation and refreshes which controls are enabled from the
	''' view.
	''' </summary>
	Private Sub InternalCoverageChanged(sender As Object, e As EventArgs) Handles TiltTextBoxX.Validated
		UpdateControlEnabled()
	End Sub

	Private Sub LoadCoveragePercentages(comboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx)
		comboBoxEx.Items.Clear()
		' Step 10 from 0 to 100 yields eleven items, "0%" through "100%".
		For i = 0 To 100 Step 10
			comboBoxEx.Items.Add(i & "%")
		Next
	End Sub
#End Region

	Private Sub TiltTextBoxX_Validating(sender As Object, e As CancelEventArgs) Handles TiltTextBoxX.Validating
		Dim tiltDbl As Double
		If Double.TryParse(TiltTextBoxX.Text, tiltDbl) Then
			' For example, 95 sets the error and cancels, keeping focus in the box, while 45
			' clears any earlier error. The bounds 0 and 90 themselves are accepted.
			If tiltDbl < 0 Or tiltDbl > 90 Then
				ErrorProvider1.SetError(TiltTextBoxX, "The value for tilt must be between 0 and 90 degrees.")
				e.Cancel = True
			Else
				ErrorProvider1.SetError(TiltTextBoxX, "")
			End If
		Else
			' Non-numeric text such as "abc" fails TryParse and is rejected the same way.
			ErrorProvider1.SetError(TiltTextBoxX, "The value for tilt must be a numeric value between 0 and 90 degrees.")
			e.Cancel = True
		End If
	End Sub

	Private Sub RemoveButton_Click(sender As Object, e As EventArgs) Handles RemoveButton.Click
		'Raise the event to delete the skylight that holds this.
		If MsgBox("Are you sure you want to delete " & m_SkylightBinder.Name & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Skylight?") = MsgBoxResult.Yes Then
			' The control removes nothing itself; the DeleteSkylight handler receives the bound
			' view and decides what happens.
			RaiseEvent DeleteSkylight(Me, New EventArgsClasses.CSA2012DeleteSkylightEventArgs(m_SkylightBinder))
		End If
	End Sub

	Private Sub ExposureComboBoxEx_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ExposureComboBoxEx.SelectionChangeCommitted
		' Unlike the internal shading handler, this does not call UpdateControlEnabled.
		m_SkylightBinder.Exposure = ExposureComboBoxEx.SelectedValue
	End Sub
End Class
End Namespace
