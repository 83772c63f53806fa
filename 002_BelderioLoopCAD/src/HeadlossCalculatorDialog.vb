' Implements a Windows Forms dialog that computes the head loss and flow velocity for a chosen
' tube type, fluid, pipe length, flow rate and fluid temperature. The pressure drop and Reynolds
' number come from caller-supplied delegates. The current inputs live in private fields: Load
' seeds them, bound measure text boxes edit them, and selection handlers update them. Every input
' change ends in CalculateAndDisplayResults, which recomputes both results and, under an attached
' debugger, fills a diagnostics panel. Results stay blank unless Tubetypes, FluidTypeList and
' HeadlossFunction are assigned before the form loads.
Imports Belderio.Units

Public Class HeadlossCalculatorDialog

	Private _displayFlowrate As Measure(Of UnitVolumetricFlowRate)
	Private _flowVelocity As Measure(Of UnitVelocity)
	Private _displayLength As Measure(Of UnitLength)
	Private _displayFluidTemperature As Measure(Of UnitTemperature)
	Private _tubetypes As Radiant.TubeTypeCollection
	Private _tubetype As Radiant.TubeType
	Private _Fluid As Radiant.Fluid
	Private _headlossFunction As PipeHeadlossFunction
	Private _reynoldsFunction As ReynoldsNumberFunction
	Private _logo As Image
	''' <summary>
	''' Formats the head loss in psi with two decimals for the secondary result label, which is only
	''' visible in the imperial unit system.
	''' </summary>
	Public DirectInputTemplate As New MeasureInputTemplate(Of UnitPressure)(UnitPressure.Psi, "0.00")

	''' <summary>
	''' Supplied by the caller; the dialog displays its returned pressure as the head loss and never
	''' computes friction itself.
	''' </summary>
	Public Delegate Function PipeHeadlossFunction(tubetype As Radiant.TubeType,
										 length As Measure(Of UnitLength),
										  flowRate As Measure(Of UnitVolumetricFlowRate),
										  temperature As Measure(Of UnitTemperature),
										  fluid As Radiant.Fluid) As Measure(Of UnitPressure)

	''' <summary>
	''' Only used to fill the Reynolds number label in the debugger-only diagnostics panel.
	''' </summary>
	Public Delegate Function ReynoldsNumberFunction(tubeInnerDiameter As Measure(Of UnitLength),
														  flowRate As Measure(Of UnitVolumetricFlowRate),
														  fluid As Radiant.Fluid,
														  fluidTemperature As Measure(Of UnitTemperature)) As Double

	Public Property Tubetypes As Radiant.TubeTypeCollection
		Set(value As Radiant.TubeTypeCollection)
			_tubetypes = value
		End Set
		Get
			Return _tubetypes
		End Get
	End Property

	Public Property FluidTypeList As Radiant.FluidCollection

	Public Property ReynoldsFunction As ReynoldsNumberFunction
		Set(value As ReynoldsNumberFunction)
			_reynoldsFunction = value
		End Set
		Get
			Return _reynoldsFunction
		End Get
	End Property

	Public Property HeadlossFunction As PipeHeadlossFunction
		Set(value As PipeHeadlossFunction)
			_headlossFunction = value
		End Set
		Get
			Return _headlossFunction
		End Get
	End Property
	Public Property Logo As Image
		Set(value As Image)
			_logo = value
		End Set
		Get
			Return _logo
		End Get
	End Property
	''' <summary>
	''' The text box binds to this property through the string "Flowrate", so renaming it breaks the
	''' binding. Any value set before the form loads is overwritten by the Load defaults.
	''' </summary>
	Public Property Flowrate As Measure(Of UnitVolumetricFlowRate)
		Set(value As Measure(Of UnitVolumetricFlowRate))
			_displayFlowrate = value
		End Set
		Get
			Return _displayFlowrate
		End Get
	End Property

	Public Property Length As Measure(Of UnitLength)
		Set(value As Measure(Of UnitLength))
			_displayLength = value
		End Set
		Get
			Return _displayLength
		End Get
	End Property

	Public Property FluidTemperature As Measure(Of UnitTemperature)
		Set(value As Measure(Of UnitTemperature))
			_displayFluidTemperature = value
		End Set
		Get
			Return _displayFluidTemperature
		End Get
	End Property
	Private Sub HeadlossCalculatorDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		DebugPanel.Visible = False


		FlowRateMeasureTextBox.TextBoxWidth = TubeTypeComboBox.Width
		LengthMeasureTextbox.TextBoxWidth = TubeTypeComboBox.Width
		FluidTempMeasureTextbox.TextBoxWidth = TubeTypeComboBox.Width
		FlowVelocityMeasureLabel.Width = ResultsMeasureLabel.Width

		If _logo IsNot Nothing Then
			' Places the logo just right of the description label and 8 pixels above the title
			' label, with a fixed height of 120 pixels.
			LogoImage.SetBounds(lblDescription.Location.X + lblDescription.Width, lblHeadLossCalculator.Location.Y - 8, Me.Width, 120)
			LogoImage.Image = _logo
		End If

		' Defaults of 1 US gpm, 100 ft and 75 °F replace whatever was assigned through the
		' properties before Load.
		_displayFlowrate = 1.0 * UnitVolumetricFlowRate.GallonsUS_Per_Minute
		_displayLength = 100.0 * UnitLength.Feet
		_displayFluidTemperature = 75.0 * UnitTemperature.Fahernheit

		If LoopCADAddOnBase.UnitTemplates.UnitSystem = UnitSystem.Imperial_INCH_LBMASS Then
			ResultsMeasureLabel2.Visible = True
		Else
			ResultsMeasureLabel2.Visible = False
		End If

		' The property names passed as strings must match the Flowrate, Length and
		' FluidTemperature properties above.
		FlowRateMeasureTextBox.BindValue(Me, "Flowrate", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
		LengthMeasureTextbox.BindValue(Me, "Length", LoopCADAddOnBase.MeasureInputTemplates.GenericLengthTemplate)
		FluidTempMeasureTextbox.BindValue(Me, "FluidTemperature", LoopCADAddOnBase.MeasureInputTemplates.HeadlossWaterTemperatureTemplate)


		TubeTypeComboBox.Items.Clear()


		If _tubetypes IsNot Nothing Then

			' Assumes the collection holds at least one family, since the first one is read
			' directly to become the default selection.
			Dim temp = _tubetypes.TubeFamilies

			TubeFamilyComboBoxEx.DataSource = temp
			TubeFamilyComboBoxEx.ValueMember = "ID"
			TubeFamilyComboBoxEx.DisplayMember = "Name"
			TubeFamilyComboBoxEx.SelectedValue = temp(0).ID

			' The selected family ID is passed on as the query that picks the tube types to list.
			SetFamilyComboBox(TubeFamilyComboBoxEx.SelectedValue)

		End If
		GlycolFractionComboBox.Items.Clear()
		If FluidTypeList IsNot Nothing Then

			' Each fluid is wrapped in a ButtonItem with the fluid object in Tag, so the selection
			' handler can recover it without a lookup.
			For Each fluid In FluidTypeList
				Dim b = New DevComponents.DotNetBar.ButtonItem
				b.Text = fluid.Name
				b.Tag = fluid
				GlycolFractionComboBox.Items.Add(b)
			Next
			' The first fluid in the list becomes the default selection.
			Dim selection = DirectCast(GlycolFractionComboBox.Items(0), DevComponents.DotNetBar.ButtonItem)

			GlycolFractionComboBox.SelectedItem = selection
			_Fluid = selection.Tag

		End If
		' Runs once after every input is seeded, so the dialog opens already showing results.
		CalculateAndDisplayResults()

	End Sub

	''' <summary>
	''' Rebuilds the tube-type list for one family, selects its first entry into _tubetype and
	''' refreshes the dual-pipe note. It does not recalculate, so each caller runs
	''' CalculateAndDisplayResults afterwards.
	''' </summary>
	Private Sub SetFamilyComboBox(query As String)
		Dim result = _tubetypes.Query(query)

		TubeTypeComboBox.Items.Clear()

		For Each tubetype In result
			Dim b = New DevComponents.DotNetBar.ButtonItem
			b.Text = tubetype.Text
			b.Tag = tubetype
			TubeTypeComboBox.Items.Add(b)

		Next

		Dim selection = DirectCast(TubeTypeComboBox.Items(0), DevComponents.DotNetBar.ButtonItem)
		TubeTypeComboBox.SelectedItem = selection
		_tubetype = selection.Tag


		CheckDualPipe()

	End Sub

	Private Sub CalculateAndDisplayResults()

		ResultsMeasureLabel.ClearValue()

		Try


			If _displayFlowrate IsNot Nothing And _tubetype IsNot Nothing Then

				' Measure division by the cross-sectional area yields a velocity. It needs only
				' the flow and the tube, so the velocity is shown even when no fluid is selected.
				_flowVelocity = _displayFlowrate / _tubetype.CrossSectionalArea
				FlowVelocityMeasureLabel.SetValue(_flowVelocity, LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate)


			End If

			' All five inputs must be present; otherwise both result labels are blanked.
			If _tubetype IsNot Nothing And _displayLength IsNot Nothing And _displayFlowrate IsNot Nothing _
			 And _displayFluidTemperature IsNot Nothing And _Fluid IsNot Nothing Then

				' Pass Stuff to the headloss function

				Dim displayHeadloss = _headlossFunction.Invoke(_tubetype, _displayLength, _displayFlowrate, _displayFluidTemperature, _Fluid)

				' In the imperial system the same head loss is shown twice, once through the
				' shared pressure template and once in psi.
				If LoopCADAddOnBase.UnitTemplates.UnitSystem = UnitSystem.Imperial_INCH_LBMASS Then

					ResultsMeasureLabel.SetValue(displayHeadloss, LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
					ResultsMeasureLabel2.SetValue(displayHeadloss, DirectInputTemplate)
					'This seems to force the update, unless we do a gc.collect()
					ResultsMeasureLabel.Update()
					ResultsMeasureLabel.Refresh()
					ResultsMeasureLabel2.Update()
					ResultsMeasureLabel2.Refresh()
				Else

					ResultsMeasureLabel.SetValue(displayHeadloss, LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
				End If

			Else
				ResultsMeasureLabel.SetValue(Nothing, LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
				ResultsMeasureLabel2.SetValue(Nothing, DirectInputTemplate)
			End If
		Catch
			ResultsMeasureLabel.SetValue(Nothing, LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
			ResultsMeasureLabel2.SetValue(Nothing, DirectInputTemplate)
		End Try

		Try

			' The diagnostics panel is only filled and shown under an attached debugger. Any
			' failure here, such as a missing tube or fluid, is silently ignored.
			If Debugger.IsAttached Then

				TubeTypeLabel.Text = _tubetype.Text
				' Density is shown in kg/m³ with five decimals and viscosity in Pa·s with ten,
				' both evaluated at the current fluid temperature.
				DensityLabel.Text = "Density: " & FormatNumber(_Fluid.Density(_displayFluidTemperature).ConvertTo(UnitDensity.Kg_meter3), 5, TriState.True) & " " & UnitDensity.Kg_meter3.Symbol

				ViscosityLabel.Text = "Viscosity: " & FormatNumber(_Fluid.Viscosity(_displayFluidTemperature).ConvertTo(UnitViscosity.Pa_s), 10, TriState.True) & " " & UnitViscosity.Pa_s.Symbol
				DebugPanel.Visible = True

				IDLabel.Text = "I.D.: " & FormatNumber(_tubetype.SizeID.ConvertTo(UnitLength.Inches), 4, TriState.True) & " " & UnitLength.Inches.Symbol
				NominalSizeLabel.Text = "Nominal: " & _tubetype.NominalSize.Text


				Dim reynolds = _reynoldsFunction.Invoke(_tubetype.SizeID, _displayFlowrate, _Fluid, _displayFluidTemperature)
				ReynoldsNumberLabel.Text = "Re: " & FormatNumber(reynolds, 5, TriState.True)


			End If
		Catch
		End Try



	End Sub

	Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click

		Me.Close()

	End Sub

	Private Sub GlycolFractionComboBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles GlycolFractionComboBox.SelectionChangeCommitted

		Dim temp As DevComponents.DotNetBar.ButtonItem = GlycolFractionComboBox.SelectedItem
		_Fluid = temp.Tag
		CalculateAndDisplayResults()
	End Sub

	''' <summary>
	''' Recalculates with the new tube first, then updates the dual-pipe note for it.
	''' </summary>
	Private Sub TubeTypeComboBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles TubeTypeComboBox.SelectionChangeCommitted

		Dim temp As DevComponents.DotNetBar.ButtonItem = TubeTypeComboBox.SelectedItem
		_tubetype = temp.Tag
		CalculateAndDisplayResults()

		CheckDualPipe()

	End Sub
	''' <summary>
	''' The Validated handlers recompute from the stored fields. The ValueChanged handlers below are
	''' the ones that copy new text box values into those fields.
	''' </summary>
	Private Sub FlowRateMeasureTextBox_ValueChanged(sender As Object, e As EventArgs) Handles FlowRateMeasureTextBox.Validated

		CalculateAndDisplayResults()

	End Sub

	Private Sub FluidTempMeasureTextbox_ValueChanged(sender As Object, e As EventArgs) Handles FluidTempMeasureTextbox.Validated

		CalculateAndDisplayResults()

	End Sub


	Private Sub LengthMeasureTextbox_Validated(sender As Object, e As EventArgs) Handles LengthMeasureTextbox.Validated

		CalculateAndDisplayResults()


	End Sub

	''' <summary>
	''' An empty entry only blanks the result labels and skips the calculation; a valid entry is
	''' stored and recalculated immediately.
	''' </summary>
	Private Sub FluidTempMeasureTextbox_ValueChanged1(sender As Object, e As EventArgs) Handles FluidTempMeasureTextbox.ValueChanged

		If FluidTempMeasureTextbox.Value IsNot Nothing Then
			_displayFluidTemperature = FluidTempMeasureTextbox.Value
			CalculateAndDisplayResults()
		Else
			ResultsMeasureLabel.SetValue(Nothing, LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
			ResultsMeasureLabel2.SetValue(Nothing, DirectInputTemplate)
		End If

	End Sub

	Private Sub LengthMeasureTextbox_ValueChanged(sender As Object, e As EventArgs) Handles LengthMeasureTextbox.ValueChanged

		If LengthMeasureTextbox.Value IsNot Nothing Then
			_displayLength = LengthMeasureTextbox.Value
			CalculateAndDisplayResults()
		Else
			ResultsMeasureLabel.SetValue(Nothing, LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
			ResultsMeasureLabel2.SetValue(Nothing, DirectInputTemplate)
		End If
	End Sub

	Private Sub FlowRateMeasureTextBox_ValueChanged1(sender As Object, e As EventArgs) Handles FlowRateMeasureTextBox.ValueChanged

		If FlowRateMeasureTextBox.Value IsNot Nothing Then

			_displayFlowrate = FlowRateMeasureTextBox.Value
			CalculateAndDisplayResults()

		Else

			ResultsMeasureLabel.SetValue(Nothing, LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
			ResultsMeasureLabel2.SetValue(Nothing, DirectInputTemplate)

		End If

	End Sub

	''' <summary>
	''' Draws a light-gray separator 45 pixels below the secondary result label. A 145-pixel white
	''' pen is then centred on y = 0, so about the top 72 pixels of the form are painted white.
	''' </summary>
	Private Sub HeadlossCalculatorDialog_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
		Using p As Pen = New Pen(Color.LightGray, 1)

			e.Graphics.DrawLine(p, 0, ResultsMeasureLabel2.Location.Y + 45, Me.Width, ResultsMeasureLabel2.Location.Y + 45)
			p.Color = Color.White
			p.Width = 145
			e.Graphics.DrawLine(p, 0, 0, Me.Width, 0)

		End Using
	End Sub

	Private Sub DialogHelpButton_Click(sender As Object, e As EventArgs) Handles DialogHelpButton.Click

		' Opens the head loss topic inside the help file named by the form's help provider.
		Help.ShowHelp(Me, BelderioHelpProvider1.HelpNamespace, HelpNavigator.Topic, "SettingsTools/Head_Loss_Calculator.htm")

	End Sub
	''' <summary>
	''' Rebuilds the tube list for the new family and recalculates. The dual-pipe check repeats the
	''' one done inside SetFamilyComboBox.
	''' </summary>
	Private Sub TubeFamilyComboBoxEx_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles TubeFamilyComboBoxEx.SelectionChangeCommitted
		SetFamilyComboBox(TubeFamilyComboBoxEx.SelectedValue)

		CalculateAndDisplayResults()
		CheckDualPipe()

	End Sub

	''' <summary>
	''' Shows the single-pipe note only when a tube type is selected and it reports IsDualPipe; with
	''' no selection the note is hidden.
	''' </summary>
	Private Sub CheckDualPipe()
		Dim showNote As Boolean = False
		If _tubetype Is Nothing = False Then
			showNote = _tubetype.IsDualPipe

		End If
		SinglePipeLabelX.Visible = showNote
	End Sub


End Class
