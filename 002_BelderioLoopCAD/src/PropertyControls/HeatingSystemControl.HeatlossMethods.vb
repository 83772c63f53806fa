' Builds the radio-style list of load-calculation methods, keeps the chosen method ID in step with
' the design settings, and shows or hides the forced-air sizing and Manual J inputs that depend on
' it. BuildHeatlossMethodOptions adds one check box per non-manual method, with the method ID in
' its Tag. Checking a box runs HeatlossMethodCheckBox_CheckedChangedEx, which refreshes the logo,
' disclaimer and dependent controls and then calls ChangeHeatlossMethod.
' GetSelectedHeatlossMethodID reads the choice back, either from the manual radio button or from
' the checked box's Tag. The control edits a working DesignSettings copy, which ApplyProperties or
' FinalizeProject later writes into a document, with TempDesignSettings as the last applied state.
' When Lock is set, a method change is written straight into the target document, with no prompt,
' conversion or undo record.
Imports System.Linq
Imports System.Web
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Viewer
Imports Belderio.EnumHelper
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.UI.Forms
Imports Belderio.LoopCAD.CustomControls
Imports Belderio.LoopCAD.Forms
Imports Belderio.LoopCAD.PropertyControls.SpaceTypeComboBoxEx
Imports Belderio.LoopCAD.Resources
Imports Belderio.Reports
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units
Imports DevComponents.DotNetBar.Controls
Imports Belderio.CAD.Document.DesignDefaults
Imports DevComponents.DotNetBar

Namespace PropertyControls
Partial Public Class HeatingSystemControl
    Inherits UserControl
    Implements IPropertyPageUserControl

    ''' <summary>
    ''' Returns methodID when it passes the checks below, and otherwise the Tag of the first enabled
    ''' method box. The two manual IDs always fall through to that fallback. When isHeatdating is
    ''' True the method must report IsCoolingAvailable. For Manual J, the second check runs
    ''' afterwards and replaces the first result: the ID is kept only when Manual J is enabled and
    ''' the document is not Residential. If no box is enabled, the result is an empty string.
    ''' </summary>
    Private Function SafeGetMethod(ByVal methodID As String, ByVal isHeatdating As Boolean) As String
        Dim defaultMethod As String = String.Empty
        If methodID <> ManualHeatlossMethod.MethodID And methodID <> ManualHeatlossWithBacklossMethod.MethodID Then
            defaultMethod = methodID
            If isHeatdating Then
                If LoopCADAddOnBase.SafeGetHeatlossMethod(methodID).IsCoolingAvailable Then
                    defaultMethod = methodID
                Else
                    defaultMethod = String.Empty
                End If
            End If

            Dim isResidentialDocument As Boolean = Document.DocumentType = DocumentType.Residential
            If (methodID = ManualJHeatloss.MethodID) Then
                If LoopCADAddOnBase.Instance.IsManualJEnabled And Not isResidentialDocument Then
                    defaultMethod = methodID
                Else
                    defaultMethod = String.Empty
                End If
            End If
        End If
        ' The fallback follows the order of the panel's Controls collection, so the first enabled
        ' box added by BuildHeatlossMethodOptions wins.
        If defaultMethod = String.Empty Then
            For Each c As Control In TableLayoutPanelHeatlossMethods.Controls
                If c.GetType Is GetType(CheckBoxX) Then
                    Dim ch As CheckBoxX = CType(c, CheckBoxX)
                    If ch.Enabled Then
                        defaultMethod = ch.Tag
                        Exit For
                    End If
                End If
            Next
        End If
        Return defaultMethod
    End Function
    ''' <summary>
    ''' Rebuilds the method boxes from the given collection, which this method may add to.
    ''' </summary>
    Private Sub BuildHeatlossMethodOptions(ByVal heatlossMethodCollection As HeatlossMethodCollection)
        RemoveExistingCheckboxes()

        ' When not locked, a legacy method that is still set on the design is added to the list,
        ' so a document that uses it still shows its current choice.
        If Not Lock Then
            Dim currentmethod As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(DesignSettings.HeatlossMethodID)
            If currentmethod.IsLegacy Then
                If Not heatlossMethodCollection.Contains(currentmethod) Then
                    heatlossMethodCollection.Add(currentmethod)
                End If

            End If
        End If
        ' Boxes go in column 0 starting at row 1, and each one adds an AutoSize row to the table.
        Dim rowCounter As Integer = 1
        For Each method As IHeatlossMethod In heatlossMethodCollection
            ' Manual methods get no box, because GetSelectedHeatlossMethodID picks them from
            ' RadioButtonManualHeatloss and CheckBoxManualWithCalcBackloss instead.
            If Not method.ID = ManualHeatlossMethod.MethodID And Not method.IsManual Then
                TableLayoutPanelHeatlossMethods.RowCount += 1
                TableLayoutPanelHeatlossMethods.RowStyles.Add(New RowStyle(SizeType.AutoSize))
                Dim mcb As CheckBoxX

                mcb = CreateHeatlossMethodCheckBox(method)
                TableLayoutPanelHeatlossMethods.Controls.Add(mcb, 0, rowCounter)
                rowCounter += 1
            End If
        Next
        ' Stretches the selection panel over every row except one, so it sits beside all the added
        ' boxes.
        TableLayoutPanelHeatlossMethods.SetRowSpan(PanelHeatLossMethodSelection, TableLayoutPanelHeatlossMethods.RowCount - 1)
    End Sub


    ''' <summary>
    ''' The box is styled as a radio button. Its Tag holds the method ID, which SafeGetMethod and
    ''' GetSelectedHeatlossMethodID read back. Its name is the method name with spaces removed, so
    ''' "Heat Loss A" gives "CheckBoxHeatLossA".
    ''' </summary>
    Private Function CreateHeatlossMethodCheckBox(ByVal heatlossMethod As IHeatlossMethod) As CheckBoxX
        Dim mcb As New CheckBoxX
        mcb.BackgroundStyle.Class = ""
        mcb.BackgroundStyle.CornerType = eCornerType.Square
        mcb.CheckBoxStyle = eCheckBoxStyle.RadioButton
        mcb.Location = New Point(0, 0)
        mcb.Margin = New Padding(20, 5, 3, 3)
        mcb.Name = "CheckBox" & heatlossMethod.Name.Replace(" ", "")
        mcb.Size = New Size(151, 15)
        mcb.Style = eDotNetBarStyle.StyleManagerControlled
        mcb.Text = heatlossMethod.Name
        mcb.Tag = heatlossMethod.ID
        mcb.TabStop = False
        AddHandler mcb.CheckedChangedEx, AddressOf HeatlossMethodCheckBox_CheckedChangedEx
        Return mcb

    End Function

    ''' <summary>
    ''' Removes every CheckBoxX and leaves other controls in place. First it counts the controls to
    ''' keep, then it removes boxes by index until only that many remain. A For Each loop can't be
    ''' used, because removing an item changes the collection.
    ''' </summary>
    Private Sub RemoveExistingCheckboxes()
        Dim controlCount As Integer = 0
        For Each ctrl As Control In TableLayoutPanelHeatlossMethods.Controls
            If Not ctrl.GetType Is GetType(CheckBoxX) Then
                controlCount += 1
            End If
        Next
        Dim i As Integer = 0

        ' The index moves on only past a kept control, since each removal shifts the later items
        ' down. For example, [Panel, Box, Box, Label] gives a count of 2. At i=0 the Panel is
        ' kept, then i=1 is removed twice, leaving [Panel, Label].
        While TableLayoutPanelHeatlossMethods.Controls.Count <> controlCount

            If TableLayoutPanelHeatlossMethods.Controls.Item(i).GetType Is GetType(CheckBoxX) Then
                TableLayoutPanelHeatlossMethods.Controls.Remove(TableLayoutPanelHeatlossMethods.Controls.Item(i))
            Else
                i += 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Clears and disables every method box. visible decides whether the label is enabled and
    ''' whether the selection panel shows. controlVisible decides whether the label and the whole
    ''' method table are shown.
    ''' </summary>
    Private Sub UpdateHeatlossMethodsVisibility(visible As Boolean,
                                                Optional ByVal controlVisible As Boolean = True)
        For Each c As Control In TableLayoutPanelHeatlossMethods.Controls
            If c.GetType Is GetType(CheckBoxX) Then
                Dim mcb = CType(c, CheckBoxX)
                mcb.Checked = False
                mcb.Enabled = False
            End If
        Next

        LabelResidentialCalcMethod.Enabled = visible
        TableLayoutPanelHeatlossMethodSelection.Visible = visible
        LabelResidentialCalcMethod.Visible = controlVisible
        TableLayoutPanelHeatlossMethods.Visible = controlVisible

    End Sub


    ''' <summary>
    ''' Acts only when a box becomes checked, so the unchecked events from the other boxes in the
    ''' group are ignored.
    ''' </summary>
    Private Sub HeatlossMethodCheckBox_CheckedChangedEx(sender As Object, e As CheckBoxXChangeEventArgs)
        Dim cb As CheckBoxX
        cb = CType(sender, CheckBoxX)


        If cb.Checked Then
            Dim newID As String = cb.Tag
            ' The Finally block makes sure EndControlUpdate runs even when a step throws, and the
            ' Catch passes the exception on unchanged.
            BeginControlUpdate()
            Try
                Dim hlm As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(newID)
                ' The picture box takes the logo's size, and the disclaimer link is as wide as the
                ' logo plus the horizontal padding. A 120-pixel logo with 4 pixels of padding on
                ' each side gives 128. With no logo, the previous image stays.
                If hlm.Logo IsNot Nothing Then
                    PictureBoxHeatlossMethod.Image = hlm.Logo
                    PictureBoxHeatlossMethod.Size = hlm.Logo.Size
                    DisclaimerLink.Width = hlm.Logo.Size.Width + PictureBoxHeatlossMethod.Padding.Left + PictureBoxHeatlossMethod.Padding.Right
                End If
                DisclaimerText = hlm.Disclaimer
                ' The sender is already checked at this point, so GetSelectedHeatlossMethodID,
                ' called inside UpdateManualJControls, already returns newID.
                UpdateManualJControls()
                SelectedHeatlossMethodID = newID
                ' Under Lock, or when the working settings already hold newID, the method is not
                ' changed here. The prompt flag is True when the event came from the mouse.
                If Not Lock AndAlso DesignSettings.HeatlossMethodID <> newID Then
                    ChangeHeatlossMethod(Document, newID, e.EventSource = eEventSource.Mouse)
                End If
                UpdateForcedAirSizingControls()
            Catch
                Throw
            Finally
                EndControlUpdate()
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Rebinds all four airflow inputs to the working settings, then picks one of three layouts.
    ''' CSA F280-12 shows the airflow check box, and its panel follows
    ''' CSAAirFlowCalculationsEnabled. Manual J always shows the panel and its own label. Any other
    ''' method, manual mode or Lock hides everything.
    ''' </summary>
    Private Sub UpdateForcedAirSizingControls()
        Dim method = GetSelectedHeatlossMethodID()
        Dim is28012 As Boolean = method = Belderio.HeatLoss.CSAF28012.CSAF28012.MethodID
        Dim isManualJ As Boolean = method = Belderio.HeatLoss.ManualJ.ManualJ.MethodID

        CoolingCFMMeasureInputTextBox.BindValue(DesignSettings.AirHandlerDefaultSettings, NameOf(AirHandlerSizingDefaultSettings.FlowRateCooling), LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate)
        CoolingDeltaTMeasureInputTextBox.BindValue(DesignSettings.AirHandlerDefaultSettings, NameOf(AirHandlerSizingDefaultSettings.CoolingDeltaT), LoopCADAddOnBase.MeasureInputTemplates.CSAEquipmentDeltaTInputTemplate)
        HeatingCFMMeasureInputTextBox.BindValue(DesignSettings.AirHandlerDefaultSettings, NameOf(AirHandlerSizingDefaultSettings.FlowRateHeating), LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate)
        HeatingDeltaTMeasureInputTextBox.BindValue(DesignSettings.AirHandlerDefaultSettings, NameOf(AirHandlerSizingDefaultSettings.HeatingDeltaT), LoopCADAddOnBase.MeasureInputTemplates.CSAEquipmentDeltaTInputTemplate)
        If is28012 And Not RadioButtonManualHeatloss.Checked And Not Lock Then
            ForcedAirSizingLabel.Visible = True
            CalculateAirFlowCheckBoxX.Visible = True
            ForcedAirSizingLabelMJ.Visible = False
            AutomaticCoolingDeltaTCheckBoxX.Visible = False
            CalculateAirFlowCheckBoxX.Checked = DesignSettings.CSAAirFlowCalculationsEnabled
            ' Checking the box that matches the stored SizingMode keeps the mode boxes in step
            ' with the settings. A mode other than these two leaves both boxes as they are.
            Select Case DesignSettings.AirHandlerDefaultSettings.SizingMode
                Case AirHandlerSizingMode.BlowerCFM
                    SpecifyBlowerCFMCheckBoxX.Checked = True
                Case AirHandlerSizingMode.EquipmentDeltaT
                    SpecifyEquipmentDeltaTCheckBoxX.Checked = True
            End Select
            UpdateAirHandlerSizingInputs()
            UpdateForcedAirSizingPanelVisibility()

        ElseIf isManualJ And Not RadioButtonManualHeatloss.Checked And Not Lock Then
            ForcedAirSizingPanel.Visible = True
            ForcedAirSizingLabel.Visible = False
            CalculateAirFlowCheckBoxX.Visible = False
            ForcedAirSizingLabelMJ.Visible = True
            AutomaticCoolingDeltaTCheckBoxX.Checked = DesignSettings.ManualJ.AutomaticCoolingDeltaTEnabled
            Select Case DesignSettings.AirHandlerDefaultSettings.SizingMode
                Case AirHandlerSizingMode.BlowerCFM
                    SpecifyBlowerCFMCheckBoxX.Checked = True
                Case AirHandlerSizingMode.EquipmentDeltaT
                    SpecifyEquipmentDeltaTCheckBoxX.Checked = True
            End Select
            UpdateAirHandlerSizingInputs()
        Else
            CalculateAirFlowCheckBoxX.Visible = False
            ForcedAirSizingLabel.Visible = False
            ForcedAirSizingPanel.Visible = False
            ForcedAirSizingLabelMJ.Visible = False
            ForcedAirSizingLabelMJ.Visible = False
            AutomaticCoolingDeltaTCheckBoxX.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Visible exactly when CSA airflow calculations are enabled.
    ''' </summary>
    Private Sub UpdateForcedAirSizingPanelVisibility()
        If DesignSettings.CSAAirFlowCalculationsEnabled Then
            ForcedAirSizingPanel.Visible = True
        Else
            ForcedAirSizingPanel.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Turns on the inputs for the current SizingMode and binds them, and turns off and clears
    ''' (SetValue Nothing) the inputs for the other mode. Cooling inputs are active only when
    ''' RadioButtonCoolingAndHeating is checked. A SizingMode other than these two changes nothing.
    ''' </summary>
    Private Sub UpdateAirHandlerSizingInputs()

        Dim method = GetSelectedHeatlossMethodID()
        Dim is28012 As Boolean = method = Belderio.HeatLoss.CSAF28012.CSAF28012.MethodID
        Dim isManualJ As Boolean = method = Belderio.HeatLoss.ManualJ.ManualJ.MethodID
        Select Case DesignSettings.AirHandlerDefaultSettings.SizingMode
            Case AirHandlerSizingMode.EquipmentDeltaT
                HeatingCFMMeasureInputTextBox.Enabled = False
                CoolingCFMMeasureInputTextBox.Enabled = False
                HeatingCFMMeasureInputTextBox.SetValue(Nothing)
                CoolingCFMMeasureInputTextBox.SetValue(Nothing)
                HeatingDeltaTMeasureInputTextBox.Enabled = True
                HeatingDeltaTMeasureInputTextBox.BindValue(DesignSettings.AirHandlerDefaultSettings, NameOf(AirHandlerSizingDefaultSettings.HeatingDeltaT), LoopCADAddOnBase.MeasureInputTemplates.CSAEquipmentDeltaTInputTemplate)
                ' With Manual J, checking AutomaticCoolingDeltaTCheckBoxX turns off and clears the
                ' manual cooling delta-T input. Without cooling, the automatic option is turned
                ' off and the Manual J label is shown in its place.
                If isManualJ Then
                    AutomaticCoolingDeltaTCheckBoxX.Visible = True
                    If RadioButtonCoolingAndHeating.Checked Then
                        ForcedAirSizingLabelMJ.Visible = False
                        AutomaticCoolingDeltaTCheckBoxX.Enabled = True
                        If AutomaticCoolingDeltaTCheckBoxX.Checked Then
                            CoolingDeltaTMeasureInputTextBox.Enabled = False
                            CoolingDeltaTMeasureInputTextBox.SetValue(Nothing)
                        Else
                            CoolingDeltaTMeasureInputTextBox.Enabled = True
                            CoolingDeltaTMeasureInputTextBox.BindValue(DesignSettings.AirHandlerDefaultSettings, NameOf(AirHandlerSizingDefaultSettings.CoolingDeltaT), LoopCADAddOnBase.MeasureInputTemplates.CSAEquipmentDeltaTInputTemplate)
                        End If
                    Else
                        AutomaticCoolingDeltaTCheckBoxX.Enabled = False
                        ForcedAirSizingLabelMJ.Visible = True
                        CoolingDeltaTMeasureInputTextBox.Enabled = False
                        CoolingDeltaTMeasureInputTextBox.SetValue(Nothing)
                    End If
                Else
                    If RadioButtonCoolingAndHeating.Checked Then
                        CoolingDeltaTMeasureInputTextBox.Enabled = True
                        CoolingDeltaTMeasureInputTextBox.BindValue(DesignSettings.AirHandlerDefaultSettings, NameOf(AirHandlerSizingDefaultSettings.CoolingDeltaT), LoopCADAddOnBase.MeasureInputTemplates.CSAEquipmentDeltaTInputTemplate)
                    Else
                        CoolingDeltaTMeasureInputTextBox.Enabled = False
                        CoolingDeltaTMeasureInputTextBox.SetValue(Nothing)
                    End If
                End If

            ' Blower mode clears both delta-T inputs, so only the airflow values are kept bound.
            Case AirHandlerSizingMode.BlowerCFM

                CoolingDeltaTMeasureInputTextBox.Enabled = False
                HeatingDeltaTMeasureInputTextBox.Enabled = False
                CoolingDeltaTMeasureInputTextBox.SetValue(Nothing)
                HeatingDeltaTMeasureInputTextBox.SetValue(Nothing)
                HeatingCFMMeasureInputTextBox.Enabled = True
                HeatingCFMMeasureInputTextBox.BindValue(DesignSettings.AirHandlerDefaultSettings, NameOf(AirHandlerSizingDefaultSettings.FlowRateHeating), LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate)
                If RadioButtonCoolingAndHeating.Checked Then
                    CoolingCFMMeasureInputTextBox.Enabled = True
                    CoolingCFMMeasureInputTextBox.BindValue(DesignSettings.AirHandlerDefaultSettings, NameOf(AirHandlerSizingDefaultSettings.FlowRateCooling), LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate)
                Else
                    CoolingCFMMeasureInputTextBox.Enabled = False
                    CoolingCFMMeasureInputTextBox.SetValue(Nothing)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' The cooling system type combo box and the settings that depend on it appear only for Manual
    ''' J with cooling included. The combustion, humidification and blower-load groups depend only
    ''' on Manual J and Lock.
    ''' </summary>
    Private Sub UpdateManualJControls()
        Dim method = GetSelectedHeatlossMethodID()

        Dim isManualJ As Boolean = method = Belderio.HeatLoss.ManualJ.ManualJ.MethodID
        If RadioButtonCoolingAndHeating.Checked And isManualJ Then
            CoolingSystemTypeComboBoxEx.Visible = True
            CoolingSystemTypeLabel.Visible = True
            ShowManualJSettingsBasedOnCoolingSystemType()
        Else
            CoolingSystemTypeComboBoxEx.Visible = False
            CoolingSystemTypeLabel.Visible = False
            HideAllManualJSettings()
        End If
        'Atmospheric Combustion, Winter Humidification and Blower Load should only be viewed in Manual J
        If isManualJ And Not Lock Then
            WinterHumidCheckBoxX.Visible = True
            AtmosphericCombustTableLayoutPanel.Visible = True
            BlowerLoadTableLayoutPanel.Visible = True
        Else
            WinterHumidCheckBoxX.Visible = False
            AtmosphericCombustTableLayoutPanel.Visible = False
            BlowerLoadTableLayoutPanel.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Compares saved states rather than object references. The radiant settings count only when
    ''' RadiantHeatingUsed is True, and a difference in either part returns True.
    ''' </summary>
    Public Function HasChanges(ByVal project As CADDocument) As Boolean

        Dim changes As Boolean = Not project.DesignSettings.SaveState().IsEqualTo(DesignSettings.SaveState())
        Dim radiantChanges As Boolean = False
        If RadiantHeatingUsed() Then
            radiantChanges = Not project.RadiantDesignDefaults.Save.IsEqualTo(RadiantSystemSettingsControl.RadiantSettings.Save())
        End If
        Return changes Or radiantChanges
    End Function

    ''' <summary>
    ''' Copies DrawingOnly from the document first, so that flag never counts as a change and is
    ''' written back unchanged.
    ''' </summary>
    Public Sub ApplyProperties() Implements ISettingsPropertyPage.ApplyProperties

        DesignSettings.DrawingOnly = App.AW.CurrentDocument.DesignSettings.DrawingOnly

        ' With no changes, no transaction or undo entry is created.
        If Not HasChanges(App.AW.CurrentDocument) Then
            Return
        End If
        App.AW.BeginTransaction("Edit Heating System Settings")
        ' Pushes the document's settings to the undo stack before they are overwritten, so undo
        ' returns to the state before the edit.
        App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DesignSettings)
        ApplyToDocument(App.AW.CurrentDocument)
        If RadiantHeatingUsed() Then
            RadiantSystemSettingsControl.ApplyProperties()
        End If
        ' Resets the baseline that ChangeHeatlossMethod compares against, then validates the
        ' document with its newly applied method.
        TempDesignSettings = App.AW.CurrentDocument.DesignSettings.Clone()
        LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument.DesignSettings.HeatlossMethodID).ValidateSettings(App.AW.CurrentDocument)
        App.AW.CurrentDocument.CommitTransaction()

    End Sub
    ''' <summary>
    ''' Applies the working settings with the method change turned on. ChangeHeatlossMethod then
    ''' receives a suppressPrompt of True, so applying never asks the user anything.
    ''' </summary>
    Private Function ApplyToDocument(ByVal doc As CADDocument) As CADDocument
        Return ApplySettingsToDocument(doc, True)

    End Function

    ''' <summary>
    ''' Restores the whole working state into doc, then optionally runs ChangeHeatlossMethod.
    ''' ChangeHeatlossMethod calls this with False so the two methods do not call each other without
    ''' end.
    ''' </summary>
    Private Function ApplySettingsToDocument(ByVal doc As CADDocument, ByVal changeMethod As Boolean) As CADDocument


        doc.DesignSettings.RestoreState(DesignSettings.SaveState())

        If changeMethod Then
            Dim m As String = GetSelectedHeatlossMethodID()

            ChangeHeatlossMethod(doc, m, True)
        End If
        ' These two values come from the UI controls, not from the working settings, so they
        ' override what RestoreState just copied.
        doc.DesignSettings.IncludeCoolingLoad = RadioButtonCoolingAndHeating.Checked
        doc.DesignSettings.ManualJ.CoolingSystemType = CoolingSystemTypeComboBoxEx.SelectedValue

        ' In commercial mode the basement unit load is copied from the above-grade value, so 30
        ' above grade makes the basement 30. The cooling unit load is copied only when radiant
        ' heating is used.
        If doc.DesignSettings.IsCommercialMode Then
            doc.DesignSettings.UnitLoadBasement = DesignSettings.UnitLoadAboveGrade
            If RadiantHeatingUsed() Then
                doc.DesignSettings.UnitLoadCooling = DesignSettings.UnitLoadCooling
            End If
        End If
        Return doc
    End Function

    ''' <summary>
    ''' Writes into the control's own Document, not the application's current document, and returns
    ''' it.
    ''' </summary>
    Public Function FinalizeProject() As CADDocument Implements IPropertyPageUserControl.FinalizeProject
        Return ApplyToDocument(Document)
    End Function

    ''' <summary>
    ''' Manual mode wins, and the backloss check box turns it into the backloss variant. Otherwise
    ''' the Tag of the last checked method box is returned, or an empty string when none is checked.
    ''' </summary>
    Private Function GetSelectedHeatlossMethodID() As String
        Dim m As String = String.Empty

        If RadioButtonManualHeatloss.Checked Then
            m = ManualHeatlossMethod.MethodID
            If CheckBoxManualWithCalcBackloss.Checked Then m = ManualHeatlossWithBacklossMethod.MethodID
        Else
            For Each c As Control In TableLayoutPanelHeatlossMethods.Controls
                If c.GetType Is GetType(CheckBoxX) Then
                    Dim ch As CheckBoxX = CType(c, CheckBoxX)
                    If ch.Checked Then m = ch.Tag
                End If
            Next
        End If
        Return m
    End Function

    ''' <summary>
    ''' Switches targetDocument to methodID. When the ID is already set, it only validates under
    ''' Lock and returns without changing the disclaimer. Under Lock, the ID, defaults and
    ''' construction defaults are written straight into the document. Otherwise the switch goes
    ''' through the converter, through a confirmation, or directly for manual methods.
    ''' </summary>
    Private Sub ChangeHeatlossMethod(ByVal targetDocument As CADDocument, ByVal methodID As String, ByVal suppressPrompt As Boolean)


        Dim hlm As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(methodID)


        If hlm.ID = targetDocument.DesignSettings.HeatlossMethodID Then

            If Lock Then

                hlm.ValidateSettings(targetDocument)
            End If
            Return
        End If
        ' Under Lock, Manual J also sets both heating room temperatures to 70 °F. The working copy
        ' is then refreshed from the document.
        If Lock Then
            targetDocument.DesignSettings.HeatlossMethodID = hlm.ID
            ApplyHeatlossMethodDefaults(hlm, targetDocument.DesignSettings)
            hlm.ResetConstructionDefaults(targetDocument)
            If hlm.ID = ManualJHeatloss.MethodID Then
                targetDocument.DesignSettings.RoomTempBasement = 70 * UnitTemperature.Fahernheit
                targetDocument.DesignSettings.RoomTempAboveGrade = 70 * UnitTemperature.Fahernheit

            End If
            hlm.ValidateSettings(targetDocument)
            DesignSettings = targetDocument.DesignSettings.Clone
        Else
            ' The prior state is saved before the working settings are applied. Cancelling the
            ' dialog therefore also discards those settings, and the button goes back to the
            ' document's current method.
            If ConvertHeatLossMethod.ConverterAvailable(targetDocument, hlm.ID) Then
                If Not suppressPrompt Then
                    Dim priorState = targetDocument.DesignSettings.SaveState()
                    ApplySettingsToDocument(targetDocument, False)
                    Dim heatlosconvertform As New ConvertHeatLossMethodDialog
                    Dim diaresult As DialogResult = heatlosconvertform.ShowDialog(targetDocument)
                    If diaresult = DialogResult.Cancel Then
                        targetDocument.DesignSettings.RestoreState(priorState)
                        ' heating mode kan niet veranderd worden... (radioknop opnieuw op huidige mode zetten
                        SelectHeatlossMethodButton(targetDocument.DesignSettings.HeatlossMethodID)
                        DisclaimerLink.Visible = Not LoopCADAddOnBase.SafeGetHeatlossMethod(targetDocument.DesignSettings.HeatlossMethodID).IsManual
                        Exit Sub
                    Else
                        hlm.ValidateSettings(targetDocument)
                    End If
                Else
                    ' Without a prompt, the converter runs straight away on the document, which
                    ' already holds the working settings.
                    ApplySettingsToDocument(targetDocument, False)
                    Dim heatlosconvert As New ConvertHeatLossMethod()
                    heatlosconvert.Convert(targetDocument)
                End If
            Else

                ' Only non-manual methods get the reset warning. Cancelling it leaves the document
                ' unchanged and selects the current method's button again.
                If hlm.ID <> ManualHeatlossMethod.MethodID And hlm.ID <> ManualHeatlossWithBacklossMethod.MethodID Then
                    If Not suppressPrompt Then
                        Dim dialogtext As String = "Note that changing the load calculation method will reset some of the project settings to the default values for the selected method." +
                                                " " +
                                                "This includes construction settings, location and infiltration settings."
                        If MsgBox(dialogtext, vbOKCancel + vbExclamation, "Change to " + hlm.Name + " Calculations") = MsgBoxResult.Cancel Then
                            SelectHeatlossMethodButton(targetDocument.DesignSettings.HeatlossMethodID)
                            DisclaimerLink.Visible = Not LoopCADAddOnBase.SafeGetHeatlossMethod(targetDocument.DesignSettings.HeatlossMethodID).IsManual
                            Exit Sub
                        End If
                    End If
                    ApplySettingsToDocument(targetDocument, False)
                    targetDocument.DesignSettings.HeatlossMethodID = hlm.ID
                    ' Manual J sets heating rooms to 70 °F and cooling rooms to 75 °F, and the
                    ' method defaults are applied after that.
                    If hlm.ID = ManualJHeatloss.MethodID Then
                        targetDocument.DesignSettings.RoomTempAboveGrade = 70 * UnitTemperature.Fahernheit
                        targetDocument.DesignSettings.RoomTempBasement = 70 * UnitTemperature.Fahernheit
                        targetDocument.DesignSettings.RoomCoolingTempBasement = 75 * UnitTemperature.Fahernheit
                        targetDocument.DesignSettings.RoomCoolingTempAboveGrade = 75 * UnitTemperature.Fahernheit
                    End If
                    ApplyHeatlossMethodDefaults(hlm, targetDocument.DesignSettings)

                Else
                    ApplySettingsToDocument(targetDocument, False)
                    targetDocument.DesignSettings.HeatlossMethodID = hlm.ID

                End If

                ' The unit-load inputs and labels are shown and enabled only for manual methods.
                ' They are set only on this path, which has no converter.
                UnitLoadAboveGradeInputBox.Enabled = hlm.IsManual
                UnitLoadBasementInputBox.Enabled = hlm.IsManual
                UnitLoadAboveGradeInputBox.Visible = hlm.IsManual
                UnitLoadBasementInputBox.Visible = hlm.IsManual

                UnitLoadAboveLabelX.Visible = hlm.IsManual
                UnitLoadBelowLabelX.Visible = hlm.IsManual
                UpdateUnitLoadControls(True)

            End If

            ' Refreshes the working copy. If the application's current document now differs from
            ' the TempDesignSettings baseline, one undoable step is recorded.
            If App.AW.CurrentDocument IsNot Nothing Then

                DesignSettings = targetDocument.DesignSettings.Clone()

                If Not App.AW.CurrentDocument.DesignSettings.SaveState.IsEqualTo(TempDesignSettings.SaveState) Then
                    App.AW.BeginTransaction("Edit Design Settings")
                    ' Restoring the baseline before pushing makes undo go back to the last applied
                    ' state, and the new state is restored right after the push.
                    App.AW.CurrentDocument.DesignSettings.RestoreState(TempDesignSettings.SaveState)
                    App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DesignSettings)
                    App.AW.CurrentDocument.DesignSettings.RestoreState(DesignSettings.SaveState)
                    TempDesignSettings = targetDocument.DesignSettings.Clone()

                    hlm.ValidateSettings(App.AW.CurrentDocument)
                    ' The commit raises no events, so the design update and view refresh are
                    ' started by hand.
                    App.AW.CurrentDocument.CommitTransactionNoEvents()
                    App.AW.UpdateDocumentDesign()
                    If App.AW.MainForm IsNot Nothing Then App.AW.MainForm.CurrentView.RefreshView()

                End If

            End If

            ' Selects the button for whatever method the document ended up with, so the UI matches
            ' after a conversion or a reset.
            SelectHeatlossMethodButton(targetDocument.DesignSettings.HeatlossMethodID)

        End If

        ' Manual methods show no disclaimer. The cancel paths set this themselves before they
        ' exit.
        DisclaimerLink.Visible = Not hlm.IsManual


    End Sub


End Class


End Namespace
