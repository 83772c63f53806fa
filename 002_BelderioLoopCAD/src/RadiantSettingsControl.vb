' Provides the settings tab that edits a document's radiant design defaults: panel defaults for
' above-grade and below-grade structures, manifold, heating fluid, temperatures and circuit
' minimum-flow rules. ReadProperties clones the current document's defaults into a working copy,
' binds the controls to it and shows or hides rows by edition and document type. Edits then land
' only in that copy, through bindings and the selection dialogs. ApplyProperties, also reached
' through ValidateTab, writes the copy back inside an undoable transaction, and only when it
' differs from the document. The reset links run reset commands in their own transactions, and a
' flag stops panel change events raised while ReadProperties fills the controls from toggling
' those links.
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.CAD.Application
Imports Belderio.CAD.Viewer
Imports Belderio.CAD.Document
Imports Belderio.Library
Imports Belderio.Heatloss
Imports Belderio.UI
Imports Belderio.Units
Imports Belderio.EnumHelper

Imports Belderio.CAD.Document.DrawingEntities

Public Class RadiantSettingsControl
    Implements ISettingsTab

    ''' <summary>
    ''' Working copy of the document's defaults, filled by ReadProperties and emptied by Clear;
    ''' bound controls and dialog buttons write here, and nothing reaches the document until
    ''' ApplyProperties loads it back.
    ''' </summary>
    Private m_radiantDesignDefaults As RadiantDesignDefaults

    Public Sub New()
        InitializeComponent()
        ' Both panel controls hide their covering row on this tab, whatever the edition or
        ' document type.
        AboveGradePanelSettingsControl.ShowCoveringRow = False
        BelowGradePanelSettingsControl.ShowCoveringRow = False
    End Sub

    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        ' The fluid selection is copied into the working copy explicitly, besides the data
        ' binding, before the copy is saved and compared below.
        If m_radiantDesignDefaults IsNot Nothing Then
            m_radiantDesignDefaults.DefaultHeatingFluid = FluidTypeComboBox.SelectedItem
        End If

        If App.AW.CurrentDocument IsNot Nothing AndAlso m_radiantDesignDefaults IsNot Nothing Then
            Dim currentSettings = m_radiantDesignDefaults.Save()
            ' The working copy's saved state is compared with a saved clone of the document's
            ' defaults, so opening and closing the tab without changes opens no transaction and
            ' adds no undo entry.
            If Not currentSettings.IsEqualTo(App.AW.CurrentDocument.RadiantDesignDefaults.Clone.Save) Then
                App.AW.BeginTransaction("Edit Radiant Settings")
                ' The document's current defaults are pushed to the undo stack before Load
                ' overwrites them, so undo restores the previous values as one "Edit Radiant
                ' Settings" step.
                App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.RadiantDesignDefaults)
                App.ApplicationWorkspace.CurrentDocument.RadiantDesignDefaults.Load(currentSettings)
                ' Every accepted change marks the heating system's stock mapping as not OK,
                ' whatever field was edited.
                App.AW.CurrentDocument.RadiantHeatingSystem.IsStockMappingOK = False
                App.AW.CommitTransaction()
            End If
        End If
    End Sub

    Private Sub ShowResetManifoldsLink()
        ' Link visibility follows only the command's own customization check; the selection dialog
        ' handler calls this again after a manifold is picked.
        If ResetManifoldSettingsToDefaultsCommand.DoCustomizationsExist = True Then
            ManifoldsResetLabelX.Visible = True
        Else
            ManifoldsResetLabelX.Visible = False
        End If
    End Sub

    Private Sub ShowResetPanelLinks()
        If ResetPanelAndCircuitsToDefaultsCommand.DoCustomizationsExist(FloorplanStructureType.SuspendedPanel) = True Then
            Me.ResetSuspendedPanelsLink.Visible = True
        Else
            Me.ResetSuspendedPanelsLink.Visible = False
        End If
        ' The slab link covers two structure types, grade slab and modular grade slab, so it shows
        ' when either one reports customizations.
        If ResetPanelAndCircuitsToDefaultsCommand.DoCustomizationsExist(FloorplanStructureType.GradeSlabPanel) = True Or ResetPanelAndCircuitsToDefaultsCommand.DoCustomizationsExist(FloorplanStructureType.GradeModularSlabPanel) Then
            Me.ResetSlabPanelsLink.Visible = True
        Else
            Me.ResetSlabPanelsLink.Visible = False
        End If

    End Sub

    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties
        ' Suppresses the two panel SettingsChanged handlers while the panel controls are
        ' initialised below; it is set back to False at the end of this method.
        m_doNotHandleSettingsChangedEvent = True

        If ToolTip1 Is Nothing Then
            ToolTip1 = New ToolTip
        End If

        ' Bindings on the direct child controls are dropped first so that rereading does not add a
        ' second binding against an earlier working copy.
        For Each ctrl As Control In Me.Controls
            ctrl.DataBindings.Clear()
        Next

        ' In the HeatCAD edition the length and fixed-delta panel rows, the manifold selector and
        ' all circuit flow limit controls are hidden before any document values are read.
        If LoopCADAddOnBase.Instance.Edition = LoopCAD.LoopCADEditions.HeatCAD Then
            With Me.AboveGradePanelSettingsControl
                .ShowMaxLengthRow = False
                .ShowTargetLengthRow = False
                .ShowEnforceFixedDeltaRow = False
            End With
            With Me.BelowGradePanelSettingsControl
                .ShowMaxLengthRow = False
                .ShowTargetLengthRow = False
                .ShowEnforceFixedDeltaRow = False
            End With

            Me.DefaultManifoldTypeLabel.Visible = False
            Me.DefaultManifoldTextBox.Visible = False
            Me.MinCircuitFlowValueLabel.Visible = False
            Me.MinCircuitFlowLabel.Visible = False
            Me.MinCircuitFlowInputBox.Visible = False
            Me.FlowTypeComboBox.Visible = False
            Me.CircuitFlowLimitsPanel.Visible = False

        End If
        Dim coolingMode As PanelConstructionDialog.PanelDialogCoolingMode
        If App.ApplicationWorkspace.CurrentDocument IsNot Nothing Then
            ' The document's object is replaced at once by its clone, so the controls bound below
            ' never edit the document directly.
            Me.m_radiantDesignDefaults = App.ApplicationWorkspace.CurrentDocument.RadiantDesignDefaults
            m_radiantDesignDefaults = m_radiantDesignDefaults.Clone

            If m_radiantDesignDefaults IsNot Nothing Then

                ShowResetManifoldsLink()

                ShowResetPanelLinks()

                coolingMode = PanelConstructionDialog.PanelDialogCoolingMode.Standard

                ' Either condition selects HeatCool: a heating-and-cooling manual-load design
                ' mode, or cooling enabled; otherwise the panel controls stay in Standard mode.
                If m_radiantDesignDefaults.PrimaryDesignMode = RadiantDesignMode.Heating_Cooling_ManualLoadInput Or m_radiantDesignDefaults.IsCoolingEnabled = True Then
                    coolingMode = PanelConstructionDialog.PanelDialogCoolingMode.HeatCool
                End If

                Dim projectCategory As ProjectCategoryEnum = App.AW.CurrentDocument.DesignSettings.ProjectCategory
                Me.AboveGradePanelSettingsControl.Init(Me.m_radiantDesignDefaults.DefaultPanelAboveGrade,
                                                       FloorplanStructureType.SuspendedPanel,
                                                       App.ApplicationWorkspace.CurrentDocument.DesignSettings.IsManualHeatLoss, projectCategory)
                Me.AboveGradePanelSettingsControl.PanelDialogCoolingMode = coolingMode

                Me.BelowGradePanelSettingsControl.Init(Me.m_radiantDesignDefaults.DefaultPanelBelowGrade,
                                                        FloorplanStructureType.GradeSlabPanel,
                                                       App.ApplicationWorkspace.CurrentDocument.DesignSettings.IsManualHeatLoss, projectCategory)
                Me.BelowGradePanelSettingsControl.PanelDialogCoolingMode = coolingMode
                ' In-joist spacing is locked only for HeatLoss documents that are not radiant
                ' quick designs; the same rule is applied to both panel controls.
                Me.AboveGradePanelSettingsControl.LockSpacingForInJoistPanels = App.AW.CurrentDocument.DocumentType = DocumentType.HeatLoss And Not App.AW.CurrentDocument.RadiantQuickDesign
                Me.BelowGradePanelSettingsControl.LockSpacingForInJoistPanels = App.AW.CurrentDocument.DocumentType = DocumentType.HeatLoss And Not App.AW.CurrentDocument.RadiantQuickDesign

                DefaultManifoldTextBox.Text = m_radiantDesignDefaults.DefaultManifoldSettings.TypeName
                ToolTip1.SetToolTip(DefaultManifoldTextBox, DefaultManifoldTextBox.Text)
                FluidTypeComboBox.DataBindings.Clear()

                FluidTypeComboBox.Items.Clear()
                ' The combo is filled from the add-on's fluid list, and the item equal to the
                ' stored default becomes selected; with no match, nothing is selected.
                For Each fluidItem As Fluid In LoopCADAddOnBase.Instance.FluidTypeList
                    FluidTypeComboBox.Items.Add(fluidItem)
                    If fluidItem.IsEqualTo(m_radiantDesignDefaults.DefaultHeatingFluid) Then
                        FluidTypeComboBox.SelectedItem = fluidItem
                    End If
                Next

                FluidTypeComboBox.DisplayMember = "Name"

                ' The binding is added only after the items exist and the selection is set, so it
                ' starts from the fluid found by the loop.
                FluidTypeComboBox.DataBindings.Add("SelectedItem", m_radiantDesignDefaults, "DefaultHeatingFluid")
                MaxSurfaceTempInputBox.BindValue(Me.m_radiantDesignDefaults, "MaxSurfaceTemperature", LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate)


                'Circuit min flow
                FlowTypeComboBox.DataBindings.Clear()
                ' The enum is shown as a key and value list: the text comes from Value and the
                ' bound SelectedValue from Key, which ties the combo to MinCircuitFlowMode.
                FlowTypeComboBox.DataSource = EnumHelper.EnumHelper.EnumToList(GetType(Belderio.CAD.Document.CircuitMinFlowMode))
                FlowTypeComboBox.DisplayMember = "Value"
                FlowTypeComboBox.ValueMember = "Key"
                FlowTypeComboBox.DataBindings.Add("SelectedValue", m_radiantDesignDefaults, "MinCircuitFlowMode")

                'Show or hide the min flow control based on flow type
                Select Case CType(FlowTypeComboBox.SelectedValue, CircuitMinFlowMode)
                    ' Same mapping as FlowTypeComboBox_SelectionChangeCommitted: MinFlow binds the
                    ' input box to MinCircuitFlow with the flow template, MinVelocity to
                    ' MinCircuitVelocity with the velocity template, and any other mode hides the
                    ' box and its label.
                    Case CircuitMinFlowMode.MinFlow
                        MinCircuitFlowInputBox.Visible = True
                        MinCircuitFlowValueLabel.Visible = True
                        MinCircuitFlowInputBox.BindValue(Me.m_radiantDesignDefaults, "MinCircuitFlow", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
                    Case CircuitMinFlowMode.MinVelocity
                        MinCircuitFlowInputBox.Visible = True
                        MinCircuitFlowValueLabel.Visible = True
                        MinCircuitFlowInputBox.BindValue(Me.m_radiantDesignDefaults, "MinCircuitVelocity", LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate)
                    Case Else
                        MinCircuitFlowInputBox.Visible = False
                        MinCircuitFlowValueLabel.Visible = False
                End Select

                ' The water temperature control scheme row is hidden when the add-on reports no
                ' water temperature controls; the scheme text is still filled below.
                If LoopCADAddOnBase.Instance.HasWaterTempControls = False Then
                    WaterTempControlLabel.Visible = False
                    TempControlTextBox.Visible = False
                End If

                ' Quick design
                If App.ApplicationWorkspace.CurrentDocument.DocumentType = DocumentType.QuickDesign Then
                    'Hide lin ft per circuit
                    Me.CircuitFlowLimitsPanel.Visible = False
                    ' show num levels
                    Me.NumTempsInput.Visible = True
                    ' Quick design documents hide the circuit flow limits and show the number of
                    ' temperature levels; other documents do the reverse.
                    Me.NumTempsLabel.Visible = True
                Else
                    Me.CircuitFlowLimitsPanel.Visible = True
                    Me.NumTempsInput.Visible = False
                    Me.NumTempsLabel.Visible = False
                End If
                ' This runs after the branch above and overrides it: a HeatLoss document in the
                ' HeatCAD edition first gets the panel shown, then hidden here.
                If App.AW.CurrentDocument.RadiantQuickDesign Or LoopCADAddOnBase.Instance.Edition = LoopCAD.LoopCADEditions.HeatCAD Then
                    Me.CircuitFlowLimitsPanel.Visible = False
                End If

                ' The scheme box is read-only, so the scheme changes only through its custom
                ' button, which opens the selection dialog.
                TempControlTextBox.Text = m_radiantDesignDefaults.DefaultWaterTempControlSchemeSettings.SchemeName
                TempControlTextBox.ReadOnly = True
                TempControlTextBox.BackColor = Color.White

                MaxWaterTemperatureInputBox.BindValue(Me.m_radiantDesignDefaults, "MaxWaterTemperature", LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                NumTempsInput.DataBindings.Clear()
                ' The number of temperature levels is bound directly to MaxNumTemps, with no unit
                ' template.
                NumTempsInput.DataBindings.Add("Value", m_radiantDesignDefaults, "MaxNumTemps")
            End If
        End If

        m_doNotHandleSettingsChangedEvent = False
    End Sub

#Region "ISettingsTab implementation"

    ''' <summary>
    ''' Fixed key and title through which the settings host identifies this tab.
    ''' </summary>
    Private ReadOnly Property ID As String Implements ISettingsTab.ID
        Get
            Return "RADIANT"
        End Get
    End Property

    Private ReadOnly Property TabName As String Implements ISettingsTab.TabName
        Get
            Return "Radiant Settings"
        End Get
    End Property
    Private ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get
            ' The tab is disabled for snow melt projects and for Duct documents, and enabled in
            ' every other case.
            Return Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And Not App.AW.CurrentDocument.DocumentType = DocumentType.Duct
        End Get
    End Property

    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        ' Pending edits are applied only when form validation succeeds; on failure nothing reaches
        ' the document and False is returned.
        If Me.Validate Then
            ApplyProperties()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' SelectionChangeCommitted fires on user choices, so the input box is rebound here to the
    ''' property for the newly chosen mode, using the same mapping as ReadProperties.
    ''' </summary>
    Private Sub FlowTypeComboBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles FlowTypeComboBox.SelectionChangeCommitted
        Dim mode = CType(FlowTypeComboBox.SelectedValue, CircuitMinFlowMode)

        Select Case mode
            Case CircuitMinFlowMode.MinFlow
                MinCircuitFlowInputBox.Visible = True
                MinCircuitFlowValueLabel.Visible = True
                MinCircuitFlowInputBox.BindValue(Me.m_radiantDesignDefaults, "MinCircuitFlow", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
            Case CircuitMinFlowMode.MinVelocity
                MinCircuitFlowInputBox.Visible = True
                MinCircuitFlowValueLabel.Visible = True
                MinCircuitFlowInputBox.BindValue(Me.m_radiantDesignDefaults, "MinCircuitVelocity", LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate)
            Case Else
                MinCircuitFlowValueLabel.Visible = False
                MinCircuitFlowInputBox.Visible = False
        End Select

    End Sub

    Private ReadOnly Property Description As String Implements ISettingsTab.Description
        Get
            Return ""
        End Get
    End Property



#End Region


    Private Sub TempControlTextBox_ButtonCustomClick(sender As Object, e As EventArgs) Handles TempControlTextBox.ButtonCustomClick
        Dim addon As ILoopCADAddonBase = LoopCADAddOnBase.Instance
        ' The dialog starts from the working copy's scheme; the result is used only when both it
        ' and its Selection are set, so a cancelled dialog leaves the current scheme.
        Dim result As WaterTempControlSelectionDialogResult = addon.SelectWaterTempControlScheme(m_radiantDesignDefaults.DefaultWaterTempControlSchemeSettings, App.AW.CurrentDocument)
        If result IsNot Nothing Then
            If result.Selection IsNot Nothing Then
                ' Only the working copy changes here; the document receives the new scheme when
                ' ApplyProperties runs.
                m_radiantDesignDefaults.DefaultWaterTempControlSchemeSettings = result.Selection
                TempControlTextBox.Text = result.Selection.SchemeName
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both slab structure types are reset inside one transaction, so they form a single undo step.
    ''' Pending edits of the settings step's tabs are applied first, so the panels take this page's and the other tabs keep theirs.
    ''' </summary>
    Private Sub ResetSlabPanelsLink_Click(sender As Object, e As EventArgs) Handles ResetSlabPanelsLink.Click

        If Not App.AW.ValidateAndCommitSettingStep() Then Return
        App.AW.BeginTransaction("Applying Slab Panel Defaults to All")

        ' Modular slab panels are reset before standard slab panels, both within the transaction
        ' opened above.
        Dim command As New ResetPanelAndCircuitsToDefaultsCommand(FloorplanStructureType.GradeModularSlabPanel)
        command.Execute()

        command = New ResetPanelAndCircuitsToDefaultsCommand(FloorplanStructureType.GradeSlabPanel)
        command.Execute()

        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetSuspendedPanelsLink_Click(sender As Object, e As EventArgs) Handles ResetSuspendedPanelsLink.Click
        ' Pending settings must validate and commit first; when they fail, no transaction is
        ' opened and nothing is reset.
        If Not App.AW.ValidateAndCommitSettingStep() Then Return
        App.AW.BeginTransaction("Applying Suspended Panel Defaults to All")

        Dim command As New ResetPanelAndCircuitsToDefaultsCommand(FloorplanStructureType.SuspendedPanel)
        command.Execute()

        App.AW.CommitTransaction()

    End Sub

    ''' <summary>
    ''' This handler can only show the link, never hide it, and it does nothing while ReadProperties
    ''' is filling the controls.
    ''' </summary>
    Private Sub AboveGradePanelSettingsControl_SettingsChanged(sender As Object, e As EventArgs) Handles AboveGradePanelSettingsControl.SettingsChanged
        If Me.m_doNotHandleSettingsChangedEvent = False Then
            If HasSuspendedPanelCustomizations() Then
                Me.ResetSuspendedPanelsLink.Visible = True
            End If
        End If
    End Sub

    Private Sub BelowGradePanelSettingsControl_SettingsChanged(sender As Object, e As EventArgs) Handles BelowGradePanelSettingsControl.SettingsChanged
        If Me.m_doNotHandleSettingsChangedEvent = False Then
            If HasSlabPanelCustomizations() Then
                Me.ResetSlabPanelsLink.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Quick design documents are checked through each quick panel's room structure type, other
    ''' documents through each radiant area's panel type; the first suspended panel returns True,
    ''' and an empty collection or no match gives False.
    ''' </summary>
    Private Function HasSuspendedPanelCustomizations() As Boolean
        If App.AW.CurrentDocument.DocumentType = DocumentType.QuickDesign Then
            For Each quickPanel As QuickHeatedPanel In App.AW.CurrentDocument.AllQuickDesignPanels
                If quickPanel.Room.StructureType = FloorplanStructureType.SuspendedPanel Then
                    Return True
                End If

            Next
        Else
            For Each area As IRadiantArea In App.AW.CurrentDocument.AllRadiantAreas
                Dim areaRoom As Room = area
                If area.RadiantPanel.StructureType = FloorplanStructureType.SuspendedPanel Then
                    Return True
                End If
            Next

        End If

        Return False
    End Function

    ''' <summary>
    ''' Same search as HasSuspendedPanelCustomizations, but a match is either grade slab or modular
    ''' grade slab.
    ''' </summary>
    Private Function HasSlabPanelCustomizations() As Boolean
        If App.AW.CurrentDocument.DocumentType = DocumentType.QuickDesign Then
            For Each quickPanel As QuickHeatedPanel In App.AW.CurrentDocument.AllQuickDesignPanels
                If quickPanel.Room.StructureType = FloorplanStructureType.GradeModularSlabPanel Or quickPanel.Room.StructureType = FloorplanStructureType.GradeSlabPanel Then
                    Return True
                End If

            Next
        Else
            For Each area As IRadiantArea In App.AW.CurrentDocument.AllRadiantAreas

                Dim areaRoom As Room = area
                If area.RadiantPanel.StructureType = FloorplanStructureType.GradeModularSlabPanel Or area.RadiantPanel.StructureType = FloorplanStructureType.GradeSlabPanel Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    Private Sub ResetManifoldsLabelX3_Click(sender As Object, e As EventArgs) Handles ManifoldsResetLabelX.Click
        ' The reset command and ApplyProperties run in one transaction, so the reset and this
        ' tab's pending edits form a single undo step; this link does not call
        ' ValidateAndCommitSettingStep first.
        App.AW.BeginTransaction("Applying Slab Manifold Settings Defaults to All")


        Dim command As New ResetManifoldSettingsToDefaultsCommand
        command.Execute()

        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub DefaultManifoldTextBox_ButtonCustomClick(sender As Object, e As EventArgs) Handles DefaultManifoldTextBox.ButtonCustomClick
        ' The dialog starts from the working copy's manifold; the boolean argument is passed as
        ' False.
        Dim result As ManifoldSelectionDialogResult = LoopCADAddOnBase.RadiantProvider.SelectManifold(m_radiantDesignDefaults.DefaultManifoldSettings, False)

        ' Only an OK result changes anything: the working copy, the displayed type name and its
        ' tooltip, then the reset link is checked again.
        If result.DialogResult = DialogResult.OK Then
            m_radiantDesignDefaults.DefaultManifoldSettings = result.Selection
            DefaultManifoldTextBox.Text = m_radiantDesignDefaults.DefaultManifoldSettings.TypeName
            ToolTip1.SetToolTip(DefaultManifoldTextBox, DefaultManifoldTextBox.Text)
            ShowResetManifoldsLink()
        End If
    End Sub

    ''' <summary>
    ''' Set only by ReadProperties, for as long as it fills the controls, so that the two panel
    ''' SettingsChanged handlers ignore events raised while the panels initialise.
    ''' </summary>
    Private m_doNotHandleSettingsChangedEvent As Boolean = False

    Public Sub Clear() Implements ISettingsTab.Clear
        ' After this, ApplyProperties does nothing until ReadProperties creates a new working
        ' copy.
        m_radiantDesignDefaults = Nothing
    End Sub

End Class
