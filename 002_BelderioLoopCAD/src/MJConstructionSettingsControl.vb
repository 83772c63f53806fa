' A settings tab that edits a document's construction defaults through a private clone rather than
' the live object. ReadProperties makes the clone, binds every input control to a named property
' of it and shows each reset link only where that part has customizations. Construction pickers,
' the slab dialog and the reset commands all change only the clone. ApplyProperties copies the
' clone's state back into the document in an undoable transaction, and it runs from ValidateTab
' and from each reset handler. ReadProperties must run before any other member that reads the
' clone.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.UI
Imports Belderio.Units

Public Class MJConstructionSettingsControl
    Implements CAD.Application.ISettingsTab

    ''' <summary>
    ''' Reads the current document's heatloss method ID; the construction button handler uses it as
    ''' the key when looking up the method.
    ''' </summary>
    Private Function GetSelectedHeatlossMethodID() As String
        Return CAD.Application.App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
    End Function

    ''' <summary>
    ''' Working copy that every bound control reads and writes; it is replaced on each
    ''' ReadProperties, and nothing reaches the document until ApplyProperties runs.
    ''' </summary>
    Private _BuildingConstructionSettingsCopy As Belderio.CAD.Document.Building.ConstructionDefaults
    Public Sub ApplyProperties() Implements CAD.Application.ISettingsTab.ApplyProperties
        ' A tab whose write changes nothing opens no transaction and adds no undo entry.
        ' ReadProperties must have run first, or _BuildingConstructionSettingsCopy is Nothing and
        ' this line throws.
        If CAD.Application.App.AW.CurrentDocument.ConstructionDefaults.IsChangedBy(_BuildingConstructionSettingsCopy) Then
            CAD.Application.App.AW.BeginTransaction("Edit Construction Settings")
            ' The live defaults object is pushed before it is overwritten, so undo brings back its
            ' previous values.
            CAD.Application.App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(CAD.Application.App.AW.CurrentDocument.ConstructionDefaults)
            ' State is copied into the document's existing object through SaveState and
            ' RestoreState, so the document keeps the same instance and the clone stays separate
            ' for further edits.
            CAD.Application.App.AW.CurrentDocument.ConstructionDefaults.RestoreState(_BuildingConstructionSettingsCopy.SaveState)
            CAD.Application.App.AW.CommitTransaction()
        End If
    End Sub
    ''' <summary>
    ''' Fixed key that identifies this tab to the settings host.
    ''' </summary>
    Private ReadOnly Property ID As String Implements CAD.Application.ISettingsTab.ID
        Get
            Return "CONSTRUCTIONSETTINGS"
        End Get
    End Property
    Public Sub ReadProperties() Implements CAD.Application.ISettingsTab.ReadProperties
        ' The tooltip is created only when none exists, so repeated reads reuse one instance.
        If ToolTip1 Is Nothing Then
            ToolTip1 = New ToolTip()
        End If

        ' Re-cloning on every read discards edits left over from an earlier read that were never
        ' applied.
        _BuildingConstructionSettingsCopy = CAD.Application.App.AW.CurrentDocument.ConstructionDefaults.Clone

        ' Link visibility is worked out from the fresh clone, before any control can edit it.
        SetupResetLinkLabels()
        ' Each BindValue ties a control to the clone property named by the string, and
        ' StructureType then sets which kind of construction that control offers.
        WallConstructionInput.BindValue(_BuildingConstructionSettingsCopy, "Wall", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WallConstructionInput.StructureType = StructureConstructionTypes.Wall
        WindowConstructionInput.BindValue(_BuildingConstructionSettingsCopy, "Window", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WindowConstructionInput.StructureType = StructureConstructionTypes.Window
        DoorConstructionInput.BindValue(_BuildingConstructionSettingsCopy, "Door", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplate)
        DoorConstructionInput.StructureType = StructureConstructionTypes.Door
        RoofConstructionInput.BindValue(_BuildingConstructionSettingsCopy, "Roof", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplate)
        RoofConstructionInput.StructureType = StructureConstructionTypes.Roof
        SkylightConstructionInput.BindValue(_BuildingConstructionSettingsCopy, "Skylight", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplate)
        SkylightConstructionInput.StructureType = StructureConstructionTypes.Skylight
        UnheatedFloorConstructionInput.BindValue(_BuildingConstructionSettingsCopy, "UnheatedFloor", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplate)
        ' The unheated floor is the only construction input given Undefined as its structure type.
        UnheatedFloorConstructionInput.StructureType = StructureConstructionTypes.Undefined
        BasementWallConstructionTextBox.BindValue(_BuildingConstructionSettingsCopy, "BasementWall", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplate)
        BasementWallConstructionTextBox.StructureType = StructureConstructionTypes.BasementWall
        ' The two insulation inputs use the AllowZero template, while the construction inputs
        ' above use the plain insulation template.
        SLabInsualtionMeasureInputTextBox.BindValue(_BuildingConstructionSettingsCopy, "SlabInsulation", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
        BasementFloorInsulationMeasureInputTextBox.BindValue(_BuildingConstructionSettingsCopy, "BasementInsulation", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero)
        ' Basement width has its own input template, separate from both insulation templates.
        ShortestWidthMeasureInputTextBox.BindValue(_BuildingConstructionSettingsCopy, "BasementWidth", CAD.Application.App.AW.MeasureInputTemplates.BasementWidthInputTemplate)

        ' The box shows the description for the config ID, not the ID itself, and it is refreshed
        ' by hand whenever the ID changes.
        SlabTypeTextBox.Text = MJSlabConfigCollection.SafeGetDescription(_BuildingConstructionSettingsCopy.JSlabInsulationConfig)
        SetSlabConfigUI()
    End Sub

    ''' <summary>
    ''' Recomputes all ten reset links; eight check one part of the clone, and the basement floor
    ''' and slab type checks receive the whole clone.
    ''' </summary>
    Private Sub SetupResetLinkLabels()
        SetupResetWindowsLinkLabel()
        SetupResetCeilingsLinkLabel()
        SetupResetDoorsLinkLabel()
        SetupResetFloorsLinkLabel()
        SetupResetSkylightsLinkLabel()
        SetupResetWallsLinkLabel()
        SetupResetBasementWallsLinkLabel()
        SetupResetBasementFloorIns()
        SetupResetSlabInsLinkLabel()
        SetupResetSlabTypeLinkLabel()
    End Sub

    ''' <summary>
    ''' Only the exact config ID "22A" hides the slab insulation input and its label; any other
    ''' value, including an empty one, shows them. Callers run this after anything that may change
    ''' the config.
    ''' </summary>
    Private Sub SetSlabConfigUI()
        If _BuildingConstructionSettingsCopy.JSlabInsulationConfig = "22A" Then
            SLabInsualtionMeasureInputTextBox.Visible = False
            InsulationLabel.Visible = False
        Else
            SLabInsualtionMeasureInputTextBox.Visible = True
            InsulationLabel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' With no document the tab is disabled. A spreadsheet document needs spreadsheet heatloss
    ''' turned on in the add-on and must not be a snow melt project. Any other document must be a
    ''' Loop document with radiant project settings enabled, and it must not be a snow melt, manual
    ''' heatloss or drawing-only project. For example, a Loop document with IsManualHeatloss set
    ''' returns False.
    ''' </summary>
    Private ReadOnly Property TabEnabled As Boolean Implements CAD.Application.ISettingsTab.TabEnabled
        Get
            If App.AW.CurrentDocument IsNot Nothing Then
                If App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Spreadsheet Then
                    ' And does not short-circuit, so both operands are evaluated even when the
                    ' first is False.
                    If LoopCADAddOnBase.Instance.IsSpreadsheetHeatlossEnabled And
                       Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    ' Every operand here is evaluated, including
                    ' EnableRadiantHeatingProjectSettings, even after an earlier term is False,
                    ' because And does not short-circuit.
                    Return Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And
                    App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Loop And
                    LoopCADAddOnBase.Instance.EnableRadiantHeatingProjectSettings(App.AW.CurrentDocument) And
                    Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss And
                    Not App.AW.CurrentDocument.DesignSettings.DrawingOnly
                End If
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property TabName As String Implements CAD.Application.ISettingsTab.TabName
        Get
            Return "Construction Defaults"
        End Get
    End Property

    ''' <summary>
    ''' One handler serves seven construction inputs; the sender is the input that was clicked.
    ''' </summary>
    Private Sub ConstructionInputTextBox_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    WindowConstructionInput.ButtonClick, BasementWallConstructionTextBox.ButtonClick, UnheatedFloorConstructionInput.ButtonClick, SkylightConstructionInput.ButtonClick, RoofConstructionInput.ButtonClick, WallConstructionInput.ButtonClick, DoorConstructionInput.ButtonClick
        Dim tb As BuildingConstructionInputTextBox = CType(sender, BuildingConstructionInputTextBox)
        ' The heatloss method is looked up from the document's current method ID on each click, so
        ' the picker always reflects the current choice.
        Dim Method As IHeatlossMethod = LoopCADAddOnBase.HeatlossMethods(True)(GetSelectedHeatlossMethodID())
        tb.SelectConstruction(tb, CAD.Application.App.AW.MeasureDisplayTemplates, Method.ConstructionSelectionControls, CAD.Application.App.AW.MainAddOn.SettingsPath)
        ' The slab config display is refreshed after the picker closes.
        SetSlabConfigUI()
    End Sub

    ''' <summary>
    ''' The modal dialog starts from the clone's current slab config and insulation.
    ''' </summary>
    Private Sub SlabTypeTextBox_ButtonCustomClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SlabTypeTextBox.ButtonCustomClick
        Using f As New MJSlabOnGradeDialog()
        Dim result As DialogResult = f.ShowDialog(Me, _BuildingConstructionSettingsCopy.JSlabInsulationConfig, _BuildingConstructionSettingsCopy.SlabInsulation,
                                                  CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplateAllowZero, False)
        ' Only OK writes both values back to the clone; any other result leaves the clone
        ' untouched.
        If result = Windows.Forms.DialogResult.OK Then
            _BuildingConstructionSettingsCopy.JSlabInsulationConfig = f.SelectedConfigID
            _BuildingConstructionSettingsCopy.SlabInsulation = f.SelectedInsulation
            SlabTypeTextBox.Text = MJSlabConfigCollection.SafeGetDescription(_BuildingConstructionSettingsCopy.JSlabInsulationConfig)
            ' Rebind is needed because SlabInsulation was set behind the bound control, which
            ' would otherwise keep showing the old value.
            SLabInsualtionMeasureInputTextBox.Rebind()
            SetSlabConfigUI()
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Starting valid at True makes the result depend only on Validate, and a passing tab is
    ''' applied to the document straight away.
    ''' </summary>
    Public Function ValidateTab() As Boolean Implements CAD.Application.ISettingsTab.ValidateTab
        Dim valid As Boolean = True

        'Make call to Validate so that field errors get shown
        valid = Me.Validate() AndAlso valid

        If valid Then
            ApplyProperties()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Saves the working copy, including edits not yet applied, as the add-on's stored construction
    ''' defaults; it does not change the document.
    ''' </summary>
    Private Sub SaveAsDefaultLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles SaveAsDefaultLabel.LinkClicked
        ' A separate clone is stored so later edits on this tab cannot alter the saved settings.
        LoopCADAddOnBase.Settings.ConstructionDefaults = _BuildingConstructionSettingsCopy.Clone
        LoopCADAddOnBase.Settings.Save()
    End Sub

    ''' <summary>
    ''' The tab provides an empty description.
    ''' </summary>
    Private ReadOnly Property Description As String Implements CAD.Application.ISettingsTab.Description
        Get
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Each SetupReset method shows its link only when the matching command reports customizations
    ''' in that part of the clone; the links are set up in ReadProperties.
    ''' </summary>
    Private Sub SetupResetDoorsLinkLabel()
        If ResetDoorsConstructionsToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy.Door) Then
            ResetDoorsLinkLabel.Visible = True
        Else
            ResetDoorsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetupResetWallsLinkLabel()
        If ResetWallsConstructionsToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy.Wall) Then
            ResetWallsLinkLabel.Visible = True
        Else
            ResetWallsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetupResetSkylightsLinkLabel()
        If ResetSkylightsConstructionsToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy.Skylight) Then
            ResetSkylightsLinkLabel.Visible = True
        Else
            ResetSkylightsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetupResetCeilingsLinkLabel()
        If ResetCeilingsConstructionsToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy.Roof) Then
            ResetCeilingsLinkLabel.Visible = True
        Else
            ResetCeilingsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetupResetFloorsLinkLabel()
        If ResetFloorConstructionsToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy.UnheatedFloor) Then
            ResetFloorsLinkLabel.Visible = True
        Else
            ResetFloorsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetupResetWindowsLinkLabel()
        If ResetWindowConstructionsToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy.Window) Then
            ResetWindowsLinkLabel.Visible = True
        Else
            ResetWindowsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetupResetBasementWallsLinkLabel()
        If ResetMJBasementWallConstructionsToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy.BasementWall) Then
            ResetBasementWallsLinkLabel.Visible = True
        Else
            ResetBasementWallsLinkLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' This check, like the slab type check, receives the whole clone rather than a single
    ''' construction.
    ''' </summary>
    Private Sub SetupResetBasementFloorIns()
        If ResetBasementConstructionsToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy) Then
            ResetBasementFloorInsLinkLabel.Visible = True
        Else
            ResetBasementFloorInsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetupResetSlabInsLinkLabel()
        If ResetMJSlabInsulationToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy.SlabInsulation) Then
            ResetSlabInsLinkLabel.Visible = True
        Else
            ResetSlabInsLinkLabel.Visible = False
        End If
    End Sub
    Private Sub SetupResetSlabTypeLinkLabel()
        If ResetSlabConstructionsToDefaultsCommand.DoCustomizationsExist(_BuildingConstructionSettingsCopy) Then
            ResetSlabTypeLinkLabel.Visible = True
        Else
            ResetSlabTypeLinkLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Each reset handler opens its own transaction, runs the reset command on the matching part of
    ''' the clone and then calls ApplyProperties. When the reset changed the clone, ApplyProperties
    ''' opens its own transaction inside this one.
    ''' </summary>
    Private Sub ResetDoorsLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ResetDoorsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Doors")
        Dim cmd As New ResetDoorsConstructionsToDefaultsCommand(_BuildingConstructionSettingsCopy.Door)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' The ceiling reset works on the clone's Roof construction, which the roof input is also bound
    ''' to.
    ''' </summary>
    Private Sub ResetCeilingsLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ResetCeilingsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Ceilings")
        Dim cmd As New ResetCeilingsConstructionsToDefaultsCommand(_BuildingConstructionSettingsCopy.Roof)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetSkylightsLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ResetSkylightsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Skylights")
        Dim cmd As New ResetSkylightsConstructionsToDefaultsCommand(_BuildingConstructionSettingsCopy.Skylight)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' The floor reset works on the clone's UnheatedFloor construction.
    ''' </summary>
    Private Sub ResetFloorsLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ResetFloorsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Floors")
        Dim cmd As New ResetFloorConstructionsToDefaultsCommand(_BuildingConstructionSettingsCopy.UnheatedFloor)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetWallsLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles ResetWallsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Walls")
        Dim cmd As New ResetWallsConstructionsToDefaultsCommand(_BuildingConstructionSettingsCopy.Wall)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetWindowsLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ResetWindowsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Windows")
        Dim cmd As New ResetWindowConstructionsToDefaultsCommand(_BuildingConstructionSettingsCopy.Window)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' The basement wall reset is built on the clone's BasementWall, the same property the basement
    ''' wall input is bound to.
    ''' </summary>
    Private Sub ResetBasementWallsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetBasementWallsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Basement Walls")
        Dim cmd As New ResetMJBasementWallConstructionsToDefaultsCommand(_BuildingConstructionSettingsCopy.BasementWall)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' The whole clone is passed here, as in the slab type reset, rather than a single part.
    ''' </summary>
    Private Sub ResetBasementFloorInsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetBasementFloorInsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Basement Floor Insulation")
        Dim cmd As New ResetBasementConstructionsToDefaultsCommand(_BuildingConstructionSettingsCopy)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetSlabTypeLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetSlabTypeLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Slab Type")
        Dim cmd As New ResetSlabConstructionsToDefaultsCommand(_BuildingConstructionSettingsCopy)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' The command receives the clone's SlabInsulation value, and ApplyProperties then copies the
    ''' clone into the document.
    ''' </summary>
    Private Sub ResetSlabInsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetSlabInsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Slab Insulation")
        Dim cmd As New ResetMJSlabInsulationToDefaultsCommand(_BuildingConstructionSettingsCopy.SlabInsulation)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Clear does nothing, so the working copy stays until the next ReadProperties replaces it.
    ''' </summary>
    Public Sub Clear() Implements CAD.Application.ISettingsTab.Clear

    End Sub
End Class
