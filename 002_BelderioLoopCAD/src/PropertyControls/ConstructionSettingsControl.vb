' Provides a wizard property page for editing a project's default constructions and foundation
' settings. Initialize stores the document and then binds each input box to a ConstructionDefaults
' property by name. It also chooses which foundation panels to show from the bottom floorplan's
' structure type and the current heat-loss method. The slab dialogs, the construction selectors
' and loading from a file all write straight into ConstructionDefaults. FinalizeProject copies the
' CSA foundation controls' state back into the defaults and returns the document. Initialize must
' run first, because every handler dereferences mProject.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.Building
Imports Belderio.Heatloss
Imports Belderio.Heatloss.ManualJ
Imports Belderio.Heatloss.UI
Imports DevComponents.DotNetBar
Namespace PropertyControls
Public Class ConstructionSettingsControl
    Implements IPropertyPageUserControl

    ''' <summary>
    ''' Document being edited; set only by Initialize, and every binding and handler reads from it.
    ''' </summary>
    Private mProject As Belderio.CAD.Document.CADDocument
    Private mConfig As Configuration.ApplicationConfiguration
    ''' <summary>
    ''' The bindings are set up before the save/load buttons are hidden, so both happen on every
    ''' call; those buttons stay visible only in prototype mode.
    ''' </summary>
    Public Sub Initialize(ByVal project As Belderio.CAD.Document.CADDocument, ByVal config As Configuration.ApplicationConfiguration, ByVal simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
        Me.mProject = project
        Me.mConfig = config
        InitializeWorkingVariables()
        If config.InApplicationPrototypeMode = False Then
            Me.SaveConstructionButton.Visible = False
            Me.LoadConstructionButton.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' BindValue takes property names as strings, so each name must match a ConstructionDefaults
    ''' property exactly. This also runs again after a file is loaded, so the boxes pick up the
    ''' reloaded values.
    ''' </summary>
    Private Sub InitializeWorkingVariables()
        Dim cg = mProject.ConstructionDefaults
        Me.WallConstructionInput.BindValue(cg, "Wall", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WallConstructionInput.StructureType = HeatLoss.StructureConstructionTypes.Wall
        Me.WindowConstructionInput.BindValue(cg, "Window", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WindowConstructionInput.StructureType = HeatLoss.StructureConstructionTypes.Window
        Me.DoorConstructionInput.BindValue(cg, "Door", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        DoorConstructionInput.StructureType = HeatLoss.StructureConstructionTypes.Door
        Me.RoofConstructionInput.BindValue(cg, "Roof", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        RoofConstructionInput.StructureType = HeatLoss.StructureConstructionTypes.Roof
        Me.SkylightConstructionInput.BindValue(cg, "Skylight", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        SkylightConstructionInput.StructureType = HeatLoss.StructureConstructionTypes.Skylight
        Me.UnheatedFloorConstructionInput.BindValue(cg, "UnheatedFloor", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        UnheatedFloorConstructionInput.StructureType = HeatLoss.StructureConstructionTypes.UnheatedFloor
        ' Joist spacing binds to this control's own property rather than to ConstructionDefaults,
        ' so its setter can push the value out to every floorplan.
        Me.JoistSpacingCombo.BindValue(Me, "DefaultJoistSpacing", App.AW.MeasureInputTemplates.JoistSpacingInputTemplate)
        InitializeFloorWorkingVariables()
    End Sub

    Public Property DefaultJoistSpacing As Units.Measure(Of Units.UnitLength)
        Get
            Return mProject.ConstructionDefaults.JoistSpacing
        End Get
        Set(value As Units.Measure(Of Units.UnitLength))
            ' Only a spacing greater than zero is applied. A zero or negative entry is ignored and
            ' leaves both the default and the floorplans unchanged.
            If value > CType(Units.UnitLength.Zero, Units.Measure(Of Units.UnitGeneric)) And mProject IsNot Nothing Then
                mProject.ConstructionDefaults.JoistSpacing = value
                ' Each floorplan's joist spacing is overwritten, so any per-floor spacing set
                ' earlier is replaced by the new default.
                For Each fp In mProject.Floorplans
                    fp.Settings.JoistSettings.Spacing = value
                Next
            End If
        End Set
    End Property
#Region "Foundation Controls and Settings"
    ''' <summary>
    ''' Configures the foundation section. Visibility is chosen per bottom-floor type, and then both
    ''' CSA controls and the Manual J inputs are bound.
    ''' </summary>
    Private Sub InitializeFloorWorkingVariables()

        Dim cg = mProject.ConstructionDefaults
        ' The list is sorted by elevation before BottomFloorplan is read, so the lookup runs on an
        ' elevation-ordered list.
        mProject.Floorplans.SortByElevation()
        ' A project with no floorplans gets a basement floorplan here, so bottomFloor below has a
        ' value; merely opening the page changes the document.
        If (mProject.Floorplans.Count = 0) Then
            mProject.Floorplans.CreateFloorplan("Basement", HeatLoss.FloorplanStructureType.Basement)
        End If
        Dim bottomFloor = mProject.Floorplans.BottomFloorplan
        ' For a Slab or Basement, the ASHRAE and CSA2012 methods show the matching CSA control;
        ' any other method shows the table-layout panel instead. For example, a Basement under
        ' Manual J shows only TableLayoutPanelBasement. Type One and every other type hide all
        ' four panels.
        Select Case bottomFloor.StructureType
            Case FloorplanStructureType.One
                TableLayoutPanelSlabOnGrade.Visible = False
                TableLayoutPanelBasement.Visible = False
                SlabCSA2012FoundationSettingsControl.Visible = False
                BasementCSA2012FoundationSettingsControl.Visible = False
            Case FloorplanStructureType.Slab
                If mProject.DesignSettings.HeatlossMethodID = ASHRAEHeatloss.MethodID Or mProject.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID Then
                    Me.SlabCSA2012FoundationSettingsControl.Visible = True
                    Me.BasementCSA2012FoundationSettingsControl.Visible = False
                    Me.TableLayoutPanelSlabOnGrade.Visible = False
                    Me.TableLayoutPanelBasement.Visible = False
                Else
                    Me.TableLayoutPanelSlabOnGrade.Visible = True
                    Me.TableLayoutPanelBasement.Visible = False
                    Me.SlabCSA2012FoundationSettingsControl.Visible = False
                    Me.BasementCSA2012FoundationSettingsControl.Visible = False
                End If
            Case FloorplanStructureType.Basement
                If mProject.DesignSettings.HeatlossMethodID = ASHRAEHeatloss.MethodID Or mProject.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID Then
                    Me.SlabCSA2012FoundationSettingsControl.Visible = False
                    Me.BasementCSA2012FoundationSettingsControl.Visible = True
                    Me.TableLayoutPanelSlabOnGrade.Visible = False
                    Me.TableLayoutPanelBasement.Visible = False
                Else
                    Me.TableLayoutPanelSlabOnGrade.Visible = False
                    Me.TableLayoutPanelBasement.Visible = True
                    Me.SlabCSA2012FoundationSettingsControl.Visible = False
                    Me.BasementCSA2012FoundationSettingsControl.Visible = False
                End If
            Case Else
                TableLayoutPanelSlabOnGrade.Visible = False
                TableLayoutPanelBasement.Visible = False
                SlabCSA2012FoundationSettingsControl.Visible = False
                BasementCSA2012FoundationSettingsControl.Visible = False
        End Select
        ' Both CSA controls are initialized whatever their visibility, because FinalizeProject
        ' reads the state of both.
        BasementCSA2012FoundationSettingsControl.Initialize(cg.CSABasementFoundation, App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero, App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)
        SlabCSA2012FoundationSettingsControl.Initialize(cg.CSASlabFoundation, App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero, App.AW.MeasureInputTemplates.ExposedLengthInputTemplate)

        Me.TextBoxMJBasementWallConstruction.BindValue(cg, "BasementWall", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        ' Selected is assigned explicitly after binding, so the box starts with the current
        ' basement wall construction.
        Me.TextBoxMJBasementWallConstruction.Selected = cg.BasementWall
        TextBoxMJBasementWallConstruction.StructureType = HeatLoss.StructureConstructionTypes.BasementWall
        Me.BasementInsulationFloorMeasureInputTextBox.BindValue(cg, "BasementInsulation", App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
        Me.ShortestWidthMeasureInputTextBox.BindValue(cg, "BasementWidth", App.AW.MeasureInputTemplates.BasementWidthInputTemplate)
        ' The slab text shows the description of the Manual J slab configuration; it is not a
        ' bound value.
        Me.SlabTypeTextBox.Text = MJSlabConfigCollection.SafeGetDescription(cg.JSlabInsulationConfig)
        Me.SLabInsualtionMeasureInputTextBox.BindValue(cg, "SlabInsulation", App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
        ' A Manual J slab whose description starts with "22A" has no separate insulation entry.
        Dim is22A = Me.SlabTypeTextBox.Text.StartsWith("22A") And mProject.DesignSettings.HeatlossMethodID = ManualJHeatloss.MethodID
        EnableDisableManualJFoundationsSettings(mProject.DesignSettings.HeatlossMethodID = Belderio.HeatLoss.ManualJ.ManualJ.MethodID)
        ' This hide must come after EnableDisableManualJFoundationsSettings, because that call
        ' sets the insulation box's Visible back to the enabled flag.
        If is22A Then
            Me.SLabInsualtionMeasureInputTextBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Joins the pairs as "key:     value" lines, separated by CRLF with none after the last. For
    ''' example, [("A","x"),("B","y")] gives "A:     x" CRLF "B:     y". An empty list gives an
    ''' empty string.
    ''' </summary>
    ReadOnly Property CSAFoundationsConstructionOptions(optionsList As List(Of KeyValuePair(Of String, String))) As String
        Get
            Dim returnString As String = String.Empty
            Dim count As Integer = 0
            For Each optionCode In optionsList
                count += 1
                returnString = returnString + optionCode.Key + ":     " + optionCode.Value
                If optionsList.Count <> count Then
                    returnString += vbCrLf
                End If
            Next
            Return returnString
        End Get
    End Property

    ''' <summary>
    ''' Shows or hides all the Manual J foundation inputs and their labels together.
    ''' </summary>
    Private Sub EnableDisableManualJFoundationsSettings(ByVal enabled As Boolean)
        SlabTypeTextBox.Visible = enabled
        lblSlabType.Visible = enabled
        SLabInsualtionMeasureInputTextBox.Visible = enabled
        lblInsulation.Visible = enabled
        LabelMJBasementWallConstruction.Visible = enabled
        TextBoxMJBasementWallConstruction.Visible = enabled
        LabelInsulationFloor.Visible = enabled
        BasementInsulationFloorMeasureInputTextBox.Visible = enabled
        ShortestWidthLabelX.Visible = enabled
        ShortestWidthMeasureInputTextBox.Visible = enabled
    End Sub
#End Region

    ''' <summary>
    ''' A single handler serves every construction box. The sender identifies which box to fill, and
    ''' the construction selector is looked up from the heat-loss methods by the project's current
    ''' method ID.
    ''' </summary>
    Private Sub WallConstructionInput_ButtonClick(sender As Object, e As EventArgs) Handles WallConstructionInput.ButtonClick, WindowConstructionInput.ButtonClick, DoorConstructionInput.ButtonClick, RoofConstructionInput.ButtonClick, SkylightConstructionInput.ButtonClick, TextBoxMJBasementWallConstruction.ButtonClick, UnheatedFloorConstructionInput.ButtonClick
        Dim textbox = TryCast(sender, BuildingConstructionInputTextBox)
        Dim selector = LoopCADAddOnBase.HeatlossMethods(False)(mProject.DesignSettings.HeatlossMethodID)
        textbox.SelectConstruction(sender, App.AW.MeasureDisplayTemplates, selector.ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)
    End Sub

    ''' <summary>
    ''' Methods other than Manual J edit the CSA slab table and insulation, while Manual J edits the
    ''' slab configuration ID and slab insulation. In both cases the defaults change only when the
    ''' dialog returns OK, and the dialog is disposed by Using.
    ''' </summary>
    Private Sub SlabTypeTextBox_ButtonCustomClick(sender As Object, e As EventArgs) Handles SlabTypeTextBox.ButtonCustomClick
        If mProject.DesignSettings.HeatlossMethodID <> Belderio.HeatLoss.ManualJ.ManualJ.MethodID Then
            Using slabDialog = New CSABasementSelectionDialog()
            Dim result = slabDialog.ShowDialogSlabOnGrade(Me, mProject.ConstructionDefaults.CSASlab.SlabTable, mProject.ConstructionDefaults.CSASlab.Insulation, App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
            If (result = DialogResult.OK) Then
                mProject.ConstructionDefaults.CSASlab.SlabTable = slabDialog.SelectedSlabOnGradeTable
                mProject.ConstructionDefaults.CSASlab.Insulation = slabDialog.SelectedFloorInsulation
                Me.SlabTypeTextBox.Text = mProject.ConstructionDefaults.CSASlab.Description
                ' The insulation value changed outside the bound box, so Rebind is needed for the
                ' box to show it.
                Me.SLabInsualtionMeasureInputTextBox.Rebind()
            End If
            End Using
        Else
            Using mjSlabOnGradeDialog As New MJSlabOnGradeDialog()
            Dim result = mjSlabOnGradeDialog.ShowDialog(Me, mProject.ConstructionDefaults.JSlabInsulationConfig, mProject.ConstructionDefaults.SlabInsulation, App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero, False)
            If result = DialogResult.OK Then
                mProject.ConstructionDefaults.JSlabInsulationConfig = mjSlabOnGradeDialog.SelectedConfigID
                mProject.ConstructionDefaults.SlabInsulation = mjSlabOnGradeDialog.SelectedInsulation
                SlabTypeTextBox.Text = MJSlabConfigCollection.SafeGetDescription(mProject.ConstructionDefaults.JSlabInsulationConfig)
                Me.SLabInsualtionMeasureInputTextBox.Rebind()
                ' The "22A" check is repeated after a new configuration is chosen, so the
                ' insulation box can be shown again when the new slab type needs it.
                Dim is22A = Me.SlabTypeTextBox.Text.StartsWith("22A") And mProject.DesignSettings.HeatlossMethodID = ManualJHeatloss.MethodID
                If is22A Then
                    Me.SLabInsualtionMeasureInputTextBox.Visible = False
                Else
                    Me.SLabInsualtionMeasureInputTextBox.Visible = True
                End If
            End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Writes the current defaults to the chosen file; cancelling the dialog writes nothing.
    ''' </summary>
    Private Sub SaveConstructionButton_Click(sender As Object, e As EventArgs) Handles SaveConstructionButton.Click
        Dim sfd As New SaveFileDialog()
        sfd.Title = "Save Construction Settings"
        sfd.Filter = "Construction Settings|*.construction"
        sfd.AddExtension = True
        sfd.FilterIndex = 0
        sfd.ValidateNames = True
        If sfd.ShowDialog() = DialogResult.OK Then
            mProject.ConstructionDefaults.Save(sfd.FileName)
        End If
    End Sub

    Private Sub LoadConstructionButton_Click(sender As Object, e As EventArgs) Handles LoadConstructionButton.Click
        Dim ofd As New OpenFileDialog()
        With ofd
            .CheckFileExists = True
            .Title = "Load Construction Settings"
            .Filter = "Construction Settings|*.construction"
        End With
        If ofd.ShowDialog() = DialogResult.OK Then
            ' Loading replaces the defaults in place. Re-initializing then rebinds every box and
            ' re-runs the foundation setup, including the floorplan sort.
            mProject.ConstructionDefaults.Load(ofd.FileName)
            InitializeWorkingVariables()
        End If
    End Sub

    ''' <summary>
    ''' Any key press opens the slab dialog instead of typing, so the slab text only ever comes from
    ''' a dialog choice.
    ''' </summary>
    Private Sub SlabTypeTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SlabTypeTextBox.KeyPress
        SlabTypeTextBox_ButtonCustomClick(sender, New EventArgs())
    End Sub

    ''' <summary>
    ''' Edits made in the CSA foundation controls reach the document only here, by copying each
    ''' control's saved state into the matching default. Both are copied whether or not they are
    ''' visible.
    ''' </summary>
    Public Function FinalizeProject() As Belderio.CAD.Document.CADDocument Implements IPropertyPageUserControl.FinalizeProject
        mProject.ConstructionDefaults.CSABasementFoundation.RestoreState(Me.BasementCSA2012FoundationSettingsControl.FoundationSettings.SaveState())
        mProject.ConstructionDefaults.CSASlabFoundation.RestoreState(Me.SlabCSA2012FoundationSettingsControl.FoundationSettings.SaveState())
        Return mProject

    End Function
    Public ReadOnly Property WizardPage As WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return Me.WizardPageConstructionSettings
        End Get
    End Property
    ''' <summary>
    ''' The page is always shown in the wizard.
    ''' </summary>
    Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' No help topic is provided for this page.
    ''' </summary>
    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Both CSA controls query whether to show a reset link, and this page always answers no.
    ''' </summary>
    Private Sub OnBasementControlIsResetLinkVisible(resetLinkVisibleEventArgs As Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles BasementCSA2012FoundationSettingsControl.IsResetLinkVisible
        resetLinkVisibleEventArgs.Visible = False
    End Sub
    Private Sub OnSlabControlIsResetLinkVisible(resetLinkVisibleEventArgs As Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles SlabCSA2012FoundationSettingsControl.IsResetLinkVisible
        resetLinkVisibleEventArgs.Visible = False
    End Sub
    Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished
End Class
End Namespace
