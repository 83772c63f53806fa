' Settings tab that lets the user choose the circuit flow-rate unit, the blower capacity unit and
' the default design units. ReadProperties fills the three combo boxes and selects entries from
' the current settings, ApplyProperties copies the selections back, and the settings dialog
' reaches the tab through ISettingsTab. A link can also apply the chosen design units to the open
' project at once, apart from ApplyProperties.
Imports Belderio.Units
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports DevComponents.DotNetBar.Controls
Imports Belderio.Duct

Public Class UnitOptionsControl
    Implements ISettingsTab
    ''' <summary>
    ''' The flow combos hold unit symbol strings, so those strings are stored. DefaultUnitsCombo is
    ''' data-bound, so SelectedValue gives the units ID. ReadProperties must have run first to fill
    ''' the combos.
    ''' </summary>
    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        LoopCADAddOnBase.Settings.UnitOptions.SICircuitFlowrateUnit = Me.FlowUnitsCombo.SelectedItem
        LoopCADAddOnBase.Settings.UnitOptions.SIBlowerCapacityUnit = Me.BlowerCapacityComboBoxEx.SelectedItem
        App.AW.Settings.DefaultUnits = DefaultUnitsCombo.SelectedValue
    End Sub

    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties

        ' Clearing first lets ReadProperties run repeatedly without duplicating items.
        FlowUnitsCombo.Items.Clear()

        FlowUnitsCombo.Items.Add(
            UnitVolumetricFlowRate.Liters_Per_Min.Symbol)
        FlowUnitsCombo.Items.Add(
            UnitVolumetricFlowRate.Liters_Per_s.Symbol)


        ' Matching is case-insensitive. Any stored value other than the litres-per-second symbol,
        ' whether litres per minute or an unknown symbol, selects index 0, which is litres per
        ' minute.
        Select Case LoopCADAddOnBase.Settings.UnitOptions.SICircuitFlowrateUnit.ToUpper
            Case UnitVolumetricFlowRate.Liters_Per_s.Symbol.ToUpper
                FlowUnitsCombo.SelectedIndex = 1
            Case Else
                FlowUnitsCombo.SelectedIndex = 0
        End Select


        BlowerCapacityComboBoxEx.Items.Clear()

        BlowerCapacityComboBoxEx.Items.Add(
          UnitVolumetricFlowRate.Liters_Per_s.Symbol)
        BlowerCapacityComboBoxEx.Items.Add(
        UnitVolumetricFlowRate.Liters_Per_Min.Symbol)

        BlowerCapacityComboBoxEx.Items.Add(
        UnitVolumetricFlowRate.CFM.Symbol)

        Select Case LoopCADAddOnBase.Settings.UnitOptions.SIBlowerCapacityUnit.ToUpper
            Case UnitVolumetricFlowRate.Liters_Per_s.Symbol.ToUpper
                BlowerCapacityComboBoxEx.SelectedItem =
                    UnitVolumetricFlowRate.Liters_Per_s.Symbol
            Case UnitVolumetricFlowRate.Liters_Per_Min.Symbol.ToUpper
                BlowerCapacityComboBoxEx.SelectedItem =
                    UnitVolumetricFlowRate.Liters_Per_Min.Symbol
            Case UnitVolumetricFlowRate.CFM.Symbol.ToUpper
                BlowerCapacityComboBoxEx.SelectedItem =
                     UnitVolumetricFlowRate.CFM.Symbol
            ' Unrecognised blower units fall back to litres per second, unlike the circuit flow
            ' default.
            Case Else
                BlowerCapacityComboBoxEx.SelectedItem =
                    UnitVolumetricFlowRate.Liters_Per_s.Symbol
        End Select



        DefaultUnitsCombo.DataSource = CADDocument.DesignUnitsCollection
        DefaultUnitsCombo.DisplayMember = "Name"
        DefaultUnitsCombo.ValueMember = "ID"
        ' SafeGetUnits resolves the stored default to an entry of the collection, and that entry's
        ' ID selects the matching row through ValueMember.
        DefaultUnitsCombo.SelectedValue = CADDocument.DesignUnitsCollection.SafeGetUnits(App.AW.Settings.DefaultUnits).ID

        ' The apply-to-project link needs an open document; with none, a note label is shown in
        ' its place.
        If App.AW.CurrentDocument Is Nothing Then
            ApplyUnitsToProject.Visible = False
            UnitsNoteLabelX.Visible = True
        Else
            ApplyUnitsToProject.Visible = True
            UnitsNoteLabelX.Visible = False
        End If


    End Sub

    Private ReadOnly Property Description As String Implements ISettingsTab.Description
        Get
            Return "Unit Options"
        End Get
    End Property


    Private ReadOnly Property ID As String Implements ISettingsTab.ID
        Get
            Return "LOOPCADUNITOPTIONS"
        End Get
    End Property

    Private ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get
            Return True
        End Get
    End Property

    Private ReadOnly Property TabName As String Implements ISettingsTab.TabName
        Get
            Return "Unit Options"
        End Get
    End Property

    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        Return Me.Validate
    End Function

    ''' <summary>
    ''' Assigns the selected design units object to the open document at once, without waiting for
    ''' ApplyProperties, then asks the main form, if there is one, to refresh its UI.
    ''' </summary>
    Private Sub ApplyUnitsToProject_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ApplyUnitsToProject.LinkClicked
        If App.AW.CurrentDocument Is Nothing Then Exit Sub
        App.AW.CurrentDocument.DesignUnits = DefaultUnitsCombo.SelectedItem

        If Not App.AW.MainForm Is Nothing Then
            App.AW.MainForm.BeginUpdateUI()
        End If



        MsgBox("The project units have been changed.", MsgBoxStyle.Information, "Units Changed!")

    End Sub

    Public Sub Clear() Implements ISettingsTab.Clear

    End Sub
End Class
