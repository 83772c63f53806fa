' Edits a working copy of the current document's construction defaults for walls, windows, doors,
' roofs, skylights, unheated floors and foundations. ReadProperties clones the document's defaults
' and binds every input, including the foundation control, to that clone. ApplyProperties writes
' the clone back inside an undoable transaction, and ValidateTab does this only after validation
' passes. Each reset link runs a reset command on part of the clone and then applies the whole
' clone in one transaction. Clear drops the clone, so ApplyProperties does nothing until
' ReadProperties runs again.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.Heatloss
Imports Belderio.Heatloss.UI


Public Class ConstructionSettingsASHRAE
    Implements ISettingsTab

#Region "Variables"
    ''' <summary>
    ''' Working copy that the inputs edit. It is Nothing before ReadProperties and after Clear, and
    ''' ApplyProperties skips all work while it is Nothing.
    ''' </summary>
    Private mConstructionDefaults As ConstructionDefaults
#End Region

#Region "Methods"
    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        If mConstructionDefaults IsNot Nothing Then
            ' Foundation edits must be flushed into the copy before the IsChangedBy comparison, or
            ' a change made only to foundation fields would be missed.
            Me.FoundationFieldsSettingsControl.ApplyChanges()

            ' Only opens a transaction when writing the working copy changes the document, so an
            ' unchanged tab adds no undo entry.
            If App.AW.CurrentDocument.ConstructionDefaults.IsChangedBy(mConstructionDefaults) Then
                App.AW.BeginTransaction("Edit Construction Settings")
                ' Pushes the document's current defaults before they are overwritten, so undoing
                ' the transaction can bring back the earlier values.
                App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.ConstructionDefaults)
                ' Copies the saved state into the document's existing object instead of assigning
                ' the clone, so the document keeps the same ConstructionDefaults instance.
                App.AW.CurrentDocument.ConstructionDefaults.RestoreState(mConstructionDefaults.SaveState)
                App.AW.CommitTransaction()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The returned ID is the key SelectConstruction uses to look up the heatloss method in
    ''' LoopCADAddOnBase.HeatlossMethods(True).
    ''' </summary>
    Private Function GetHeatLossMethod() As String
        Return App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
    End Function

    Private ReadOnly Property ISettingsTabID As String Implements ISettingsTab.ID
        Get
            Return "CONSTRUCTIONSETTINGS"
        End Get
    End Property

    ''' <summary>
    ''' The clone must exist before SetResetVisibility and the bindings run, since both read
    ''' mConstructionDefaults.
    ''' </summary>
    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties
        If ToolTip1 Is Nothing Then
            ToolTip1 = New ToolTip
        End If
        ' Inputs are bound to this clone, not to the document's object, so edits reach the
        ' document only through ApplyProperties.
        mConstructionDefaults = App.AW.CurrentDocument.ConstructionDefaults.Clone

        SetResetVisibility()

        ' Each input binds to one property of the clone by name, and StructureType tells it which
        ' kind of construction it holds. The unheated floor uses UnknownUnheatedFloor.
        WallConstructionInput.BindValue(mConstructionDefaults, NameOf(ConstructionDefaults.Wall), App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WallConstructionInput.StructureType = StructureConstructionTypes.Wall
        WindowConstructionInput.BindValue(mConstructionDefaults, NameOf(ConstructionDefaults.Window), App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WindowConstructionInput.StructureType = StructureConstructionTypes.Window
        DoorConstructionInput.BindValue(mConstructionDefaults, NameOf(ConstructionDefaults.Door), App.AW.MeasureInputTemplates.InsulationInputTemplate)
        DoorConstructionInput.StructureType = StructureConstructionTypes.Door
        RoofConstructionInput.BindValue(mConstructionDefaults, NameOf(ConstructionDefaults.Roof), App.AW.MeasureInputTemplates.InsulationInputTemplate)
        RoofConstructionInput.StructureType = StructureConstructionTypes.Roof
        SkylightConstructionInput.BindValue(mConstructionDefaults, NameOf(ConstructionDefaults.Skylight), App.AW.MeasureInputTemplates.InsulationInputTemplate)
        SkylightConstructionInput.StructureType = StructureConstructionTypes.Skylight
        UnheatedFloorConstructionInput.BindValue(mConstructionDefaults, NameOf(ConstructionDefaults.UnheatedFloor), App.AW.MeasureInputTemplates.InsulationInputTemplate)
        UnheatedFloorConstructionInput.StructureType = StructureConstructionTypes.UnknownUnheatedFloor

        ' The foundation control shares the same clone, so its ApplyChanges writes into the object
        ' that ApplyProperties compares and saves.
        Me.FoundationFieldsSettingsControl.Initialize(App.AW.CurrentDocument.DesignSettings.FoundationLossModel, mConstructionDefaults)
    End Sub

    ''' <summary>
    ''' Each reset link is shown only when its command reports customizations in the matching part
    ''' of the copy. Visibility is computed here, during ReadProperties.
    ''' </summary>
    Private Sub SetResetVisibility()
        Me.SetWindowResetVisibility()
        Me.SetCeilingResetVisibility()
        Me.SetDoorResetVisibility()
        Me.SetFloorResetVisibility()
        Me.SetSkylightResetVisibility()
        Me.SetWallsResetVisibility()
    End Sub

    ''' <summary>
    ''' Returns False when there is no document. For a project set, spreadsheet heatloss must be
    ''' enabled and the project must not be snow melt. Otherwise the document must be a HeatCad
    ''' document, not snow melt, shown by DisplayAshraeSettings and not set to manual heatloss. For
    ''' example, a HeatCad document with manual heatloss gives False. VB's And evaluates every
    ''' operand, so DisplayAshraeSettings is called even when an earlier test already failed.
    ''' </summary>
    Private ReadOnly Property lTabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get
            If App.AW.CurrentDocument IsNot Nothing Then
                If App.AW.CurrentDocument.DocumentType = DocumentType.ProjectSet Then
                    If LoopCADAddOnBase.Instance.IsSpreadsheetHeatlossEnabled _
                        And Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject _
                        And App.AW.CurrentDocument.DocumentType = DocumentType.HeatCadDocument _
                        And LoopCADAddOnBase.Instance.DisplayAshraeSettings(App.AW.CurrentDocument) _
                        And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss
                End If
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property lTabName As String Implements ISettingsTab.TabName
        Get
            Return "Construction Defaults"
        End Get
    End Property

    ''' <summary>
    ''' Shared by the six construction inputs. DirectCast assumes the sender is a
    ''' BuildingConstructionInputTextBox and throws for any other type.
    ''' </summary>
    Private Sub SelectConstruction(sender As Object, e As EventArgs) Handles WallConstructionInput.ButtonClick, WindowConstructionInput.ButtonClick,
                                                                                                                DoorConstructionInput.ButtonClick, RoofConstructionInput.ButtonClick,
                                                                                                                SkylightConstructionInput.ButtonClick, UnheatedFloorConstructionInput.ButtonClick

        Dim lSenderAsControl = DirectCast(sender, BuildingConstructionInputTextBox)
        Dim lHeatlossMethod = LoopCADAddOnBase.HeatlossMethods(True)(GetHeatLossMethod)

        ' The document's heatloss method supplies the selection controls, so the choices offered
        ' depend on DesignSettings.HeatlossMethodID.
        lSenderAsControl.SelectConstruction(lSenderAsControl, App.AW.MeasureDisplayTemplates, lHeatlossMethod.ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)
    End Sub

    ''' <summary>
    ''' Returns the result of Validate, and the tab's values reach the document only when it returns
    ''' True.
    ''' </summary>
    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        If Validate() Then
            ApplyProperties()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Changes only the add-on settings and leaves the document alone. Foundation edits are flushed
    ''' first, so they are included in what is stored.
    ''' </summary>
    Private Sub HandleSaveAsDefault(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles SaveAsDefaultLabel.LinkClicked
        Me.FoundationFieldsSettingsControl.ApplyChanges()
        ' Stores a clone rather than the working copy itself, so later edits in this tab do not
        ' change the saved defaults.
        LoopCADAddOnBase.Settings.ConstructionDefaults = mConstructionDefaults.Clone
        LoopCADAddOnBase.Settings.Save()
    End Sub

#Region "Reset To Defaults"

    ''' <summary>
    ''' Always empty for this tab.
    ''' </summary>
    Private ReadOnly Property Description As String Implements CAD.Application.ISettingsTab.Description
        Get
            Return ""
        End Get
    End Property

    Private Sub SetDoorResetVisibility()
        If ResetDoorsConstructionsToDefaultsCommand.DoCustomizationsExist(Me.mConstructionDefaults.Door) Then
            Me.ResetDoorsLinkLabel.Visible = True
        Else
            Me.ResetDoorsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetWallsResetVisibility()
        If ResetWallsConstructionsToDefaultsCommand.DoCustomizationsExist(Me.mConstructionDefaults.Wall) Then
            Me.ResetWallsLinkLabel.Visible = True
        Else
            Me.ResetWallsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetSkylightResetVisibility()
        If ResetSkylightsConstructionsToDefaultsCommand.DoCustomizationsExist(Me.mConstructionDefaults.Skylight) Then
            Me.ResetSkylightsLinkLabel.Visible = True
        Else
            Me.ResetSkylightsLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetCeilingResetVisibility()
        ' The roof part of the defaults drives the ceiling reset link.
        If ResetCeilingsConstructionsToDefaultsCommand.DoCustomizationsExist(Me.mConstructionDefaults.Roof) Then
            Me.ResetCeilingLinkLabel.Visible = True
        Else
            Me.ResetCeilingLinkLabel.Visible = False
        End If
    End Sub

    Private Sub SetFloorResetVisibility()
        If ResetFloorConstructionsToDefaultsCommand.DoCustomizationsExist(Me.mConstructionDefaults.UnheatedFloor) Then
            Me.ResetFloorsLinkLabel.Visible = True
        Else
            Me.ResetFloorsLinkLabel.Visible = False
        End If
    End Sub
    Private Sub SetWindowResetVisibility()
        If ResetWindowConstructionsToDefaultsCommand.DoCustomizationsExist(Me.mConstructionDefaults.Window) Then
            Me.ResetWindowsLinkLabel.Visible = True
        Else
            Me.ResetWindowsLinkLabel.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Each reset handler follows the same order. It opens a transaction, runs the command on the
    ''' matching part of the working copy, and calls ApplyProperties to push the whole copy into the
    ''' document, which opens its own transaction inside this one. It then commits.
    ''' </summary>
    Private Sub ResetDoorsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetDoorsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Doors")
        Dim lCommand As New ResetDoorsConstructionsToDefaultsCommand(mConstructionDefaults.Door)
        lCommand.Execute()
        Me.ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetCeilingLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetCeilingLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Ceiling")
        Dim lCommand As New ResetCeilingsConstructionsToDefaultsCommand(mConstructionDefaults.Roof)
        lCommand.Execute()
        Me.ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetSkylightsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetSkylightsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Skylights")
        Dim lCommand As New ResetSkylightsConstructionsToDefaultsCommand(mConstructionDefaults.Skylight)
        lCommand.Execute()
        Me.ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetFloorsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetFloorsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Floors")
        Dim lCommand As New ResetFloorConstructionsToDefaultsCommand(mConstructionDefaults.UnheatedFloor)
        lCommand.Execute()
        Me.ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetWallsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetWallsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Walls")
        Dim lCommand As New ResetWallsConstructionsToDefaultsCommand(mConstructionDefaults.Wall)
        lCommand.Execute()
        Me.ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub ResetWindowsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetWindowsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Windows")
        Dim lCommand As New ResetWindowConstructionsToDefaultsCommand(mConstructionDefaults.Window)
        lCommand.Execute()
        Me.ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' The basement command checks the whole defaults object. Any exception is caught and
    ''' discarded, which leaves Visible at whatever value it already had.
    ''' </summary>
    Private Sub FoundationFieldsSettingsControl_IsResetBasementLinkVisible(resetLinkVisibleEventArgs As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles FoundationFieldsSettingsControl.IsResetBasementLinkVisible
        Try
            resetLinkVisibleEventArgs.Visible = ResetBasementConstructionsToDefaultsCommand.DoCustomizationsExist(Me.mConstructionDefaults)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the basement check, but for slab customizations, and exceptions are
    ''' discarded in the same way.
    ''' </summary>
    Private Sub FoundationFieldsSettingsControl_IsResetSlabLinkVisible(resetLinkVisibleEventArgs As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles FoundationFieldsSettingsControl.IsResetSlabLinkVisible
        Try
            resetLinkVisibleEventArgs.Visible = ResetSlabConstructionsToDefaultsCommand.DoCustomizationsExist(Me.mConstructionDefaults)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Basement and slab resets act on the whole defaults object rather than on one construction
    ''' property.
    ''' </summary>
    Private Sub FoundationFieldsSettingsControl_ResetBasementSettingsLinkClicked(linkLabelLinkClickedEventArgs As LinkLabelLinkClickedEventArgs) Handles FoundationFieldsSettingsControl.ResetBasementSettingsLinkClicked
        App.AW.BeginTransaction("Resetting Basement Settings")
        Dim lCommand As New ResetBasementConstructionsToDefaultsCommand(mConstructionDefaults)
        lCommand.Execute()
        Me.ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    Private Sub FoundationFieldsSettingsControl_ResetSlabSettingsLinkClicked(linkLabelLinkClickedEventArgs As LinkLabelLinkClickedEventArgs) Handles FoundationFieldsSettingsControl.ResetSlabSettingsLinkClicked
        App.AW.BeginTransaction("Resetting Slab Settings")
        Dim lCommand As New ResetSlabConstructionsToDefaultsCommand(mConstructionDefaults)
        lCommand.Execute()
        Me.ApplyProperties()
        App.AW.CommitTransaction()
    End Sub


#End Region

    ''' <summary>
    ''' After this, ApplyProperties and the reset handlers' ApplyProperties call do nothing until
    ''' ReadProperties builds a new copy.
    ''' </summary>
    Public Sub Clear() Implements ISettingsTab.Clear
        mConstructionDefaults = Nothing
    End Sub

#End Region

End Class
