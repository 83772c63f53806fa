' Handles the heating-system settings page by writing each checkbox, combo and radiant-settings
' change straight into m_DesignDefaults or its ManualJ and AirHandlerDefaultSettings parts, then
' showing or hiding the inputs that depend on it. It also picks default design locations and
' offers an upgrade path for outdated load calculations through ConvertHeatLossMethod. The
' handlers read m_DesignDefaults, m_Document, m_Configuration and m_RadiantDesignDefaults but
' never assign them here, so those fields must be populated before any handler fires. Several
' handlers finish by calling UpdateHeatingCoolingControls, UpdateHeatLossVentillation or
' ApplyProperties so that dependent controls and stored settings follow each change.
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.Configuration
Imports Belderio.Radiant
Imports System.ComponentModel
Imports Belderio.CAD.Document.Extensions
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.Manual
Imports Belderio.CAD.Core
Imports Belderio.UI
Imports Belderio.EnumHelper

Namespace PropertyControls
Partial Public Class HeatingSystemControl
    Inherits System.Windows.Forms.UserControl

#Region " Variables "
    Private m_SimpleMode As Boolean
    ''' <summary>
    ''' Message shown by the single click handler that serves both the method picture and the
    ''' disclaimer link.
    ''' </summary>
    Private m_DisclaimerText As String

    ''' <summary>
    ''' Signature of the ApplyAllChanges event that UpgradeCalcsButton_Click raises before it opens
    ''' the conversion dialog.
    ''' </summary>
    Public Delegate Sub ApplyAllChangesEventHandler()

    ''' <summary>
    ''' The explicit values 0 to 3 fix the integer stored for each option, independent of
    ''' declaration order.
    ''' </summary>
    Public Enum CalculationOption As Integer
        HeatingOnly = 0
        CoolingAndHeating = 1
        ManualInput = 2
        ManualInputWithAutoBackloss = 3
    End Enum

#End Region

#Region " Process "
    ''' <summary>
    ''' Location defaults are applied first, then the foundation model is forced to Residential
    ''' whatever it was before.
    ''' </summary>
    Private Sub SetDefaults(selectedLocation As IHeatlossMethod, ByRef designDefaults As CAD.Document.DesignDefaults)


        SetAdditionalOptionDefaults(selectedLocation, designDefaults)
        designDefaults.FoundationLossModel = FoundationLossModel.Residential
    End Sub

    ''' <summary>
    ''' The location is chosen in this order: an equivalent of the current location (skipped when
    ''' m_SimpleMode is set), then the first "Chicago" match, then the method's first location. Lookup
    ''' exceptions are swallowed so the next fallback still runs.
    ''' </summary>
    Private Sub SetAdditionalOptionDefaults(selectedLocation As IHeatlossMethod, ByRef designDefaults As CAD.Document.DesignDefaults)
        Dim newDesignLocation As HeatLoss.DesignLocation = Nothing
        If Not m_SimpleMode Then
            Try
                ' Maps the current location into the selected method's location set; a throw
                ' leaves newDesignLocation as Nothing for the fallbacks.
                newDesignLocation = selectedLocation.DesignLocations.FindEquivalentLocation(designDefaults.DesignLocation)
            Catch
            End Try
        End If

        If newDesignLocation Is Nothing Then
            Try
                Dim locations As New HeatLoss.DesignLocationCollection
                locations = selectedLocation.DesignLocations.FilterByCity("Chicago")
                ' An empty filter result also falls through to the first-location fallback.
                If locations.Count > 0 Then
                    newDesignLocation = locations(0)
                End If
            Catch
            End Try
        End If

        ' This last fallback is not guarded, so the method must have at least one location or the
        ' index throws.
        If newDesignLocation Is Nothing Then newDesignLocation = selectedLocation.DesignLocations(0)

        designDefaults.DesignLocation = newDesignLocation
        ' Soil temperature is always taken from the chosen location, so the two values stay
        ' consistent.
        designDefaults.SoilTemperature = newDesignLocation.MeanSoilTemp
    End Sub

    ''' <summary>
    ''' Clearing first matters because adding a second binding for SelectedValue on the same control
    ''' throws ArgumentException on repeated calls.
    ''' </summary>
    Private Sub ReadCoolingSystemTypeProperty()
        ClearCoolingSystemBindings()

        With Me.CoolingSystemTypeComboBoxEx
            ' The list items expose Key and Value members, so the combo shows each enum's text and
            ' stores its value.
            .DataSource = EnumHelper.EnumHelper.EnumToList(GetType(HeatLoss.ManualJ.CoolingSystemType))
            .DisplayMember = "Value"
            .ValueMember = "Key"

            ' With OnPropertyChanged, each selection is written to ManualJ.CoolingSystemType at
            ' once rather than on validation.
            .DataBindings.Add("SelectedValue", m_DesignDefaults.ManualJ, "CoolingSystemType", True, DataSourceUpdateMode.OnPropertyChanged)

        End With
    End Sub

    ''' <summary>
    ''' DataSource must be Nothing before Items.Clear, since WinForms refuses to modify Items while
    ''' a data source is set.
    ''' </summary>
    Private Sub ClearCoolingSystemBindings()
        Me.CoolingSystemTypeComboBoxEx.DataBindings.Clear()
        Me.CoolingSystemTypeComboBoxEx.DataSource = Nothing
        CoolingSystemTypeComboBoxEx.Items.Clear()
    End Sub
    ''' <summary>
    ''' SelectionChangeCommitted fires only on a user choice, so programmatic selection does not
    ''' re-run EnableSupplemental.
    ''' </summary>
    Private Sub PrimaryHeatingTypeCombo_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles PrimaryHeatingTypeCombo.SelectionChangeCommitted
        EnableSupplemental()
    End Sub

    ''' <summary>
    ''' The panel is shown only when a converter exists for the document, and the wording depends on
    ''' which method the converter targets.
    ''' </summary>
    Private Sub HandleUpdateCalculationsPanel()
        Me.UpdateCalculationsPanel.Visible = ConvertHeatLossMethod.ConverterAvailable(m_Document)
        If Me.UpdateCalculationsPanel.Visible Then
            Dim methodID As String = ConvertHeatLossMethod.ConverterName(m_Document)
            If methodID = CSA2012Heatloss.MethodID Then
                UpdateCalcsLabelX2.Text = "Your current project is using out dated load calculations.  You can update to the new " & ConvertHeatLossMethod.ConverterName(m_Document) & " now by clicking the 'Update' button."
            ElseIf methodID = ASHRAEHeatloss.MethodID Then
                ' For ASHRAE, only commercial foundation models get the load-calculation wording;
                ' residential ones are told only climate data changes.
                If m_Document.DesignSettings.FoundationLossModel = FoundationLossModel.Commercial Then
                    UpdateCalcsLabelX2.Text = "Your current project is using out dated load calculations.  You can update to the new " & ConvertHeatLossMethod.ConverterName(m_Document) & " foundation losses and climate data now by clicking the 'Update' button."
                Else
                    UpdateCalcsLabelX2.Text = "Your current project is using out dated climate data.  You can update to the new " & ConvertHeatLossMethod.ConverterName(m_Document) & " climate data now by clicking the 'Update' button."
                End If
            ElseIf methodID = ManualJHeatloss.MethodID Then
                UpdateCalcsLabelX2.Text = "Your current project is using out dated climate data.  You can update to the new " & ConvertHeatLossMethod.ConverterName(m_Document) & " climate data now by clicking the 'Update' button."
            Else
                ' Any other converter gets a generic message that does not name the target method.
                UpdateCalcsLabelX2.Text = "Your current project is using out dated load calculations.  You can update to the latest method by clicking the 'Update' button."
            End If

        End If
    End Sub

    ''' <summary>
    ''' Secondary heating is enabled only when the primary selection is the HeatingType.Radiant
    ''' instance itself, compared by reference; the result is also returned to the caller.
    ''' </summary>
    Private Function EnableSupplemental()
        Dim enabled As Boolean = Me.PrimaryHeatingTypeCombo.SelectedItem Is HeatingType.Radiant
        SecondaryHeatingTypeCombo.Enabled = enabled
        lblSecondaryHeating.Enabled = enabled

        If enabled Then
            With SecondaryHeatingTypeCombo
                .DataSource = HeatingType.SupplementalHeatingList
                ' Bindings are cleared before re-adding, so calling this repeatedly never stacks a
                ' duplicate SelectedItem binding.
                .DataBindings.Clear()
                .DisplayMember = "Name"
                .DataBindings.Add("SelectedItem", Me.m_DesignDefaults, "SecondaryHeatingType", True, DataSourceUpdateMode.OnPropertyChanged)
            End With
        Else
            ' Same teardown order as ClearCoolingSystemBindings, leaving the disabled combo empty.
            With SecondaryHeatingTypeCombo
                .DataBindings.Clear()
                .DataSource = Nothing
                .Items.Clear()
            End With
        End If

        Return enabled

    End Function
#End Region

#Region " UI "
    Private Sub PictureBoxHeatlossMethod_Click(sender As Object, e As System.EventArgs) Handles PictureBoxHeatlossMethod.Click, DisclaimerLink.Click
        MsgBox(m_DisclaimerText, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Disclaimer")
    End Sub
#End Region

#Region " ISettingsTab "

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements Belderio.LoopCAD.PropertyControls.IPropertyPageUserControl.WizardPage
        Get
            Return WizardPageHeatingSystem
        End Get
    End Property

    Private Sub RadioButtonHeatingOnly_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonHeatingOnly.CheckedChanged
        If RadioButtonHeatingOnly.Checked Then


        End If
    End Sub

    ''' <summary>
    ''' The page never hides itself, and HelpTopicPage returns Nothing, so it has no help topic.
    ''' </summary>
    Public ReadOnly Property IsVisible As Boolean Implements Belderio.LoopCAD.PropertyControls.IPropertyPageUserControl.IsVisible
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property HelpTopicPage As String Implements Belderio.LoopCAD.PropertyControls.IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing
        End Get
    End Property
#End Region


    Private Sub WinterHumidCheckBoxX_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles WinterHumidCheckBoxX.CheckedChanged
        ' The cast holds because each of these handlers is wired to a single CheckBoxX.
        Dim cbx As DevComponents.DotNetBar.Controls.CheckBoxX = CType(sender, DevComponents.DotNetBar.Controls.CheckBoxX)
        Me.m_DesignDefaults.ManualJ.IncludeHumidification = cbx.Checked
    End Sub

    Private Sub BlowerLoadCheckBoxX_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles BlowerLoadCheckBoxX.CheckedChanged
        Dim cbx As DevComponents.DotNetBar.Controls.CheckBoxX = CType(sender, DevComponents.DotNetBar.Controls.CheckBoxX)
        Me.m_DesignDefaults.ManualJ.IncludeBlowerLoad = cbx.Checked
        ' The blower measurement input is shown only while blower load is included.
        BlowerLoadMeasureInputTextBox.Visible = cbx.Checked
    End Sub

    Private Sub AtmosphericCombustCheckBoxX_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles AtmosphericCombustCheckBoxX.CheckedChanged
        Dim cbx As DevComponents.DotNetBar.Controls.CheckBoxX = CType(sender, DevComponents.DotNetBar.Controls.CheckBoxX)
        Me.m_DesignDefaults.ManualJ.AtmosphericCombustion = cbx.Checked
        AtmosphericCombustMeasureInputTextBox.Visible = cbx.Checked
        AtmosphericCombustLabelX.Visible = cbx.Checked
    End Sub


    ''' <summary>
    ''' ApplyAllChanges is raised before the dialog so listeners can push pending edits into
    ''' m_Document first; afterwards the panel is re-evaluated, since a conversion can change
    ''' whether a converter remains available.
    ''' </summary>
    Private Sub UpgradeCalcsButton_Click(sender As System.Object, e As System.EventArgs) Handles UpgradeCalcsButton.Click

        RaiseEvent ApplyAllChanges()

        Dim upgrade As New ConvertHeatLossMethodDialog
        upgrade.ShowDialog(m_Document)
        HandleUpdateCalculationsPanel()
    End Sub

    Private Sub HeatingSystemControl_EnabledChanged(sender As Object, e As System.EventArgs) Handles Me.EnabledChanged
        ' The disclaimer link and method picture disappear whenever the control is disabled.
        DisclaimerLink.Visible = Enabled
        PictureBoxHeatlossMethod.Visible = Enabled
    End Sub

    Public Sub ReadProperties() Implements Belderio.LoopCAD.PropertyControls.ISettingsPropertyPage.ReadProperties
        ' Reloads from the application's current document and the add-on configuration, with
        ' simpleMode passed as False.
        Initialize(App.AW.CurrentDocument, LoopCADAddOnBase.Instance.ApplicationConfiguration, False)
    End Sub

    Private Sub PrimaryDesignHelpLilnk_Click(sender As System.Object, e As System.EventArgs)
        Dim MyMessage As String = "Primary Design determines which flow rate is used for sizing the heating or cooling system. The remaining secondary design, if any, will be displayed for information on the capabilities of the secondary system loads."
        MessageBox.Show(MyMessage, "Primary Design")
    End Sub


    ''' <summary>
    ''' Only the transition to checked acts; this box and SpecifyEquipmentDeltaTCheckBoxX each
    ''' select one SizingMode, and unchecking leaves the mode unchanged.
    ''' </summary>
    Private Sub SpecifyBlowerCFMCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles SpecifyBlowerCFMCheckBoxX.CheckedChangedEx
        If e.NewChecked.Checked Then
            m_DesignDefaults.AirHandlerDefaultSettings.SizingMode = AirHandlerSizingMode.CFM
            UpdateHeatingCoolingControls()

        End If

    End Sub
    Private Sub SpecifyEquipmentDeltaTCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles SpecifyEquipmentDeltaTCheckBoxX.CheckedChangedEx
        If e.NewChecked.Checked Then
            m_DesignDefaults.AirHandlerDefaultSettings.SizingMode = AirHandlerSizingMode.DeltaT
            UpdateHeatingCoolingControls()
        End If

    End Sub

    ''' <summary>
    ''' The CSA airflow flag follows the box in both directions, then ventilation inputs are
    ''' refreshed.
    ''' </summary>
    Private Sub CalculateAirFlowCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles CalculateAirFlowCheckBoxX.CheckedChangedEx
        m_DesignDefaults.CSAAirFlowCalculationsEnabled = e.NewChecked.Checked
        UpdateHeatLossVentillation()
    End Sub

    Private Sub AutomaticCoolingDeltaTCheckBoxX_CheckedChangedEx(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles AutomaticCoolingDeltaTCheckBoxX.CheckedChangedEx
        m_DesignDefaults.ManualJ.AutomaticCoolingDeltaTEnabled = e.NewChecked.Checked
        UpdateHeatingCoolingControls()
    End Sub

#Region " Calculation Options "


    ''' <summary>
    ''' The method switches to Manual only when the radiant control reports cooling and the design
    ''' already includes cooling load. Heating type becomes Other when neither radiant nor cooling
    ''' is used, and Radiant when radiant is used. For example, useRadiant False with includeCooling
    ''' True leaves HeatingType unchanged. Manual input, the cooling type and ApplyProperties then
    ''' run in that order.
    ''' </summary>
    Private Sub RadiantSystemSettingsControl_SignalHeatingCoolingChanged(ByVal sender As Object, ByVal e As System.EventArgs, ByVal useRadiant As Boolean, ByVal includeCooling As Boolean) Handles RadiantSystemSettingsControl.SignalHeatingCoolingChanged

        If includeCooling And Me.m_DesignDefaults.IncludeCoolingLoad Then
            Me.m_DesignDefaults.HeatlossMethodID = Heatloss.Manual.Manual.MethodID
        End If

        If Not includeCooling And Not useRadiant Then
            Me.m_DesignDefaults.HeatingType = HeatingType.Other
        ElseIf useRadiant Then
            Me.m_DesignDefaults.HeatingType = HeatingType.Radiant
        End If

        Me.EnableManualInput(includeCooling, LoopCADAddOnBase.Instance.IsManualBacklossEnabled, False)
        Me.HandleCoolingSystemType(True)
        Me.ApplyProperties()

    End Sub

    ''' <summary>
    ''' The field shows only for a manual method in commercial mode with radiant cooling both
    ''' available and enabled; visible False can hide it but never force it on.
    ''' </summary>
    Private Sub HandleSensibleCoolingLoad(Optional ByVal visible As Boolean = True)
        Dim currentMethod As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(m_DesignDefaults.HeatlossMethodID)
        Dim visibleOK As Boolean = currentMethod.IsManual AndAlso m_DesignDefaults.IsCommercialMode AndAlso m_Configuration.IsRadiantCoolingAvailable AndAlso m_RadiantDesignDefaults.IsCoolingEnabled
        If Not visible Then
            visibleOK = False
        End If

        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.Visible = visibleOK
        Me.LabelSensibleCoolingLoad.Visible = visibleOK
    End Sub

    ''' <summary>
    ''' Reads the document's own settings rather than m_DesignDefaults, and excludes duct documents
    ''' even when commercial radiant cooling is available.
    ''' </summary>
    Private Function IsRadiantCoolingApplicable() As Boolean
        Return m_Document.DesignSettings.IsCommercialMode And m_Configuration.IsRadiantCoolingAvailable And Not (m_Document.DocumentType = DocumentType.Duct)
    End Function
#End Region

End Class
End Namespace
