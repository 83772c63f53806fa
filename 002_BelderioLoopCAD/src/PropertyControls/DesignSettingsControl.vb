' Backs a design-settings page that works both as a wizard step and as a modeless settings tab.
' The page chooses drawing or spreadsheet mode, whether load and system calculations are included,
' full or quick circuit drawing, and working units. Initialize builds a DesignSettingsPageSettings
' from the project and sets the controls from it, and SetOptionsControlsToSettings copies the
' controls back into it. In the wizard nothing reaches the document until FinalizeProject submits
' the settings and returns the document. Outside it, ApplyProperties writes changes to the current
' document in an undoable transaction, ReadProperties reloads the page, and some check handlers
' apply changes or run project conversion commands at once.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Library
Imports Belderio.LoopCAD.Configuration
Imports Belderio.Units
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls

Namespace PropertyControls
Public Class DesignSettingsControl
    Implements IPropertyPageUserControl, ISettingsPropertyPage

    ''' <summary>
    ''' Raised only outside the wizard when the calculations choice changes: Hide follows Remove
    ''' Calculations and Show follows Include Calculations.
    ''' </summary>
    Public Event HideHeatingSystemSettingsControl()
    Public Event ShowHeatingSystemSettingsControl()

    Private _applicationConfiguration As ApplicationConfiguration
    Private _projectDocument As CADDocument
    ''' <summary>
    ''' Working copy between controls and document: built in Initialize, filled from the controls by
    ''' SetOptionsControlsToSettings, and submitted by FinalizeProject or ApplyProperties.
    ''' </summary>
    Private _designSettingsPageSettings As DesignSettingsPageSettings
    ''' <summary>
    ''' Initialize's simpleMode flag; it decides whether edits apply at once or wait for
    ''' FinalizeProject, and whether the modeless layout is used.
    ''' </summary>
    Private _IsWizard As Boolean

    Private Const DrawingModeCheckBoxText As String = "<b><font size='10'>Drawing Mode</font></b>"
    Private Const DrawingModeCheckBoxTextTrialExpired As String = "<b><font size='10'>Drawing Mode <font color='red'>(Trial Expired - Saving is disabled)</font></font></b>"
    ''' <summary>
    ''' Remove-calculations captions: the basic one while Drawing Mode is unchecked, the longer one
    ''' while it is checked.
    ''' </summary>
    Private Const RemoveCalculationsBasicDesignTypeText As String = "No Load or System Calculations"
    Private Const RemoveCalculationsAdvancedDesignTypeText As String = "No Load or System Calculations (Drawing Only)"

    ''' <summary>
    ''' Can run more than once, since ReadProperties calls it again, so each step resets control
    ''' state and a new settings object replaces any unsubmitted one.
    ''' </summary>
    Public Sub Initialize(project As CADDocument, config As ApplicationConfiguration, simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
        _applicationConfiguration = config
        _projectDocument = project
        _IsWizard = simpleMode
        ' Must come before InitializeChoiceControls, whose steps read the settings object.
        _designSettingsPageSettings = New DesignSettingsPageSettings(project)
        Me.InitializeChoiceControls(config)
        If Not _IsWizard Then
            Me.ResizeForModelessTabStyle()
        End If
    End Sub

    Private Sub InitializeChoiceControls(ByVal applicationConfiguration As ApplicationConfiguration)
        InitializeWorkingUnits()
        InitializeDesignModeControls(applicationConfiguration)
        InitializeCircuitDrawingOptionsControls()
        ' Commercial mode relabels both calculation options; LoadRemoveCalculationsText replaces
        ' the remove caption on a later mode change.
        If _projectDocument.DesignSettings.IsCommercialMode Then
            RadioButtonIncludeCalculations.Text = "Include Hydronic System Calculations"
            RadioButtonRemoveCalculations.Text = "No Hydronic System Calculations (Drawing Only)"
        End If
    End Sub

    Private Sub InitializeCircuitDrawingOptionsControls()

        ' ApplicationEdition check
        Dim visibility As Boolean = Not (_applicationConfiguration.ApplicationEdition = LoopCADEditions.HeatCAD)
        TableLayoutPanelCircuitDrawingOptions.Visible = visibility

        If visibility Then
            ' Visibility
            SetQuickDesignRadioButtonVisibility(_applicationConfiguration.IsQuickDesignModeAvailable)

            ' Set the options and location
            SetDesignSettingsTableLocation(_IsWizard)
        End If
    End Sub

    ''' <summary>
    ''' Used outside the wizard only: the design-type panel is hidden and the other panels take the
    ''' window background colour.
    ''' </summary>
    Private Sub ResizeForModelessTabStyle()
        TableLayoutPanelDesignType.Visible = False
        TableLayoutPanelCircuitDrawingOptions.BackColor = SystemColors.Window
        TableLayoutPanelDesignUnits.BackColor = SystemColors.Window
        TableLayoutPanelDesignSettings.BackColor = SystemColors.Window
    End Sub

    Private Sub SetDesignSettingsTableLocation(isWizard As Boolean)
        If Not isWizard Then
            ' Moves the units panel to column 1, row 1 and gives it a 100-pixel left margin while
            ' keeping the other three margins.
            TableLayoutPanelDesignSettings.SetCellPosition(TableLayoutPanelDesignUnits, New TableLayoutPanelCellPosition(1, 1))
            TableLayoutPanelDesignUnits.Margin = New Padding(100, TableLayoutPanelDesignUnits.Margin.Top, TableLayoutPanelDesignUnits.Margin.Right, TableLayoutPanelDesignUnits.Margin.Bottom)
        End If
    End Sub

    Private Sub SetQuickDesignRadioButtonVisibility(visibility As Boolean)
        RadioButtonQuickDesign.Visible = visibility
    End Sub

    Private Sub InitializeDesignModeControls(applicationConfiguration As ApplicationConfiguration)
        InitializeSpreadsheetModeControls(applicationConfiguration)
        SetDesignTypeSelection(_designSettingsPageSettings.Doctype)
        DrawingModeCheckBox.Text = GetDrawingModeCheckBoxText()
    End Sub

    ''' <summary>
    ''' The caption comes from the add-on instance rather than a constant.
    ''' </summary>
    Private Sub InitializeSpreadsheetModeControls(applicationConfiguration As ApplicationConfiguration)
        SpreadsheetModeCheckBox.Text = LoopCADAddOnBase.Instance.SpreadsheetModeName

        ' ApplicationEdition check
        Dim visibility = Not (applicationConfiguration.ApplicationEdition = LoopCADEditions.HeatCAD)
        SpreadsheetModeCheckBox.Visible = visibility
        LabelSpreadsheetDesignModeDescription.Visible = visibility
        PictureBoxOEMInformation.Visible = visibility

        SetSpreadSheetModeControlAvailability(applicationConfiguration.IsSpreadSheetModeAvailable)
    End Sub

    Private Sub SetSpreadSheetModeControlAvailability(enable As Boolean)
        SpreadsheetModeCheckBox.Enabled = enable
        LabelSpreadsheetDesignModeDescription.Enabled = enable
        ' Combined with the HeatCAD check above, the OEM icon stays visible only for other
        ' editions when spreadsheet mode is unavailable.
        If enable Then PictureBoxOEMInformation.Visible = False 'Hide OEM information icon
    End Sub

    Private Sub SetDesignTypeSelection(documentType As DocumentType)
        ' Only the two drawing-mode document types set the check boxes; any other value leaves
        ' them unchanged, but the calculation radio buttons are still set.
        Select Case documentType
            Case DocumentType.DrawingModeEss
                DrawingModeCheckBox.Checked = False
                SpreadsheetModeCheckBox.Checked = True
                SetCircuitDrawingOptionsControlsAvailability(visibility:=False)
            Case DocumentType.DrawingModeRegular
                DrawingModeCheckBox.Checked = True
                SpreadsheetModeCheckBox.Checked = False
                SetCircuitDrawingOptionsControlsAvailability(visibility:=True)
        End Select
        SetRemoveCalculationsOptionSelection()
    End Sub

    Private Sub SetCircuitDrawingOptionsControlsAvailability(visibility As Boolean)

        LabelCircuitDrawingOptions.Enabled = visibility
        RadioButtonFullDesign.Enabled = visibility
        RadioButtonQuickDesign.Enabled = visibility

        ' Disabling also unchecks both so neither looks selected; enabling restores the project's
        ' stored quick or full choice.
        If visibility = False Then
            RadioButtonFullDesign.Checked = False
            RadioButtonQuickDesign.Checked = False
        Else
            SetCircuitDrawingOptionSelection()
        End If
    End Sub

    Private Sub SetRemoveCalculationsOptionSelection()
        Dim included As Boolean = Not _designSettingsPageSettings.ProjectIsDrawingOnly
        RadioButtonIncludeCalculations.Checked = included
        RadioButtonRemoveCalculations.Checked = Not included
    End Sub

    Private Sub SetCircuitDrawingOptionSelection()
        Dim quickDesign As Boolean = _designSettingsPageSettings.ProjectIsQuickDesign
        RadioButtonFullDesign.Checked = Not quickDesign
        RadioButtonQuickDesign.Checked = quickDesign
    End Sub

    Private Function GetDrawingModeCheckBoxText() As String
        Dim text = DrawingModeCheckBoxText
        ' The expired caption needs both flags, so a licensed copy whose trial flag is set still
        ' shows the plain caption.
        If App.AW.Info.IsTrialExpired And App.AW.Info.IsTrial Then text = DrawingModeCheckBoxTextTrialExpired
        Return text
    End Function

    Private Sub InitializeWorkingUnits()
        ' Items are cleared before refilling so a repeated Initialize does not list each unit
        ' twice.
        If _designSettingsPageSettings IsNot Nothing Then
            Me.UnitsComboBox.DisplayMember = "Name"
            Me.UnitsComboBox.Items.Clear()
            For Each unit In CADDocument.DesignUnitsCollection
                Me.AddUnit(unit)
            Next
        End If
    End Sub

    Private Sub AddUnit(ByVal unitOptions As UnitOptions)
        UnitsComboBox.Items.Add(unitOptions)
        ' Selection matches on ID; if none matches nothing is selected, and if two share an ID the
        ' later one stays selected.
        If unitOptions.ID = _designSettingsPageSettings.Units.ID Then UnitsComboBox.SelectedItem = unitOptions
    End Sub

    ''' <summary>
    ''' Copies the controls into the settings and returns whatever SubmitChanges gives back, which
    ''' is how the wizard applies this page.
    ''' </summary>
    Public Function FinalizeProject() As CADDocument Implements IPropertyPageUserControl.FinalizeProject
        'Poor person's data binding
        SetOptionsControlsToSettings(_designSettingsPageSettings)
        Return _designSettingsPageSettings.SubmitChanges()
    End Function

    Private Function SetOptionsControlsToSettings(settings As DesignSettingsPageSettings) As DesignSettingsPageSettings

        ' Both flags are True, so the tests read: Drawing Mode checked gives DrawingModeRegular,
        ' otherwise Spreadsheet checked gives DrawingModeEss; with neither checked Doctype keeps
        ' its value.
        Dim radioChecked = True
        Dim doChecked = True

        ' Design Mode
        If radioChecked = DrawingModeCheckBox.Checked Then
            settings.Doctype = DocumentType.DrawingModeRegular
        ElseIf doChecked = SpreadsheetModeCheckBox.Checked Then
            settings.Doctype = DocumentType.DrawingModeEss
        End If

        ' Calculation Options
        settings.ProjectIsDrawingOnly = RadioButtonRemoveCalculations.Checked

        ' Circuit Drawing Options
        settings.ProjectIsQuickDesign = RadioButtonQuickDesign.Checked

        ' Working Units
        settings.Units = UnitsComboBox.SelectedItem

        ' In the wizard the chosen units are also handed to SetOverrideUnits every time the
        ' controls are read.
        If _IsWizard Then App.AW.SetOverrideUnits(settings.Units)

        Return settings
    End Function

    Private senderCheckBox As CheckBoxX
    ''' <summary>
    ''' Re-entry guard: while False, the CheckedChanged events raised by this handler's own Checked
    ''' assignments return at once.
    ''' </summary>
    Private DrawingModeChecked As Boolean = True
    ''' <summary>
    ''' Keeps exactly one mode box checked. Example: clicking Spreadsheet sets the flag False,
    ''' re-checks Spreadsheet and unchecks Drawing Mode, whose nested events are ignored, then
    ''' restores the flag.
    ''' </summary>
    Private Sub ToggleDrawingModeChecked(ByVal sender As Object, ByVal e As EventArgs) Handles SpreadsheetModeCheckBox.CheckedChanged, DrawingModeCheckBox.CheckedChanged
        If DrawingModeChecked Then
            DrawingModeChecked = False
            senderCheckBox = TryCast(sender, CheckBoxX)
            ' Forcing the sender back to checked means clicking the already checked box cannot
            ' leave both unchecked.
            senderCheckBox.Checked = True
            For Each checkBox As CheckBoxX In New CheckBoxX() {DrawingModeCheckBox, SpreadsheetModeCheckBox}
                If checkBox.Name <> senderCheckBox.Name Then
                    checkBox.Checked = False
                End If
            Next
            DrawingModeChecked = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every check value change of either mode box, including those made by
    ''' ToggleDrawingModeChecked and SetDesignTypeSelection.
    ''' </summary>
    Private Sub LoadRemoveCalculationsText(ByVal sender As Object, ByVal e As EventArgs) Handles SpreadsheetModeCheckBox.CheckValueChanged, DrawingModeCheckBox.CheckValueChanged
        If DrawingModeCheckBox.Checked Then
            RadioButtonRemoveCalculations.Text = RemoveCalculationsAdvancedDesignTypeText
            SetCircuitDrawingOptionsControlsAvailability(visibility:=True)
            ' Overrides the stored choice restored just above, so switching to Drawing Mode always
            ' starts on Full Design.
            RadioButtonFullDesign.Checked = True
            If _applicationConfiguration.IsQuickDesignModeAvailable Then
                RadioButtonQuickDesign.Enabled = True
                RadioButtonQuickDesign.Checked = False
            End If

        Else
            RadioButtonRemoveCalculations.Text = RemoveCalculationsBasicDesignTypeText
            ' Leaving Drawing Mode disables and unchecks both circuit drawing options.
            SetCircuitDrawingOptionsControlsAvailability(visibility:=False)
            If _applicationConfiguration.IsQuickDesignModeAvailable Then
                RadioButtonQuickDesign.Enabled = False
                RadioButtonQuickDesign.Checked = False
            End If
        End If
    End Sub

    Private Sub ToggleDesignTypeChecked(sender As Object, e As CheckBoxXChangeEventArgs) Handles _
        RadioButtonFullDesign.CheckedChangedEx, RadioButtonQuickDesign.CheckedChangedEx

        ' Runs on every checked change, including changes made from code.
        sender.TabStop = False
        ' The conversion commands run outside the wizard, on a mouse click that checks the sender.
        ' Checking a button from code skips them; in the wizard the choice is picked up later by
        ' FinalizeProject. sender is typed Object, so TabStop and checked are resolved at run time.
        If Not _IsWizard And e.EventSource = eEventSource.Mouse And sender.checked = True Then
            If sender.Equals(RadioButtonFullDesign) Then
                Dim convertToFullProjectCommand As New ConvertToFullProjectCommand
                convertToFullProjectCommand.Execute()

            Else
                Dim convertToQuickProject As New ConvertToQuickDesignCommand
                convertToQuickProject.Execute()
            End If

            'code below fixed AA-1458
            RadioButtonFullDesign.Checked = Not App.AW.CurrentDocument.RadiantQuickDesign
            ' Re-syncs both buttons from the document's RadiantQuickDesign after the command;
            ' these assignments re-enter this handler, but not by mouse, so no command runs twice.
            RadioButtonQuickDesign.Checked = App.AW.CurrentDocument.RadiantQuickDesign

            ' ApplyProperties writes the remaining controls into the document, then ReadProperties
            ' rebuilds the page from the document's new state.
            ApplyProperties()
            ReadProperties()
        End If
    End Sub

    ''' <summary>
    ''' Outside the wizard a calculations change is applied at once and tells the host to show or
    ''' hide heating system settings; in the wizard it waits for FinalizeProject.
    ''' </summary>
    Private Sub ToggleRemoveCalculationsVisibility(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonIncludeCalculations.CheckValueChanged, RadioButtonRemoveCalculations.CheckValueChanged
        If _IsWizard = False Then

            ' Raise events shared with HeatingSystemSettings
            If RadioButtonIncludeCalculations.Checked Then
                RaiseEvent ShowHeatingSystemSettingsControl()
            Else
                RaiseEvent HideHeatingSystemSettingsControl()
            End If
            ApplyProperties()
        End If
    End Sub

#Region "IPropertyPageUserControl Implementation"

    Public ReadOnly Property WizardPage As WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return Me.WizardPageDesignSettings
        End Get
    End Property

    Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            ' Always True, so the host never skips this page based on this property.
            Return True ' All pages are visible unless set false with flag in this class or by application
        End Get
    End Property

    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing ' not used
        End Get
    End Property

    Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished

    Public Sub ApplyProperties() Implements ISettingsPropertyPage.ApplyProperties
        ' The settings are refreshed from the controls first, so HasChanges reflects the current
        ' control state.
        SetOptionsControlsToSettings(_designSettingsPageSettings)
        ' Only update when needed
        If _designSettingsPageSettings.HasChanges Then
            ' Opened only when something changed, so an unchanged page adds no undo step.
            App.AW.BeginTransaction("Edit Design Settings")

            ' The document's DesignSettings goes onto the undo stack before SubmitChanges alters
            ' it, inside the transaction begun above.
            App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DesignSettings)
            _designSettingsPageSettings.SubmitChanges(App.AW.CurrentDocument)

            ' The heat-loss method is looked up after submission, so it uses the new
            ' HeatlossMethodID and validates the document with the new settings.
            Dim h = LoopCADAddOnBase.SafeGetHeatlossMethod(App.AW.CurrentDocument.DesignSettings.HeatlossMethodID)
            h.ValidateSettings(App.AW.CurrentDocument)

            App.AW.CurrentDocument.CommitTransaction()
        End If
    End Sub

    Public Sub ReadProperties() Implements ISettingsPropertyPage.ReadProperties
        ' Rebuilds the settings object and every control from the current document, discarding
        ' unapplied control changes and using the modeless layout.
        Me.Initialize(App.AW.CurrentDocument, LoopCADAddOnBase.Instance.ApplicationConfiguration, simpleMode:=False)
    End Sub
#End Region

End Class
End Namespace
