' Keeps a fresh-air requirement panel in step with the project's Manual J fresh-air settings: a
' combo box chooses between an air-change rate and a CFM flow, and only the matching measure box
' is shown. Initialize must run first, since it takes the settings object from the project and
' fills the combo box. Bind then attaches both boxes and selects the stored mode while Toggle is
' held off. Toggle reads the combo selection, converts the value of the mode being left into the
' new one through the above-grade volume, rebinds the shown box and records the mode.
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.UI
Imports Belderio.LoopCAD.LoopLayout
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Belderio.Units

Public Class InfiltrationManualJFreshAirController

#Region "Private Fields"
	Private _project As CADDocument
	Private _settings As JCodeFreshAirRequirements
	Private ReadOnly _flowModeComboBox As ComboBoxEx
	Private ReadOnly _airChangesInputBox As MeasureInputTextBox
	Private ReadOnly _flowRateInputBox As MeasureInputTextBox

	Private ReadOnly _showACHText As String = "Air Changes/Hr"
	Private ReadOnly _showCFMText As String = "CFM"

	''' <summary>
	''' These strings are passed to BindValue as property names of the fresh-air settings object, so
	''' they have to match those properties exactly.
	''' </summary>
	Private Const _propName_airChanges As String = "AirChanges"
	Private Const _propName_flowRate As String = "Flow"
	''' <summary>
	''' Cleared only while Bind sets the combo selection, so a Toggle call raised by that
	''' programmatic change does nothing and no value is converted.
	''' </summary>
	Private _enableEvents As Boolean = True
	''' <summary>
	''' When set, Toggle switches modes without converting, so each of the two settings keeps
	''' whatever value it already held.
	''' </summary>
	Private isSimpleMode As Boolean = False
#End Region

#Region "Constructor"
	Public Sub New(ByVal flowModeComboBox As ComboBoxEx, ByVal airChangesInputBox As MeasureInputTextBox,
	 ByVal flowRateInputBox As MeasureInputTextBox)
		_flowModeComboBox = flowModeComboBox
		_airChangesInputBox = airChangesInputBox
		_flowRateInputBox = flowRateInputBox
	End Sub
#End Region

#Region "Interface"
	Public Sub Initialize(ByVal project As CADDocument, ByVal simpleMode As Boolean)
		_project = project
		_settings = _project.DesignSettings.ManualJ.FreshAirRequirements

		'===== ===== Set up flow mode selection combo box
		isSimpleMode = simpleMode
		_flowModeComboBox.Items.Clear()
		_flowModeComboBox.Items.Add(_showACHText)
		_flowModeComboBox.Items.Add(_showCFMText)

		_flowRateInputBox.Margin = New Padding(3)
		_airChangesInputBox.Margin = New Padding(3)

		'===== ===== Update control visibilities
		UpdateControlVisibilities(CurrentFreshAirMode)
	End Sub

	Private Sub UpdateControlVisibilities(ByVal showACH As JFreshAirMode)
		Dim showACHInputs = (showACH = JFreshAirMode.AirChanges)
		_airChangesInputBox.Visible = showACHInputs
		_flowRateInputBox.Visible = Not showACHInputs
	End Sub

	Public Sub Bind()
		_airChangesInputBox.BindValue(_settings, _propName_airChanges, LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate)
		_flowRateInputBox.BindValue(_settings, _propName_flowRate, LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate)
		_enableEvents = False
		If _settings.FreshAirMode = JFreshAirMode.AirChanges Then
			_flowModeComboBox.SelectedItem = _showACHText
		Else
			_flowModeComboBox.SelectedItem = _showCFMText
		End If
		UpdateControlVisibilities(CurrentFreshAirMode)
		_enableEvents = True
	End Sub

	Private ReadOnly Property CurrentFreshAirMode As JFreshAirMode
		Get
			' If neither text is selected, no branch returns and the property yields the enum's
			' default value.
			If _flowModeComboBox.SelectedItem = _showACHText Then
				Return JFreshAirMode.AirChanges
			ElseIf _flowModeComboBox.SelectedItem = _showCFMText Then
				Return JFreshAirMode.Flow
			End If
		End Get
	End Property

	Public Sub Toggle()
		If _enableEvents Then

			'===== ===== Get current
			Dim freshAirMode = CurrentFreshAirMode
			UpdateControlVisibilities(freshAirMode)

			'===== ===== Trigger changes
			If freshAirMode = JFreshAirMode.AirChanges Then
				Dim oldValue = _settings.Flow
				_flowRateInputBox.DataBindings.Clear()
				' A zero flow is not converted, so switching an empty CFM entry to air changes
				' keeps the stored air-change value instead of overwriting it with zero.
				If Not isSimpleMode And Not oldValue = (0 * UnitVolumetricFlowRate.CFM) Then _settings.AirChanges = ConvertFromCfmToAch(oldValue)
				_airChangesInputBox.DataBindings.Clear()
				_airChangesInputBox.BindValue(_settings, _propName_airChanges, LoopCADAddOnBase.MeasureInputTemplates.AirChangesInputTemplate)
			Else
				Dim oldValue = _settings.AirChanges
				_airChangesInputBox.DataBindings.Clear()
				If Not isSimpleMode And Not oldValue = (0 * UnitRate.PerHour) Then
					_settings.Flow = ConvertFromAchToCfm(oldValue)
				End If
				_flowRateInputBox.DataBindings.Clear()
				_flowRateInputBox.BindValue(_settings, _propName_flowRate, LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate)
			End If

			_settings.FreshAirMode = freshAirMode

		End If
	End Sub

	''' <summary>
	''' Multiplies the above-grade volume by the rate; e.g. 12,000 ft³ at 0.5 per hour is 6,000 ft³
	''' per hour, or 100 CFM.
	''' </summary>
	Private Function ConvertFromAchToCfm(ByVal airChanges As Measure(Of UnitRate)) As Measure(Of UnitVolumetricFlowRate)
		'===== ===== Get total ventilation
		Dim totalVolume = _project.CalculateVolumeAboveGrade()
		Return totalVolume * airChanges
	End Function
	Private Function ConvertFromCfmToAch(ByVal cfm As Measure(Of UnitVolumetricFlowRate)) As Measure(Of UnitRate)
		'===== ===== Get total ventilation
		Dim totalVolume = _project.CalculateVolumeAboveGrade()
		' With no above-grade volume the result is zero per hour rather than a division by zero.
		If totalVolume <> (0 * UnitVolume.Feet3) Then
			Return cfm / totalVolume
		End If
		Return (0 * UnitRate.PerHour)
	End Function

	Public ReadOnly Property FreshAirSettings As JCodeFreshAirRequirements
		Get
			Return _settings
		End Get
	End Property
#End Region

End Class
