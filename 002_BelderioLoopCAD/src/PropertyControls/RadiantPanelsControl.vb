' A wizard property page that edits a project's radiant design defaults: the heating fluid, and
' one circuit delta-T mode shared by the above-grade and below-grade default panels. Initialize
' must run first. It stores the document and configuration, sets up both panel settings controls,
' fills the fluid list and picks the delta-T option. The fluid combo box is data-bound to the
' defaults object, and FinalizeProject writes the chosen fluid and delta-T mode back into the
' document and returns it.
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.HeatLoss
Imports System.ComponentModel
Imports Belderio.LoopCAD.Configuration
Imports Belderio.Radiant.Configuration

Namespace PropertyControls
Public Class RadiantPanelsControl
    Implements IPropertyPageUserControl

#Region " Private Members "
    Private _Project As CADDocument
    Private _Config As ApplicationConfiguration
    Private _radiantDesigns As RadiantDesignDefaults
#End Region

#Region " Public Methods "
    Public Sub Initialize(project As CADDocument, config As ApplicationConfiguration, ByVal simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
        _Project = project
        _Config = config
        _radiantDesigns = _Project.RadiantDesignDefaults

        ' Both panel controls get the same dialog mode. It switches to HeatCool when cooling is
        ' the primary design mode or cooling is enabled. Otherwise it stays Standard.
        Dim eCoolingMode As PanelConstructionDialog.PanelDialogCoolingMode = PanelConstructionDialog.PanelDialogCoolingMode.Standard

        If _radiantDesigns.PrimaryDesignMode = RadiantDesignMode.Cooling Or _radiantDesigns.IsCoolingEnabled Then
            eCoolingMode = PanelConstructionDialog.PanelDialogCoolingMode.HeatCool
        End If


        Me.AboveGradePanelSettingsControl.Init(_radiantDesigns.DefaultPanelAboveGrade,
                                               Belderio.HeatLoss.FloorplanStructureType.WallAboveGrade,
                                               project.DesignSettings.IsManualHeatloss,
                                               project.DesignSettings.ProjectCategory)
        Me.AboveGradePanelSettingsControl.PanelDialogCoolingMode = eCoolingMode
        Me.AboveGradePanelSettingsControl.IsManualHeatLossProject = _Project.DesignSettings.IsManualHeatloss
        ' In-joist spacing is locked only for a heat-loss LoopCAD document that is not a quick
        ' design. The same rule is applied to the below-grade control.
        Me.AboveGradePanelSettingsControl.LockSpacingForInJoistPanels = _Project.DocumentType = DocumentType.Heatloss_LoopCAD And _Project.RadiantQuickDesign = False

        Me.BelowGradePanelSettingsControl.Init(_radiantDesigns.DefaultPanelBelowGrade,
                                               Belderio.HeatLoss.FloorplanStructureType.WallBelowGrade,
                                               project.DesignSettings.IsManualHeatloss,
                                               project.DesignSettings.ProjectCategory)
        Me.BelowGradePanelSettingsControl.PanelDialogCoolingMode = eCoolingMode
        ' Only the below-grade control has its non-wizard fields disabled.
        Me.BelowGradePanelSettingsControl.DisableNonWizardFields()
        Me.BelowGradePanelSettingsControl.IsManualHeatLossProject = _Project.DesignSettings.IsManualHeatloss
        Me.BelowGradePanelSettingsControl.LockSpacingForInJoistPanels = _Project.DocumentType = DocumentType.Heatloss_LoopCAD And _Project.RadiantQuickDesign = False

        SetFluidType()
        ' The above-grade default panel alone decides the first delta-T selection. FinalizeProject
        ' later writes that one mode to both panels.
        SetFluidType(_Project.RadiantDesignDefaults.DefaultPanelAboveGrade.DeltaTMode)
    End Sub
#End Region

#Region " Private Methods Fluid Type / Radiant Setting "

    Private Sub SetFluidType()
        Me.FluidTypeComboBox.Items.Clear()
        For Each design As Fluid In LoopCADAddOnBase.Instance.FluidTypeList
            Me.FluidTypeComboBox.Items.Add(design)
            ' Fluids are matched by glycol percentage only. If two listed fluids share the
            ' default's percentage, the later one in the list stays selected.
            If design.GlycolPercentage = _radiantDesigns.DefaultHeatingFluid.GlycolPercentage Then Me.FluidTypeComboBox.SelectedItem = design
        Next
        Me.FluidTypeComboBox.DisplayMember = "Name"
        ' The old binding is cleared first because WinForms refuses a second binding to the same
        ' SelectedItem property. That lets the list be rebuilt safely.
        Me.FluidTypeComboBox.DataBindings.Clear()
        Me.FluidTypeComboBox.DataBindings.Add("SelectedItem", _radiantDesigns, "DefaultHeatingFluid")
    End Sub

    Private Sub SetFluidType(circuitDeltaTMode As CircuitDeltaTMode)
        ' The delta-T selector is hidden in the HeatCAD edition. A value is still selected, so
        ' FinalizeProject keeps writing a mode there.
        ShowHideRadiantSettings(_Config.ApplicationEdition <> LoopCADEditions.HeatCAD)
        If circuitDeltaTMode = CircuitDeltaTMode.FixedDeltaT Then
            Me.ComboBoxRadiantSettings.SelectedItem = ComboItemFixed
        Else
            Me.ComboBoxRadiantSettings.SelectedItem = ComboItemVariable
        End If


    End Sub
#End Region

#Region " Private Methods Radiant Setting Visibility "

    Private Sub ShowHideRadiantSettings(show As Boolean)
        Me.LabelRadiantSettings.Visible = show
        Me.ComboBoxRadiantSettings.Visible = show
    End Sub

#End Region

#Region " IPropertyPageUserControl Implementation "

    Public Function FinalizeProject() As CADDocument Implements IPropertyPageUserControl.FinalizeProject

        ' The fluid is assigned directly, in addition to the data binding. This makes the document
        ' hold the current selection even if the binding has not yet pushed it.
        _Project.RadiantDesignDefaults.DefaultHeatingFluid = CType(Me.FluidTypeComboBox.SelectedItem, Fluid)
        Dim eCircuitDeltaTMode As CircuitDeltaTMode
        ' The selection is compared by reference with the two designer-created combo items, not by
        ' text.
        If Me.ComboBoxRadiantSettings.SelectedItem Is Me.ComboItemFixed Then
            eCircuitDeltaTMode = CircuitDeltaTMode.FixedDeltaT
        ElseIf Me.ComboBoxRadiantSettings.SelectedItem Is Me.ComboItemVariable Then
            eCircuitDeltaTMode = CircuitDeltaTMode.VariableDeltaT
        End If

        _Project.RadiantDesignDefaults.DefaultPanelAboveGrade.DeltaTMode = eCircuitDeltaTMode
        _Project.RadiantDesignDefaults.DefaultPanelBelowGrade.DeltaTMode = eCircuitDeltaTMode

        Return _Project
    End Function

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return Me.WizardPageRadiantPanels
        End Get
    End Property

    Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            ' This page is shown in every case.
            Return True
        End Get
    End Property

    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            ' The page offers no help topic.
            Return Nothing
        End Get
    End Property

    Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished

#End Region

End Class
End Namespace
