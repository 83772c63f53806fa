' Edits a document's construction defaults through a settings tab, working on a private clone and
' writing it back into the document inside one undoable transaction. ReadProperties clones the
' document's defaults, sets which reset links show, binds each construction input box to a named
' member of the clone and starts the foundation fields control. User edits and the reset commands
' all change the clone, and ApplyProperties copies its state into the document only when the two
' differ. ReadProperties must run before the handlers that read the clone, and Clear drops it so
' ApplyProperties does nothing. Save-as-default sends a copy of the clone to the add-on settings,
' not to the document.
Imports Belderio.Library
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Application
Imports Belderio.Heatloss
Imports Belderio.HeatLoss.UI
Imports Belderio.Heatloss.Methods.CSA2012
Imports Belderio.Heatloss.Methods.CSA2012.Commands
Imports Belderio.Heatloss.UI.CSA2012

Public Class ConstructionSettingsCSA2012
    Implements ISettingsTab

    ''' <summary>
    ''' Working copy cloned from the document in ReadProperties; input boxes, the foundation control
    ''' and the reset commands change this object, never the document directly. It is Nothing before
    ''' ReadProperties and after Clear.
    ''' </summary>
    Private _constructionDefaults As ConstructionDefaults

    ''' <summary>
    ''' Foundation fields keep pending edits inside their control, so ApplyChanges must push them
    ''' into the clone before the IsChangedBy comparison, or those edits would not count as changes.
    ''' </summary>
    Public Sub ApplyProperties() Implements CAD.Application.ISettingsTab.ApplyProperties
        If Not _constructionDefaults Is Nothing Then
            'If we have a reference to the construction defaults object
            'Apply any changes to the fields if needed

            'Fields
            FoundationFieldsSettingsControl.ApplyChanges()

            ' Skips the transaction when writing the copy changes nothing, so an unchanged tab adds
            ' no undo entry.
            If App.AW.CurrentDocument.ConstructionDefaults.IsChangedBy(_constructionDefaults) Then
                App.AW.BeginTransaction("Edit Construction Settings")
                ' The document's object is pushed before RestoreState overwrites it, so undoing
                ' the transaction brings back the previous values.
                App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.ConstructionDefaults)
                ' State is copied with SaveState and RestoreState rather than by swapping
                ' references, so the document keeps its own object and the clone stays free for
                ' further edits.
                App.AW.CurrentDocument.ConstructionDefaults.RestoreState(_constructionDefaults.SaveState)
                App.AW.CommitTransaction()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key into the heat loss method table used when a construction button is clicked.
    ''' </summary>
    Private ReadOnly Property CurHeatlossMethodId() As String
        Get
            Return App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
        End Get
    End Property

    ''' <summary>
    ''' Fixed key that identifies this tab.
    ''' </summary>
    Public ReadOnly Property ID As String Implements CAD.Application.ISettingsTab.ID
        Get
            Return "CONSTRUCTIONSETTINGS"
        End Get
    End Property

    ''' <summary>
    ''' The clone must be assigned before HideControls and the BindValue calls, because both read
    ''' its members.
    ''' </summary>
    Public Sub ReadProperties() Implements CAD.Application.ISettingsTab.ReadProperties
        ' The tooltip is created lazily on the first read.
        If ToolTip1 Is Nothing Then ToolTip1 = New ToolTip

        ' Every call takes a fresh clone, so edits not yet applied from an earlier read are
        ' dropped.
        _constructionDefaults = App.AW.CurrentDocument.ConstructionDefaults.Clone()

        HideControls()

        ' The property names passed as strings match the members that the reset commands read,
        ' such as Wall and Door.
        WallConstructionInput.BindValue(_constructionDefaults, "Wall", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WallConstructionInput.StructureType = StructureConstructionTypes.Wall

        WindowConstructionInput.BindValue(_constructionDefaults, "Window", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        WindowConstructionInput.StructureType = StructureConstructionTypes.Window

        DoorConstructionInput.BindValue(_constructionDefaults, "Door", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        DoorConstructionInput.StructureType = StructureConstructionTypes.Door

        RoofConstructionInput.BindValue(_constructionDefaults, "Roof", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        ' The roof defaults are edited as a Ceiling structure type.
        RoofConstructionInput.StructureType = StructureConstructionTypes.Ceiling

        SkylightConstructionInput.BindValue(_constructionDefaults, "Skylight", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        SkylightConstructionInput.StructureType = StructureConstructionTypes.Skylight

        UnheatedFloorConstructionInput.BindValue(_constructionDefaults, "UnheatedFloor", App.AW.MeasureInputTemplates.InsulationInputTemplate)
        ' Unheated floors have no matching structure type and use Undefined.
        UnheatedFloorConstructionInput.StructureType = StructureConstructionTypes.Undefined

        'Fields
        FoundationFieldsSettingsControl.Initialize(App.AW.CurrentDocument.DesignSettings.FoundationLossModel, _constructionDefaults)

    End Sub

    ''' <summary>
    ''' Sets each category's reset link from the clone's current values. It runs only from
    ''' ReadProperties, so a reset does not update link visibility until the tab is read again.
    ''' </summary>
    Private Sub HideControls()
        CheckWindowsControlVisibility()
        CheckCeilingsControlVisibility()
        CheckDoorsControlVisibility()
        CheckFloorsControlVisibility()
        CheckSkylightsControlVisibility()
        CheckWallsControlVisibility()
    End Sub

    ''' <summary>
    ''' For example, a Desktop document that is not a snow melt project and uses a radiant heat loss
    ''' method is enabled, but the same document set to manual heat loss is not. With no current
    ''' document, or any type other than Spreadsheet or Desktop, control reaches the final Return
    ''' False.
    ''' </summary>
    Public ReadOnly Property TabEnabled As Boolean Implements CAD.Application.ISettingsTab.TabEnabled
        Get
            If App.AW.CurrentDocument IsNot Nothing Then
                ' Spreadsheet documents depend on the add-on's spreadsheet heat loss switch, not
                ' on the radiant or manual heat loss checks used for Desktop documents.
                If App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Spreadsheet Then
                    If LoopCADAddOnBase.Instance.IsSpreadsheetHeatlossEnabled And Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    If Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Desktop And LoopCADAddOnBase.Instance.UsesRadiantHeatlossMethod(App.AW.CurrentDocument) And Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then

                        Return True
                    End If
                End If
            End If


            Return False
        End Get
    End Property

    Public ReadOnly Property TabName As String Implements CAD.Application.ISettingsTab.TabName
        Get
            Return "Construction Defaults"
        End Get
    End Property

    ''' <summary>
    ''' One handler serves all six construction boxes, and sender tells which box was clicked.
    ''' </summary>
    Private Sub DefaultConstruction_ButtonClick(sender As Object, e As EventArgs) Handles WallConstructionInput.ButtonClick,
        WindowConstructionInput.ButtonClick,
        DoorConstructionInput.ButtonClick,
        RoofConstructionInput.ButtonClick,
        SkylightConstructionInput.ButtonClick,
        UnheatedFloorConstructionInput.ButtonClick
        Dim constructionInput As BuildingConstructionInputTextBox = CType(sender, BuildingConstructionInputTextBox)
        ' Looks up the document's current heat loss method so the selection dialog offers that
        ' method's construction controls.
        Dim hlMethod As IHeatlossMethod = LoopCADAddOnBase.HeatlossMethods(True)(CurHeatlossMethodId)
        ' The clicked box is passed as its own target, so the chosen construction lands in the
        ' clone member it is bound to.
        constructionInput.SelectConstruction(constructionInput, App.AW.MeasureDisplayTemplates, hlMethod.ConstructionSelectionControls, App.AW.MainAddOn.SettingsPath)
    End Sub

    ''' <summary>
    ''' Once validation passes, the changes are also applied, so a tab that validates is already
    ''' written into the document.
    ''' </summary>
    Public Function ValidateTab() As Boolean Implements CAD.Application.ISettingsTab.ValidateTab
        If Me.Validate Then
            ApplyProperties()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Foundation edits are pushed into the clone first. The settings then get their own clone, so
    ''' later edits on this tab do not change the saved defaults. The document itself is left
    ''' unchanged.
    ''' </summary>
    Private Sub SaveAsDefaultLabel_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles SaveAsDefaultLabel.LinkClicked
        FoundationFieldsSettingsControl.ApplyChanges()
        LoopCADAddOnBase.Settings.ConstructionDefaults = _constructionDefaults.Clone()
        LoopCADAddOnBase.Settings.Save()
    End Sub

    ''' <summary>
    ''' The tab supplies no description text.
    ''' </summary>
    Public ReadOnly Property Description As String Implements CAD.Application.ISettingsTab.Description
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Each Check method shows its reset link exactly when DoCustomizationsExist reports
    ''' customizations in that category of the clone.
    ''' </summary>
    Private Sub CheckDoorsControlVisibility()
        If ResetDoorsConstructionsToDefaultsCommand.DoCustomizationsExist(_constructionDefaults.Door) Then
            ResetDoorsLinkLabel.Visible = True
        Else
            ResetDoorsLinkLabel.Visible = False
        End If
    End Sub
    Private Sub CheckWallsControlVisibility()
        If ResetWallsConstructionsToDefaultsCommand.DoCustomizationsExist(_constructionDefaults.Wall) Then
            ResetWallsLinkLabel.Visible = True
        Else
            ResetWallsLinkLabel.Visible = False
        End If
    End Sub
    Private Sub CheckSkylightsControlVisibility()
        If ResetSkylightsConstructionsToDefaultsCommand.DoCustomizationsExist(_constructionDefaults.Skylight) Then
            ResetSkylightsLinkLabel.Visible = True
        Else
            ResetSkylightsLinkLabel.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The ceiling link is driven by the clone's Roof member.
    ''' </summary>
    Private Sub CheckCeilingsControlVisibility()
        If ResetCeilingsConstructionsToDefaultsCommand.DoCustomizationsExist(_constructionDefaults.Roof) Then
            ResetCeilingLinkLabel1.Visible = True
        Else
            ResetCeilingLinkLabel1.Visible = False
        End If
    End Sub
    Private Sub CheckFloorsControlVisibility()
        If ResetFloorConstructionsToDefaultsCommand.DoCustomizationsExist(_constructionDefaults.UnheatedFloor) Then
            ResetFloorsLinkLabel.Visible = True
        Else
            ResetFloorsLinkLabel.Visible = False
        End If
    End Sub
    Private Sub CheckWindowsControlVisibility()
        If ResetWindowConstructionsToDefaultsCommand.DoCustomizationsExist(_constructionDefaults.Window) Then
            ResetWindowsLinkLabel.Visible = True
        Else
            ResetWindowsLinkLabel.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The command resets the clone's door defaults, and ApplyProperties then writes them into the
    ''' document. ApplyProperties opens its own transaction inside this one when the clone differs.
    ''' Any exception cancels the outer transaction and is shown to the user.
    ''' </summary>
    Private Sub ResetDoorsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetDoorsLinkLabel.LinkClicked
        Try
            App.AW.BeginTransaction("Resetting Doors")
            Dim cmd As New ResetDoorsConstructionsToDefaultsCommand(_constructionDefaults.Door)
            cmd.Execute()
            ApplyProperties()
            App.AW.CommitTransaction()
        Catch ex As Exception
            App.AW.CancelTransaction()
            MessageBox.Show(ex.Message, "Resetting Doors", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Uses the same steps as the door reset, but has no exception handler of its own.
    ''' </summary>
    Private Sub ResetCeilingLinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetCeilingLinkLabel1.LinkClicked
        App.AW.BeginTransaction("Resetting Ceilings")
        Dim cmd As New ResetCeilingsConstructionsToDefaultsCommand(_constructionDefaults.Roof)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub
    ''' <summary>
    ''' Same sequence, applied to the clone's skylight defaults.
    ''' </summary>
    Private Sub ResetSkylightsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetSkylightsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Skylights")
        Dim cmd As New ResetSkylightsConstructionsToDefaultsCommand(_constructionDefaults.Skylight)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub
    ''' <summary>
    ''' Same sequence, applied to the clone's unheated floor defaults.
    ''' </summary>
    Private Sub ResetFloorsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetFloorsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Floors")
        Dim cmd As New ResetFloorConstructionsToDefaultsCommand(_constructionDefaults.UnheatedFloor)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub
    ''' <summary>
    ''' Same sequence, applied to the clone's wall defaults.
    ''' </summary>
    Private Sub ResetWallsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetWallsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Walls")
        Dim cmd As New ResetWallsConstructionsToDefaultsCommand(_constructionDefaults.Wall)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub
    ''' <summary>
    ''' Same sequence, applied to the clone's window defaults.
    ''' </summary>
    Private Sub ResetWindowsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ResetWindowsLinkLabel.LinkClicked
        App.AW.BeginTransaction("Resetting Windows")
        Dim cmd As New ResetWindowConstructionsToDefaultsCommand(_constructionDefaults.Window)
        cmd.Execute()
        ApplyProperties()
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' The foundation control raises this event to ask whether its basement reset link should show,
    ''' and the answer is written into the event args. This command checks the whole clone rather
    ''' than one member. An exception is ignored, leaving Visible as the control set it.
    ''' </summary>
    Private Sub FoundationFieldsSettingsControl_IsResetBasementLinkVisible(resetLinkVisibleEventArgs As CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles FoundationFieldsSettingsControl.IsResetBasementLinkVisible
        Try
            resetLinkVisibleEventArgs.Visible = ResetBasementConstructionsToDefaultsCommand.DoCustomizationsExist(_constructionDefaults)
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Same query for the slab reset link, with exceptions likewise ignored.
    ''' </summary>
    Private Sub FoundationFieldsSettingsControl_IsResetSlabLinkVisible(resetLinkVisibleEventArgs As CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs) Handles FoundationFieldsSettingsControl.IsResetSlabLinkVisible
        Try
            resetLinkVisibleEventArgs.Visible = ResetSlabConstructionsToDefaultsCommand.DoCustomizationsExist(_constructionDefaults)
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Resets the basement values in the whole clone and writes the result into the document,
    ''' cancelling the transaction and showing the message on failure.
    ''' </summary>
    Private Sub FoundationFieldsSettingsControl_ResetBasementSettingsLinkClicked(linkLabelLinkClickedEventArgs As LinkLabelLinkClickedEventArgs) Handles FoundationFieldsSettingsControl.ResetBasementSettingsLinkClicked
        Try
            App.AW.BeginTransaction("Resetting Basement Settings")
            Dim cmd As New ResetBasementConstructionsToDefaultsCommand(_constructionDefaults)
            cmd.Execute()
            ApplyProperties()
            App.AW.CommitTransaction()
        Catch ex As Exception
            App.AW.CancelTransaction()
            MessageBox.Show(ex.Message, "Resetting Basement Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as the basement reset, for slab settings.
    ''' </summary>
    Private Sub FoundationFieldsSettingsControl_ResetSlabSettingsLinkClicked(linkLabelLinkClickedEventArgs As LinkLabelLinkClickedEventArgs) Handles FoundationFieldsSettingsControl.ResetSlabSettingsLinkClicked
        Try
            App.AW.BeginTransaction("Resetting Slab Settings")
            Dim cmd As New ResetSlabConstructionsToDefaultsCommand(_constructionDefaults)
            cmd.Execute()
            ApplyProperties()
            App.AW.CommitTransaction()
        Catch ex As Exception
            App.AW.CancelTransaction()
            MessageBox.Show(ex.Message, "Resetting Slab Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Dropping the clone makes ApplyProperties a no-op. The handlers that read the clone need
    ''' ReadProperties to run again first.
    ''' </summary>
    Public Sub Clear() Implements CAD.Application.ISettingsTab.Clear
        _constructionDefaults = Nothing
    End Sub


End Class
