' Sets up a heating-system property page from a project and reacts when the user picks a
' load-calculation option. Initialize must run first: it clones the project's design and radiant
' settings into working and original copies, and every other method reads the `_Document`,
' `_Config`, `_DesignSettings` and `_RadiantSettings` it assigns. Batches of control changes go
' between SuspendPanelLayouts and ResumePanelLayouts, which share a counter so nested pairs
' trigger one relayout. All four calculation-option buttons feed one handler. It picks a
' CalculationOption, enables the matching heat-loss method checkboxes and selects a method. In
' full mode it also writes the cooling flag and switches the document's method. An `_IsUpdating`
' flag keeps the handler's own programmatic checks from re-entering it.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.Units
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls

Namespace PropertyControls
Partial Class HeatingSystemControl
    Inherits System.Windows.Forms.UserControl
    Implements IPropertyPageUserControl, ISettingsPropertyPage

    Public Sub Initialize(project As CADDocument, config As Belderio.LoopCAD.Configuration.ApplicationConfiguration, simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
        _Document = project
        _Config = config
        ' The page binds to these clones rather than to `project.DesignSettings`, so edits land on
        ' the copies; the "Original" clones keep the values as they were when the page opened.
        _DesignSettings = project.DesignSettings.Clone()
        _OriginalDesignSettings = project.DesignSettings.Clone()
        _RadiantSettings = project.RadiantDesignDefaults.Clone()
        _OriginalRadiantSettings = project.RadiantDesignDefaults.Clone()
        _SimpleMode = simpleMode
        _HeatlossMethodID = _DesignSettings.HeatlossMethodID
        Dim heatlossMethod As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(_HeatlossMethodID)
        ' Unit-load inputs can be edited only when the current heat-loss method is a manual one.
        UnitLoadAboveGradeInputBox.Enabled = heatlossMethod.IsManual
        UnitLoadBasementInputBox.Enabled = heatlossMethod.IsManual
        ' Turned on here first; the simple-mode branch below and ShowUnitLoads can hide it again.
        ShowCoolingLoadInput(True)
        ' Paired with ResumePanelLayouts in the Finally block, so the suspend counter returns to
        ' its starting value even when a step throws.
        SuspendPanelLayouts()
        Try
            ' The radiant child control is always initialized with simpleMode False, whatever this
            ' page's mode is.
            If IsRadiantSystemAvailable() Then
                TableLayoutPanelRadiantSystemTypes.Visible = True
                RadiantSystemSettingsControl.Initialize(_Document, _Config, False)
            Else
                TableLayoutPanelRadiantSystemTypes.Visible = False
            End If
            LoadHeatlossMethods(LoopCADAddOnBase.HeatlossMethods(False))
            ' The third argument is True only when the current method is the manual-with-backloss
            ' method; the handler uses the same test to choose ManualInputWithAutoBackloss.
            InitializeCalculationOptions(_RadiantSettings.IsCoolingEnabled, LoopCADAddOnBase.Instance().IsManualBacklossEnabled, heatlossMethod.ID = ManualHeatlossWithBacklossMethod.MethodID)
            If Not project.DesignSettings.IsCommercialMode Then
                TableLayoutPanelSystemOptions.Visible = True
                InitializeHeatingSystemOptions()
                UpdateSystemOptions()
                LoadCoolingSystemTypes()
            Else
                TableLayoutPanelSystemOptions.Visible = True
                InitializeHeatingSystemOptions()
                UpdateSystemOptions()
                LoadCoolingSystemTypes()
            End If
            ' Full mode uses window-coloured panels and shows the unit-load inputs only for manual
            ' methods in residential mode. Simple mode hides the update panel, the unit-load
            ' inputs and the cooling load input.
            If Not _SimpleMode Then
                InitializeDisclaimer()
                TableLayoutPanelCalculationOptions.BackColor = SystemColors.Window
                TableLayoutPanelHeatingSystems.BackColor = SystemColors.Window
                TableLayoutPanelHeatlossMethods.BackColor = SystemColors.Window
                DisclaimerLink.BackColor = SystemColors.Window
                TableLayoutPanelSystemOptions.BackColor = SystemColors.Window
                TableLayoutPanelHeatlossMethodSelection.BackColor = SystemColors.Window
                If Not _Document.DesignSettings.IsCommercialMode Then
                    UnitLoadAboveGradeInputBox.Visible = heatlossMethod.IsManual
                    UnitLoadBasementInputBox.Visible = heatlossMethod.IsManual
                    UnitLoadAboveLabelX.Visible = heatlossMethod.IsManual
                    UnitLoadBelowLabelX.Visible = heatlossMethod.IsManual
                    ShowCoolingLoadInput(True)
                End If
            Else
                UpdateCalculationsPanel.Visible = False
                UnitLoadAboveGradeInputBox.Visible = False
                UnitLoadBasementInputBox.Visible = False
                UnitLoadAboveLabelX.Visible = False
                UnitLoadBelowLabelX.Visible = False
                ShowCoolingLoadInput(False)
            End If
        Catch ex As Exception
            Throw
        Finally
            ResumePanelLayouts()
        End Try
    End Sub

    ''' <summary>
    ''' Counts nested calls; only the call that moves the counter from 0 to 1 suspends the six
    ''' panels. Example: an outer call sets the count to 1 and a nested call sets it to 2. The
    ''' nested resume brings it back to 1, and only the outer resume performs layout.
    ''' </summary>
    Private Sub SuspendPanelLayouts()
        _SuspendCount += 1
        If _SuspendCount = 1 Then
            TableLayoutPanelHeatingSystems.SuspendLayout()
            TableLayoutPanelCalculationOptions.SuspendLayout()
            TableLayoutPanelHeatlossMethods.SuspendLayout()
            TableLayoutPanelHeatlossMethodSelection.SuspendLayout()
            TableLayoutPanelSystemOptionsContainer.SuspendLayout()
            TableLayoutPanelSystemOptions.SuspendLayout()
        End If
    End Sub

    ''' <summary>
    ''' Resumes only when the counter reaches 0, so every Suspend needs exactly one matching Resume
    ''' or the panels stay suspended. ResumeLayout() with no argument also performs any pending
    ''' layout.
    ''' </summary>
    Private Sub ResumePanelLayouts()
        _SuspendCount -= 1
        If _SuspendCount = 0 Then
            TableLayoutPanelHeatlossMethods.ResumeLayout()
            TableLayoutPanelHeatlossMethodSelection.ResumeLayout()
            TableLayoutPanelCalculationOptions.ResumeLayout()
            TableLayoutPanelSystemOptionsContainer.ResumeLayout()
            TableLayoutPanelSystemOptions.ResumeLayout()
            TableLayoutPanelHeatingSystems.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Spreadsheet documents get the radiant-only list. Other documents get a private clone of the
    ''' full list that may be trimmed.
    ''' </summary>
    Private Sub InitializeHeatingSystemOptions()
        If _Document.DocumentType <> DocumentType.SpreadSheet Then
            ' The list is cloned so RemoveAt below does not change the shared HeatingTypeList.
            Dim heatingTypes As HeatingTypeCollection = HeatingType.HeatingTypeList.Clone()
            ' When the project is commercial, radiant cooling is available and radiant heating is
            ' off, the first list entry is dropped. A stored HeatingType of Radiant is then
            ' switched to Other. `And` here evaluates all three operands.
            If _DesignSettings.IsCommercialMode And _Config.IsRadiantCoolingAvailable And Not _RadiantSettings.IsHeatingEnabled Then
                heatingTypes.RemoveAt(0)
                If _DesignSettings.HeatingType = HeatingType.Radiant Then _DesignSettings.HeatingType = HeatingType.Other
            End If
            PrimaryHeatingTypeCombo.DataSource = heatingTypes
        Else
            PrimaryHeatingTypeCombo.DataSource = HeatingType.HeatingTypeListRadiantOnly
        End If
        ' Clearing first keeps repeated initialization from adding a second SelectedItem binding;
        ' WinForms rejects two bindings to the same property.
        PrimaryHeatingTypeCombo.DataBindings.Clear()
        PrimaryHeatingTypeCombo.DisplayMember = "Name"
        ' OnPropertyChanged writes HeatingType into `_DesignSettings` as soon as the selection
        ' changes, not when the control loses focus.
        PrimaryHeatingTypeCombo.DataBindings.Add("SelectedItem", _DesignSettings, "HeatingType", True, DataSourceUpdateMode.OnPropertyChanged)
        UpdateHeatingTypeOptions()
        UnitLoadBasementInputBox.DataBindings.Clear()
        UnitLoadBasementInputBox.BindValue(_DesignSettings, "UnitLoadBasement", App.AW.MeasureInputTemplates.UnitLoadTemplate)
        UnitLoadAboveGradeInputBox.DataBindings.Clear()
        UnitLoadAboveGradeInputBox.BindValue(_DesignSettings, "UnitLoadAboveGrade", App.AW.MeasureInputTemplates.UnitLoadTemplate)
        If _Document.DesignSettings.IsCommercialMode Then ShowUnitLoads(True)
        ' These checkboxes are set once from the settings rather than bound, so reading them back
        ' is left to other code.
        WinterHumidCheckBoxX.Checked = _DesignSettings.ManualJ.IncludeHumidification
        AtmosphericCombustCheckBoxX.Checked = _DesignSettings.ManualJ.AtmosphericCombustion
        AtmosphericCombustMeasureInputTextBox.BindValue(_DesignSettings.ManualJ, "AtmosphericCombustionLoad", App.AW.MeasureInputTemplates.HeatLossTemplate)
        ' The combustion-load label and input are visible only while atmospheric combustion is
        ' included.
        AtmosphericCombustLabelX.Visible = _DesignSettings.ManualJ.AtmosphericCombustion
        AtmosphericCombustMeasureInputTextBox.Visible = _DesignSettings.ManualJ.AtmosphericCombustion
        BlowerLoadCheckBoxX.Checked = _DesignSettings.ManualJ.IncludeBlowerLoad
        ' The blower-load input gets its own template: whole watts, formatted "###,##0", limited
        ' to 0 W through 100 kW.
        BlowerLoadMeasureInputTextBox.BindValue(_DesignSettings.ManualJ, "BlowerLoad", New MeasureInputTemplate(Of UnitPower)(UnitPower.Watts, "###,##0", 0.0 * UnitPower.Watts, 100.0 * UnitPower.KiloWatts))
    End Sub

    ''' <summary>
    ''' The basement row is shown only for residential projects. Commercial projects relabel the
    ''' above-grade row as the unit heating load. When a radiant system is available, they also size
    ''' the first options column to a fixed 165.
    ''' </summary>
    Private Sub ShowUnitLoads(visible As Boolean)
        UnitLoadAboveLabelX.Visible = visible
        UnitLoadAboveGradeInputBox.Visible = visible
        UnitLoadBelowLabelX.Visible = visible And Not _Document.DesignSettings.IsCommercialMode
        UnitLoadBasementInputBox.Visible = visible And Not _Document.DesignSettings.IsCommercialMode
        If _Document.DesignSettings.IsCommercialMode Then
            UnitLoadAboveLabelX.Text = "Unit Heating Load:"
            If IsRadiantSystemAvailable() Then
                ' Reads the radiant child control's current settings, not `_RadiantSettings`. The
                ' combo is editable only when radiant heating is off, the project is commercial
                ' and radiant cooling is available, the same case in which the heating list was
                ' trimmed.
                PrimaryHeatingTypeCombo.Enabled = Not RadiantSystemSettingsControl.RadiantSettings.IsHeatingEnabled And _DesignSettings.IsCommercialMode And _Config.IsRadiantCoolingAvailable
                ' The cooling load input is shown and bound to UnitLoadCooling only while radiant
                ' cooling is on.
                If RadiantSystemSettingsControl.RadiantSettings.IsCoolingEnabled Then
                    ShowCoolingLoadInput(True)
                    MeasureInputTextBoxUnitSensibleCoolingLoad.BindValue(_DesignSettings, "UnitLoadCooling", App.AW.MeasureInputTemplates.UnitLoadTemplate)
                Else
                    ShowCoolingLoadInput(False)
                End If
                TableLayoutPanelSystemOptions.ColumnStyles(0).SizeType = SizeType.Absolute
                TableLayoutPanelSystemOptions.ColumnStyles(0).Width = 165
            End If
        Else
            ShowCoolingLoadInput(False)
        End If
    End Sub

    ''' <summary>
    ''' Clears all option states, then picks one of four set-up paths in order; later steps only
    ''' hide or disable controls.
    ''' </summary>
    Private Sub InitializeCalculationOptions(coolingEnabled As Boolean, manualBacklossEnabled As Boolean, useManualBackloss As Boolean)
        ResetCalculationOptions()
        Dim isSpreadSheet As Boolean = _Document.DocumentType = DocumentType.SpreadSheet
        Dim spreadSheetHasHeatloss As Boolean = _Config.SpreadSheetModeHasHeatloss
        Dim isStandardEdition As Boolean = _Config.ApplicationEdition = LoopCADEditions.Standard
        ' `And` binds tighter than `Or`, so this reads as (spreadsheet without heat loss) or
        ' (commercial in simple mode). Example: a commercial simple-mode spreadsheet that has heat
        ' loss still takes this first, manual branch.
        If isSpreadSheet And Not spreadSheetHasHeatloss Or _Document.DesignSettings.IsCommercialMode And _SimpleMode Then
            SelectManualHeatloss(manualBacklossEnabled, useManualBackloss)
        ElseIf isSpreadSheet And spreadSheetHasHeatloss Then
            InitializeSpreadSheetOptions()
        ElseIf isStandardEdition Then
            SelectManualHeatloss(manualBacklossEnabled, useManualBackloss)
        Else
            SetCalculationOption(_DesignSettings)
        End If
        ' Equivalent to Not (manualBacklossEnabled And isSpreadSheet): the backloss checkbox stays
        ' visible only for spreadsheets with manual backloss enabled.
        If Not manualBacklossEnabled Or Not isSpreadSheet Then CheckBoxManualWithCalcBackloss.Visible = False
        ' Runs after the radios were set. A radio already checked by SetCalculationOption stays
        ' checked but becomes disabled.
        If coolingEnabled Then RadioButtonCoolingAndHeating.Enabled = False
    End Sub

    ''' <summary>
    ''' Forces manual input and disables both calculated options so they cannot be chosen. The
    ''' backloss checkbox is set only when that feature is enabled.
    ''' </summary>
    Private Sub SelectManualHeatloss(manualBacklossEnabled As Boolean, useManualBackloss As Boolean)
        RadioButtonManualHeatloss.Checked = True
        If manualBacklossEnabled Then CheckBoxManualWithCalcBackloss.Checked = useManualBackloss
        RadioButtonHeatingOnly.Enabled = False
        RadioButtonCoolingAndHeating.Enabled = False
        ' Unit loads are hidden only for commercial projects in simple mode.
        Dim showUnitLoads As Boolean = Not (_Document.DesignSettings.IsCommercialMode And _SimpleMode)
        UpdateHeatlossMethodOptions(False, showUnitLoads)
    End Sub

    ''' <summary>
    ''' The cooling radio is disabled before restoring. A stored CoolingAndHeating option then falls
    ''' back to manual: SetCalculationOption checks RadioButtonManualHeatloss and the backloss
    ''' checkbox and leaves the cooling radio unchecked.
    ''' </summary>
    Private Sub InitializeSpreadSheetOptions()
        RadioButtonCoolingAndHeating.Enabled = False
        SetCalculationOption(_DesignSettings)
    End Sub

    ''' <summary>
    ''' Maps the stored option onto the four buttons. For the two calculated options, a disabled
    ''' target radio makes the manual radio and the backloss checkbox checked instead.
    ''' </summary>
    Private Sub SetCalculationOption(designDefaults As DesignDefaults)
        Select Case GetCalculationOption(designDefaults)
            Case CalculationOption.HeatingOnly
                RadioButtonManualHeatloss.Checked = Not RadioButtonHeatingOnly.Enabled
                CheckBoxManualWithCalcBackloss.Checked = Not RadioButtonHeatingOnly.Enabled
                RadioButtonCoolingAndHeating.Checked = False
                RadioButtonHeatingOnly.Checked = RadioButtonHeatingOnly.Enabled
            Case CalculationOption.CoolingAndHeating
                RadioButtonManualHeatloss.Checked = Not RadioButtonCoolingAndHeating.Enabled
                CheckBoxManualWithCalcBackloss.Checked = Not RadioButtonCoolingAndHeating.Enabled
                RadioButtonCoolingAndHeating.Checked = RadioButtonCoolingAndHeating.Enabled
                RadioButtonHeatingOnly.Checked = False
            Case CalculationOption.ManualInput
                CheckBoxManualWithCalcBackloss.Checked = False
                RadioButtonManualHeatloss.Checked = True
                RadioButtonCoolingAndHeating.Checked = False
                RadioButtonHeatingOnly.Checked = False
            Case CalculationOption.ManualInputWithAutoBackloss
                CheckBoxManualWithCalcBackloss.Checked = True
                RadioButtonManualHeatloss.Checked = True
                RadioButtonCoolingAndHeating.Checked = False
                RadioButtonHeatingOnly.Checked = False
        End Select
    End Sub

    ''' <summary>
    ''' `Select Case True` takes the first case that holds, so the order matters. The
    ''' manual-with-backloss ID is tested before the generic manual test. A manual method with
    ''' IsAutoBacklossEnabled True falls through to the cooling check: with IncludeCoolingLoad False
    ''' it yields HeatingOnly.
    ''' </summary>
    Private Function GetCalculationOption(designDefaults As DesignDefaults) As CalculationOption
        Dim calcOption As CalculationOption
        Select Case True
            Case designDefaults.HeatlossMethodID = ManualHeatlossWithBacklossMethod.MethodID
                calcOption = CalculationOption.ManualInputWithAutoBackloss
            Case LoopCADAddOnBase.SafeGetHeatlossMethod(designDefaults.HeatlossMethodID).IsManual And Not designDefaults.IsAutoBacklossEnabled
                calcOption = CalculationOption.ManualInput
            Case designDefaults.IncludeCoolingLoad
                calcOption = CalculationOption.CoolingAndHeating
            Case Else
                calcOption = CalculationOption.HeatingOnly
        End Select
        Return calcOption
    End Function

    ''' <summary>
    ''' Re-enables and unchecks every option, so a disabled state from an earlier initialization
    ''' does not carry over.
    ''' </summary>
    Private Sub ResetCalculationOptions()
        RadioButtonHeatingOnly.Checked = False
        RadioButtonHeatingOnly.Enabled = True
        RadioButtonCoolingAndHeating.Checked = False
        RadioButtonCoolingAndHeating.Enabled = True
        RadioButtonManualHeatloss.Checked = False
        RadioButtonManualHeatloss.Enabled = True
        CheckBoxManualWithCalcBackloss.Checked = False
        CheckBoxManualWithCalcBackloss.Enabled = True
    End Sub

    Private Sub CalculationOption_CheckedChangedEx(sender As Object, e As CheckBoxXChangeEventArgs) Handles CheckBoxManualWithCalcBackloss.CheckedChangedEx, RadioButtonManualHeatloss.CheckedChangedEx, RadioButtonCoolingAndHeating.CheckedChangedEx, RadioButtonHeatingOnly.CheckedChangedEx
        Dim calcOption As CalculationOption
        Dim proceed As Boolean = True
        Dim checkBox As CheckBoxX = DirectCast(sender, CheckBoxX)
        ' Radios unchecked because another radio was checked are ignored. Unchecking the backloss
        ' checkbox is a real choice and passes through, unless code caused it (next line).
        If Not checkBox.Checked And Not sender Is CheckBoxManualWithCalcBackloss Then Exit Sub
        If Not checkBox.Checked And sender Is CheckBoxManualWithCalcBackloss And e.EventSource = eEventSource.Code Then Exit Sub
        ' Set before any programmatic Checked change below, so those changes re-enter here and
        ' return at once.
        If _IsUpdating Then Exit Sub

        _IsUpdating = True
        ' For commercial projects in full mode, a user-driven choice other than the manual radio
        ' asks for confirmation. On Cancel the sender is unchecked and the buttons are restored
        ' from `_DesignSettings`.
        If _Document.DesignSettings.IsCommercialMode AndAlso (Not sender Is RadioButtonManualHeatloss And Not e.EventSource = eEventSource.Code And Not _SimpleMode) Then
            Dim message As String = Commercial.ResidentialCommercialConverter.ResidentialHeatLossMessage
            Dim caption As String = "Residential Load Calculations"
            If MessageBox.Show(message, caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                checkBox.Checked = False
                SetCalculationOption(_DesignSettings)
                proceed = False
            End If
        End If
        If proceed Then
            SuspendPanelLayouts()
            Try
                Dim methodID As String = String.Empty
                ' Kept so the document's method is changed only when the resolved method ID
                ' differs.
                Dim previousMethodID As String = _DesignSettings.HeatlossMethodID
                Select Case True
                    Case sender Is RadioButtonHeatingOnly
                        calcOption = CalculationOption.HeatingOnly
                    Case sender Is RadioButtonCoolingAndHeating
                        ' The prompt appears only for a user action in full mode while the CSA
                        ' 2012 method is current, and only when CSAConverter reports it is needed.
                        ' On Cancel, checking HeatingOnly is swallowed by the guard and nothing
                        ' else is applied.
                        If Not _SimpleMode And Not e.EventSource = eEventSource.Code And _HeatlossMethodID = CSA2012Heatloss.MethodID Then
                            Dim message As String = "Adding cooling load calculations could reset some of the construction settings (Windows, Doors, & Skylights) to default values for the selected method." & vbCrLf & vbCrLf & "Continue adding cooling calculations?"
                            If CBool(CSAConverter.CheckIfCoolingChangePromptRequired(_Document)) Then
                                If MsgBox(message, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Add Cooling Calculations") = MsgBoxResult.Ok Then
                                    calcOption = CalculationOption.CoolingAndHeating
                                Else
                                    RadioButtonHeatingOnly.Checked = True
                                    proceed = False
                                End If
                            Else
                                calcOption = CalculationOption.CoolingAndHeating
                            End If
                        Else
                            calcOption = CalculationOption.CoolingAndHeating
                        End If
                    ' Both checkboxes lead here. The backloss checkbox's current state picks the
                    ' plain or backloss manual ID, so unchecking it switches to plain manual.
                    Case sender Is RadioButtonManualHeatloss Or sender Is CheckBoxManualWithCalcBackloss
                        Dim newMethodID As String = ManualHeatlossMethod.MethodID
                        If CheckBoxManualWithCalcBackloss.Checked Then newMethodID = ManualHeatlossWithBacklossMethod.MethodID
                        ' The note is informational only; it offers no cancel and is skipped for
                        ' code-driven changes and in simple mode.
                        If Not _SimpleMode And Not e.EventSource = eEventSource.Code Then
                            Dim message As String = "Note that changing the load calculation method will reset some of the project settings to default values for the selected method. This includes construction settings, location and infiltration settings."
                            MsgBox(message, MsgBoxStyle.Exclamation, "Change to " & LoopCADAddOnBase.SafeGetHeatlossMethod(newMethodID).Name & " Calculations")
                        End If
                        calcOption = CalculationOption.ManualInput
                        If CheckBoxManualWithCalcBackloss.Checked Then calcOption = CalculationOption.ManualInputWithAutoBackloss
                        ' Only the manual branch replaces `_HeatlossMethodID`. Calculated options
                        ' keep the current ID and let GetAvailableHeatlossMethodID resolve it.
                        _HeatlossMethodID = newMethodID
                End Select
                If proceed Then
                    UpdateForCalculationOption(calcOption)
                    methodID = GetAvailableHeatlossMethodID(_HeatlossMethodID, calcOption = CalculationOption.CoolingAndHeating)
                    ' An empty result falls back to the manual IDs only for the two manual
                    ' options; for calculated options methodID stays empty.
                    If methodID = String.Empty Then
                        Select Case calcOption
                            Case CalculationOption.ManualInputWithAutoBackloss
                                methodID = ManualHeatlossWithBacklossMethod.MethodID
                            Case CalculationOption.ManualInput
                                methodID = ManualHeatlossMethod.MethodID
                        End Select
                    End If
                    SelectHeatlossMethod(methodID)
                    UpdateSystemOptions()
                    If Not _SimpleMode Then
                        ' Only full mode writes the cooling flag and changes the document's
                        ' heat-loss method. The method change happens only when the resolved ID
                        ' differs from the one held before.
                        _DesignSettings.IncludeCoolingLoad = calcOption = CalculationOption.CoolingAndHeating
                        If previousMethodID <> methodID Then ChangeHeatlossMethod(_Document, methodID, True)
                    End If
                End If
            Catch ex As Exception
                Throw
            Finally
                ResumePanelLayouts()
            End Try
        End If
        _IsUpdating = False
    End Sub

    ''' <summary>
    ''' Heating-only and cooling-and-heating differ only in whether methods without cooling support
    ''' are disabled. Manual options hide unit loads for commercial projects and leave method
    ''' enabling untouched. They show the backloss checkbox only for spreadsheets with manual
    ''' backloss enabled.
    ''' </summary>
    Private Sub UpdateForCalculationOption(calcOption As CalculationOption)
        Select Case calcOption
            Case CalculationOption.HeatingOnly
                UpdateHeatlossMethodOptions(True, True)
                EnableHeatlossMethods(False)
                CheckBoxManualWithCalcBackloss.Visible = False
            Case CalculationOption.CoolingAndHeating
                UpdateHeatlossMethodOptions(True, True)
                EnableHeatlossMethods(True)
                CheckBoxManualWithCalcBackloss.Visible = False
            Case CalculationOption.ManualInput, CalculationOption.ManualInputWithAutoBackloss
                UpdateHeatlossMethodOptions(False, Not _Document.DesignSettings.IsCommercialMode)
                If LoopCADAddOnBase.Instance().IsManualBacklossEnabled And _Document.DocumentType = DocumentType.SpreadSheet Then CheckBoxManualWithCalcBackloss.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' First re-enables every method checkbox and then disables some. Manual J is disabled when its
    ''' feature is off or the document is a spreadsheet. When cooling is required, so is any method
    ''' whose IsCoolingAvailable is False.
    ''' </summary>
    Private Sub EnableHeatlossMethods(coolingRequired As Boolean)
        For Each ctrl As Control In TableLayoutPanelHeatlossMethods.Controls
            ' Exact type comparison, so only controls whose type is exactly CheckBoxX are treated
            ' as method checkboxes; each is expected to carry its method ID in Tag.
            If ctrl.GetType() Is GetType(CheckBoxX) Then
                Dim methodCheckBox As CheckBoxX = DirectCast(ctrl, CheckBoxX)
                Dim heatlossMethod As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(methodCheckBox.Tag.ToString())
                methodCheckBox.Enabled = True
                Dim isManualJ As Boolean = heatlossMethod.ID = ManualJHeatloss.MethodID
                Dim isSpreadSheet As Boolean = _Document.DocumentType = DocumentType.SpreadSheet
                If isManualJ And (Not LoopCADAddOnBase.Instance().IsManualJEnabled Or isSpreadSheet) Then methodCheckBox.Enabled = False
                If coolingRequired AndAlso Not heatlossMethod.IsCoolingAvailable Then methodCheckBox.Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The manual IDs go to the manual radio, with the backloss checkbox for the backloss variant.
    ''' Any other ID checks each method checkbox whose Tag matches; no checkbox is unchecked here,
    ''' and an unmatched ID changes nothing.
    ''' </summary>
    Private Sub SelectHeatlossMethod(methodID As String)
        If methodID = ManualHeatlossMethod.MethodID Then
            RadioButtonManualHeatloss.Checked = True
        ElseIf methodID = ManualHeatlossWithBacklossMethod.MethodID Then
            CheckBoxManualWithCalcBackloss.Checked = True
            RadioButtonManualHeatloss.Checked = True
        Else
            For Each ctrl As Control In TableLayoutPanelHeatlossMethods.Controls
                If ctrl.GetType() Is GetType(CheckBoxX) Then
                    Dim methodCheckBox As CheckBoxX = DirectCast(ctrl, CheckBoxX)
                    If methodCheckBox.Tag = methodID Then methodCheckBox.Checked = True
                End If
            Next
        End If
    End Sub
End Class
End Namespace
