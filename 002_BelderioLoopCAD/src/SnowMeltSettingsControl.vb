' Provides the snow melt settings tab, which edits a working copy of the current document's
' radiant design defaults and writes it back on apply. ReadProperties clones the document's
' defaults and fills the panel, manifold, fluid, water temperature control and design sub-controls
' from that copy, with mInitializing set so load-time change events are ignored. The selection
' dialogs change only the copy. ApplyProperties compares the copy's serialized form with the
' document's and, if they differ, loads the copy into the document inside an undoable transaction
' before applying the design control and refreshing the document design.
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant
Imports Belderio.HeatLoss
Imports Belderio.Units
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports PanelConstructionDialog
Imports Belderio.UI
Imports Belderio.Library

Public Class SnowMeltSettingsControl
    Implements ISettingsTab


    ''' <summary>
    ''' Working copy cloned in ReadProperties and set to Nothing by Clear; the dialog handlers read
    ''' it without a null check, so they expect ReadProperties to have run.
    ''' </summary>
    Private radiantDesignDefaults As RadiantDesignDefaults

    Private Sub DefaultManifoldTextBox_ButtonCustomClick(sender As Object, e As EventArgs) Handles DefaultManifoldTextBox.ButtonCustomClick


        ' The current manifold settings are passed in as the starting selection; the copy changes
        ' only when the dialog returns OK, so cancelling leaves it as it was.
        Dim s As ManifoldSelectionDialogResult = LoopCADAddOnBase.RadiantProvider.SelectManifold(radiantDesignDefaults.DefaultSnowMeltManifoldSettings, True)

        If s.DialogResult = Windows.Forms.DialogResult.OK Then
            radiantDesignDefaults.DefaultSnowMeltManifoldSettings = s.Selection
            DefaultManifoldTextBox.Text = radiantDesignDefaults.DefaultSnowMeltManifoldSettings.TypeName
            Me.ToolTip1.SetToolTip(Me.DefaultManifoldTextBox, Me.DefaultManifoldTextBox.Text)

            ' Recomputed after each accepted selection so the reset link reflects the new state.
            SetManifoldResetLabelVisibility()
        Else
            'User canceled

        End If


    End Sub

    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties


        ' The copy is Nothing if ReadProperties found no open document or Clear was called; in
        ' that case nothing is applied.
        If Not radiantDesignDefaults Is Nothing Then

            ' The fluid is written to the copy before it is serialized below, so the comparison
            ' sees the current combo box choice.
            radiantDesignDefaults.DefaultSnowMeltFluid = CType(FluidTypeComboBox.SelectedItem, Fluid)

            'Check to see if anything other then the circuits is changed, this boolean will be set to true if any other property of the radiant design default is changed
            'Circuits are not part of the radiant design default object 
            Dim isRadiantDesignDefaultsChange As Boolean = SnowMeltDesignControl1.HasChanges(App.AW.CurrentDocument)

            ' Both sides are compared as serialized output; an undo step is recorded only when the
            ' two differ, so applying an unchanged tab adds no transaction.
            Dim defaultRadiantPanelXML = radiantDesignDefaults.Save
            Dim viewXML = App.AW.CurrentDocument.RadiantDesignDefaults.Save
            If Not defaultRadiantPanelXML.IsEqualTo(viewXML) Then
                isRadiantDesignDefaultsChange = True

                App.AW.BeginTransaction("Edit Snow Melt Settings")
                ' The document's object is pushed before Load overwrites it, so undo can restore
                ' the earlier defaults; Load copies the content into the existing object instead
                ' of replacing the reference.
                App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.RadiantDesignDefaults)
                App.AW.CurrentDocument.RadiantDesignDefaults.Load(radiantDesignDefaults.Save)

                App.AW.CommitTransaction()
            End If

            ' The design control applies its own edits after the defaults have been committed,
            ' outside that transaction.
            SnowMeltDesignControl1.ApplyProperties()

            'Apply changes to the radiant design defaults file 
            If isRadiantDesignDefaultsChange Then App.AW.UpdateDocumentDesign()


        End If

    End Sub

    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties

        'ReadProperties is not longer setting up the Tempoffset values for panels added afterwards
        'it is ok to implement as it has no side effects at present
        mInitializing = True

        SetManifoldResetLabelVisibility()
        SetPanelAndCircuitCustomizationLinkVisibility()

        If ToolTip1 Is Nothing Then ToolTip1 = New ToolTip

        'Covering needs to be hidden for snowmelt & radiant tube layer
        SnowMeltPanelSettingsControl.CoveringInputTextBox.Visible = False
        SnowMeltPanelSettingsControl.CoveringLabelX.Visible = False


        If Not App.ApplicationWorkspace.CurrentDocument Is Nothing Then

            ' Edits go to this clone, so the document is untouched until ApplyProperties.
            radiantDesignDefaults = App.ApplicationWorkspace.CurrentDocument.RadiantDesignDefaults.Clone


            If Not radiantDesignDefaults Is Nothing Then

                'Ensure the indirect layer is showing
                SnowMeltPanelSettingsControl.ShowPanelInsulationRow = True

                'Pass the manual heat load parameter
                SnowMeltPanelSettingsControl.IsManualHeatLossProject = radiantDesignDefaults.IsSnowmeltManualLoad

                Dim pdcm As ProjectCategoryEnum = App.ApplicationWorkspace.CurrentDocument.DesignSettings.ProjectCategory
                SnowMeltPanelSettingsControl.Init(radiantDesignDefaults.DefaultSnowMeltPanel, FloorplanStructureType.Snowmelt,
                                                App.ApplicationWorkspace.CurrentDocument.RadiantDesignDefaults.IsSnowmeltManualLoad, pdcm)

                DefaultManifoldTextBox.Text = radiantDesignDefaults.DefaultSnowMeltManifoldSettings.TypeName
                Me.ToolTip1.SetToolTip(Me.DefaultManifoldTextBox, Me.DefaultManifoldTextBox.Text)

                ' Clearing items and bindings first keeps repeated calls from adding duplicate
                ' fluids or a second binding.
                FluidTypeComboBox.DataBindings.Clear()
                FluidTypeComboBox.Items.Clear()
                For Each fl In LoopCADAddOnBase.Instance.FluidTypeList
                    FluidTypeComboBox.Items.Add(fl)

                    ' Matching uses IsEqualTo, so a list entry equal in value to the stored fluid
                    ' is selected even if it is a different instance.
                    If fl.IsEqualTo(radiantDesignDefaults.DefaultSnowMeltFluid) Then
                        FluidTypeComboBox.SelectedItem = fl

                    End If

                Next

                FluidTypeComboBox.DisplayMember = "Name"
                ' The binding writes later combo box selections back into the copy's
                ' DefaultSnowMeltFluid.
                FluidTypeComboBox.DataBindings.Add("SelectedItem", radiantDesignDefaults, "DefaultSnowMeltFluid")

                'Refresh water temp d.ag control scheme control
                If Not LoopCADAddOnBase.Instance.HasWaterTempControls Then
                    WaterTempControlLabel.Visible = False
                    TempControlTextBox.Visible = False
                End If
                TempControlTextBox.Text = radiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings.SchemeName
                TempControlTextBox.ReadOnly = True
                TempControlTextBox.BackColor = Color.White

                MaxWaterTemperatureInputBox.BindValue(radiantDesignDefaults, NameOf(radiantDesignDefaults.MaxWaterTemperature), LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)


                'Load Snowmelt design page ----

                SnowMeltDesignControl1.ReadProperties(radiantDesignDefaults)
                ' The design page is still loaded for drawing-only documents but is not shown.
                SnowMeltDesignControl1.Visible = Not (App.AW.CurrentDocument.DesignSettings.DrawingOnly)

            End If

        End If
        mInitializing = False

    End Sub

    Private ReadOnly Property ID As String Implements ISettingsTab.ID
        Get
            Return "SNOWMELT"
        End Get
    End Property

    Private ReadOnly Property TabName As String Implements ISettingsTab.TabName
        Get
            Return ("Snow Melt Settings")
        End Get
    End Property

    Private ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get

            ' Enabled only for snow melt projects whose document type is not RadiantStandAlone.
            Return App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And Not (App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.RadiantStandAlone)

        End Get
    End Property

    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        ' Returns the result of the container's Validate, which runs validation for the control
        ' that is losing focus.
        Return Me.Validate

    End Function


    Private ReadOnly Property Description As String Implements ISettingsTab.Description
        Get
            Return ("")
        End Get
    End Property


    Private Sub TempControlTextBox_ButtonCustomClick(sender As System.Object, e As System.EventArgs) Handles TempControlTextBox.ButtonCustomClick
        ' Unlike the manifold handler, no dialog result code is checked; any non-null selection is
        ' taken into the copy.
        Dim wtcDialogResult As WaterTempControlSelectionDialogResult = LoopCADAddOnBase.Instance().SelectWaterTempControlScheme(radiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings, App.AW.CurrentDocument)
        If Not wtcDialogResult Is Nothing Then
            If Not wtcDialogResult.Selection Is Nothing Then
                radiantDesignDefaults.DefaultSnowMeltWaterTempControlSchemeSettings = wtcDialogResult.Selection
                TempControlTextBox.Text = wtcDialogResult.Selection.SchemeName
            End If
        End If

    End Sub

    Private Sub ResetSnowMeltPanelsLink_Click(sender As Object, e As EventArgs) Handles ResetSnowMeltPanelsLink.Click
        'Make undoable
        App.AW.BeginTransaction("Applying Snow Melt Panel Defaults to All")
        ' The reset command and ApplyProperties both run before the commit, so the pending tab
        ' edits are applied while this transaction is open.
        Dim cmd = New ResetPanelAndCircuitsToDefaultsCommand(FloorplanStructureType.Snowmelt)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()

    End Sub

    ''' <summary>
    ''' Resets manifold to defaults
    ''' </summary>
    Private Sub ManifoldsResetLabelX_Click(sender As Object, e As EventArgs) Handles ManifoldsResetLabelX.Click

        'Make undoable
        App.AW.BeginTransaction("Applying Slab Manifold Settings Defaults to All")
        ' Same sequence as the panel reset: run the reset command, apply pending tab edits, then
        ' commit.
        Dim cmd = New ResetManifoldSettingsToDefaultsCommand()
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()

    End Sub

    Private Sub SetPanelAndCircuitCustomizationLinkVisibility()
        ' The link is shown only when snow melt panels or circuits differ from their defaults.
        If ResetPanelAndCircuitsToDefaultsCommand.DoCustomizationsExist(FloorplanStructureType.Snowmelt) Then
            ResetSnowMeltPanelsLink.Visible = True
        Else
            ResetSnowMeltPanelsLink.Visible = False
        End If

    End Sub

    Private Sub SetManifoldResetLabelVisibility()

        If ResetManifoldSettingsToDefaultsCommand.DoCustomizationsExist Then
            ManifoldsResetLabelX.Visible = True
        Else
            ManifoldsResetLabelX.Visible = False
        End If

    End Sub


    Sub Clear() Implements ISettingsTab.Clear
        ' With the copy dropped, ApplyProperties does nothing until ReadProperties runs again.
        radiantDesignDefaults = Nothing

    End Sub




    ''' <summary>
    ''' Set during ReadProperties to tell load-time panel changes apart from user edits.
    ''' </summary>
    Private mInitializing As Boolean = False

    Private Sub SnowMeltPanelSettingsControl_SettingsChanged(sender As Object, e As EventArgs) Handles SnowMeltPanelSettingsControl.SettingsChanged
        ' A user edit shows the link straight away, without asking the reset command whether
        ' customizations exist.
        If Not mInitializing Then
            ResetSnowMeltPanelsLink.Visible = True
        End If
    End Sub

End Class
