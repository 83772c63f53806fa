' Shows the current document's Manual J duct systems as a list of display controls in a table
' layout, and lets the user add, edit or delete them through a wizard dialog. ReadProperties
' rebuilds the whole list from the document. Each add, edit or delete handler changes the
' document's DuctSystems list through UpdateDuctSystem inside an undo transaction, then updates
' only the affected rows on screen. Every row control comes from GetNewDuctSystemDisplayControl,
' which routes its edit and delete events back to this tab. The table's row numbers are meant to
' match indexes in DuctSystems, and the reorder step restores that match after a deletion.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.DuctSystems

Public Class MJDuctloadSettings
    Implements CAD.Application.ISettingsTab

    ''' <summary>
    ''' Tells UpdateDuctSystem which change to make to the DuctSystems list.
    ''' </summary>
    Private Enum DuctSystemOperation

        Add
        Edit
        Delete

    End Enum

    Public Sub New()


        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private ReadOnly Property TabDescription As String Implements CAD.Application.ISettingsTab.Description

        Get

            Return "Manual J Duct Load Settings"

        End Get

    End Property

    Private ReadOnly Property TabID As String Implements CAD.Application.ISettingsTab.ID

        Get

            Return "MJDUCTLOADS"

        End Get

    End Property

    ''' <summary>
    ''' Has no body, because UpdateDuctSystem commits each duct system change to the document when
    ''' its dialog is confirmed.
    ''' </summary>
    Sub ApplyProperties() Implements CAD.Application.ISettingsTab.ApplyProperties

    End Sub

    Sub ReadProperties() Implements CAD.Application.ISettingsTab.ReadProperties

        ReadDuctLoads()

    End Sub

    ''' <summary>
    ''' The tab is enabled only while the add-on reports Manual J mode.
    ''' </summary>
    Private ReadOnly Property EnabledForm() As Boolean Implements CAD.Application.ISettingsTab.TabEnabled

        Get

            If LoopCADAddOnBase.Instance().IsManualJ Then Return True Else Return False

        End Get

    End Property

    Private ReadOnly Property TabName As String Implements CAD.Application.ISettingsTab.TabName

        Get

            Return "Forced Air Duct Loads"

        End Get

    End Property

    ''' <summary>
    ''' Validate runs the form's own control validation, and ApplyProperties is called only when
    ''' that succeeds.
    ''' </summary>
    Public Function ValidateTab() As Boolean Implements CAD.Application.ISettingsTab.ValidateTab

        If Validate() Then

            ApplyProperties()

            Return True

        Else

            Return False

        End If

    End Function


#Region "Duct System Methods"

    ''' <summary>
    ''' Disposes all existing rows and recreates one row per duct system, in list order.
    ''' </summary>
    Private Sub ReadDuctLoads()

        ClearDuctSystemDisplayControls()

        ' RowCount starts at zero and GrowStyle is AddRows, so each Controls.Add at row n makes
        ' the table grow as needed.
        AllDuctSystemsTableLayoutPanel.RowCount = 0

        ToggleListedDuctSystemsPanelVisibility(App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems.Count > 0)

        AllDuctSystemsTableLayoutPanel.GrowStyle = TableLayoutPanelGrowStyle.AddRows

        ' AutoScroll stays off while rows are added in bulk, so the scroll layout is worked out
        ' once, after the last row.
        ListedDuctPanel.AutoScroll = False

        For Each ductSystem As MJDuctSystem In App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems

            AddDuctSystemDisplayControl(ductSystem)

        Next

        ListedDuctPanel.AutoScroll = True

    End Sub

    ''' <summary>
    ''' Both add buttons share this handler. The document is updated first and the new row goes in
    ''' afterwards. That row lands at Controls.Count, which equals the new item's index because Add
    ''' appends to the end of the list.
    ''' </summary>
    Private Sub AddDuctSystemButton_Click(sender As Object, e As EventArgs) Handles AddDuctSystemButton.Click, AddDuctSystemButton2.Click

        Dim ductSystemWizardDialog As ductsystemwizard = GetNewDuctSystemWizardDialog()

        If ductSystemWizardDialog.ShowDialog() = DialogResult.OK Then

            AddDuctSystem(ductSystemWizardDialog.DuctSystemGeneratedByWizard)

            ToggleListedDuctSystemsPanelVisibility(True)

            ListedDuctPanel.AutoScroll = False

            AddDuctSystemDisplayControl(ductSystemWizardDialog.DuctSystemGeneratedByWizard)

            ListedDuctPanel.AutoScroll = True

        End If

        ' The dialog is disposed whether the user confirmed or cancelled, since a form shown with
        ' ShowDialog is not disposed when it closes.
        ductSystemWizardDialog.Dispose()

    End Sub

    ''' <summary>
    ''' The old row is found by its original duct system object and removed. A new row for the
    ''' wizard's object is placed at the same index, so editing item 2 of 4 leaves the new control
    ''' in row 2.
    ''' </summary>
    Private Sub DuctSystemDisplayControl_DuctSystemEditClicked(ductSystemDisplayControl As DuctSystemDisplayControl, ductLoadDisplayControlClickEventArgs As DuctLoadDisplayControlClickEventArgs)

        Dim ductSystemWizardDialog As ductsystemwizard = GetDuctSystemWizardDialog(ductLoadDisplayControlClickEventArgs.DuctSystem)

        If ductSystemWizardDialog.ShowDialog() = DialogResult.OK Then

            EditDuctSystem(ductSystemWizardDialog.DuctSystemGeneratedByWizard, ductLoadDisplayControlClickEventArgs.DuctSystemIndex)

            RemoveDuctSystemDisplayControl(ductLoadDisplayControlClickEventArgs.DuctSystem)

            Dim newDuctSystemDisplayControl = GetNewDuctSystemDisplayControl(ductSystemWizardDialog.DuctSystemGeneratedByWizard)
            AllDuctSystemsTableLayoutPanel.Controls.Add(newDuctSystemDisplayControl, 0, ductLoadDisplayControlClickEventArgs.DuctSystemIndex)

        End If

        ductSystemWizardDialog.Dispose()

    End Sub

    ''' <summary>
    ''' After confirmation the item leaves the document first and then its row. The rows are then
    ''' renumbered, and the empty-list panel reappears if nothing is left.
    ''' </summary>
    Private Sub DuctSystemDisplayControl_DuctSystemDeleteClicked(ductSystemDisplayControl As DuctSystemDisplayControl, ductLoadDisplayControlClickEventArgs As DuctLoadDisplayControlClickEventArgs)

        Dim messageToUserText As String = "Are you sure you want to remove '" & ductLoadDisplayControlClickEventArgs.DuctSystem.Name & "' from the project?"

        If MsgBox(messageToUserText, MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Confirm Duct System Removal") = MsgBoxResult.Ok Then

            DeleteDuctSystem(ductLoadDisplayControlClickEventArgs.DuctSystem)

            RemoveDuctSystemDisplayControl(ductLoadDisplayControlClickEventArgs.DuctSystem)

            ' Deleting index 1 of 3 shifts the former index 2 down to 1. The reorder step moves
            ' that control to row 1 and closes the gap.
            ReorderDuctSystemDisplayControl()

            ToggleListedDuctSystemsPanelVisibility(App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems.Count > 0)

        End If

    End Sub

    Private Sub ClearDuctSystemDisplayControls()

        ClearControlCollection(AllDuctSystemsTableLayoutPanel.Controls)

    End Sub
    ''' <summary>
    ''' The controls are copied to a separate list before Clear, so disposing them does not change
    ''' the collection being looped over. Any exception thrown while disposing is ignored.
    ''' </summary>
    Private Sub ClearControlCollection(ByVal controlCollection As Windows.Forms.Control.ControlCollection)

        'Disposing of the current ducts inside the ducts sub-panel
        Dim controlsToDispose As New List(Of Windows.Forms.Control)
        For Each ductControl As Windows.Forms.Control In controlCollection

            controlsToDispose.Add(ductControl)

        Next

        controlCollection.Clear()

        Try

            For Each currentControl As Windows.Forms.Control In controlsToDispose

                currentControl.Dispose()

            Next

        Catch

        End Try

    End Sub

    Private Sub AddDuctSystemDisplayControl(ByVal mjductSystem As MJDuctSystem)

        ' Each row holds one control, so the control count is also the index of the next empty
        ' row.
        Dim firstAvailableRow As Integer = AllDuctSystemsTableLayoutPanel.Controls.Count

        AllDuctSystemsTableLayoutPanel.Controls.Add(GetNewDuctSystemDisplayControl(mjductSystem), 0, firstAvailableRow)

    End Sub

    ''' <summary>
    ''' Rows are matched to duct systems by reference with Is, not by value. Only the first match is
    ''' removed, and Exit For stops the loop before it continues over the collection it just
    ''' changed.
    ''' </summary>
    Private Sub RemoveDuctSystemDisplayControl(ByVal mjductSystem As MJDuctSystem)

        ' DirectCast assumes every child of the table is a DuctSystemDisplayControl. Any other
        ' control here would throw.
        For Each ductSystemDisplayControlObject In AllDuctSystemsTableLayoutPanel.Controls

            Dim ductSystemDisplay As DuctSystemDisplayControl = DirectCast(ductSystemDisplayControlObject, DuctSystemDisplayControl)

            If ductSystemDisplay.DuctSystem Is mjductSystem Then

                AllDuctSystemsTableLayoutPanel.Controls.Remove(ductSystemDisplay)

                ductSystemDisplay.Dispose()

                Exit For

            End If

        Next

    End Sub

    ''' <summary>
    ''' For each list index, the loop searches every control for the one holding that exact object
    ''' and moves it to the row with the same index. This takes list size times control count steps.
    ''' </summary>
    Private Sub ReorderDuctSystemDisplayControl()

        For mjDuctSystemIndex = 0 To App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems.Count - 1

            For ControlIndex = 0 To AllDuctSystemsTableLayoutPanel.Controls.Count - 1

                Dim mjductSystem As MJDuctSystem = App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems(mjDuctSystemIndex)
                Dim displayMJDuctSystem As MJDuctSystem = DirectCast(AllDuctSystemsTableLayoutPanel.Controls(ControlIndex), DuctSystemDisplayControl).DuctSystem

                If mjductSystem Is displayMJDuctSystem Then

                    AllDuctSystemsTableLayoutPanel.SetRow(AllDuctSystemsTableLayoutPanel.Controls(ControlIndex), mjDuctSystemIndex)

                End If

            Next

        Next

    End Sub

    Private Sub ToggleListedDuctSystemsPanelVisibility(ByVal visibility As Boolean)

        NoDuctSystemPanel.Visible = Not visibility
        ListedDuctSystemsPanel.Visible = visibility

    End Sub

    Private Function GetNewDuctSystemWizardDialog() As ductsystemwizard

        ' Passes the floorplans and the existing list, with no duct system, which opens the wizard
        ' to create a new one.
        Return New ductsystemwizard(App.AW.CurrentDocument.Floorplans, App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems)

    End Function

    Private Function GetDuctSystemWizardDialog(ByVal mjductSystem As MJDuctSystem) As ductsystemwizard

        ' Passes the duct system being edited as well, so the wizard opens on that item.
        Return New ductsystemwizard(App.AW.CurrentDocument.Floorplans, App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems, mjductSystem)

    End Function

    ''' <summary>
    ''' Handlers are attached here, so each row created by ReadDuctLoads, an add or an edit sends
    ''' its edit and delete clicks to this tab.
    ''' </summary>
    Private Function GetNewDuctSystemDisplayControl(ByVal mjductSystem As MJDuctSystem) As DuctSystemDisplayControl

        Dim ductSystemDisplayControl As New DuctSystemDisplayControl(mjductSystem, App.AW.CurrentDocument.Floorplans)

        AddHandler ductSystemDisplayControl.DuctSystemEditClicked, AddressOf DuctSystemDisplayControl_DuctSystemEditClicked
        AddHandler ductSystemDisplayControl.DuctSystemDeleteClicked, AddressOf DuctSystemDisplayControl_DuctSystemDeleteClicked

        Return ductSystemDisplayControl

    End Function

    Private Sub AddDuctSystem(ByVal mjductSystem As MJDuctSystem)

        UpdateDuctSystem(mjductSystem, 0, DuctSystemOperation.Add)

    End Sub

    Private Sub EditDuctSystem(ByVal mjductSystem As MJDuctSystem, ByVal itemIndex As Integer)

        UpdateDuctSystem(mjductSystem, itemIndex, DuctSystemOperation.Edit)

    End Sub

    Private Sub DeleteDuctSystem(ByVal mjductSystem As MJDuctSystem)

        ' Nothing becomes 0 for an Integer. Delete never reads the index, because it removes the
        ' item by reference.
        UpdateDuctSystem(mjductSystem, Nothing, DuctSystemOperation.Delete)

    End Sub

    ''' <summary>
    ''' The transaction opens and DesignSettings is pushed onto the undo stack before the list
    ''' changes, so undo can restore the earlier state. The commit raises no events, and
    ''' UpdateDocumentDesign then refreshes the design. Add inserts at Count, which appends to the
    ''' end of the list.
    ''' </summary>
    Private Sub UpdateDuctSystem(ByVal mjductSystem As MJDuctSystem, ByVal itemIndex As Integer, ByVal ductSystemOperation As DuctSystemOperation)

        App.AW.BeginTransaction("Edit Duct Loads")

        App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DesignSettings)

        Select Case ductSystemOperation

            Case DuctSystemOperation.Add

                App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems.Insert(App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems.Count, mjductSystem)

            Case DuctSystemOperation.Edit

                App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems(itemIndex) = mjductSystem

            Case DuctSystemOperation.Delete

                App.AW.CurrentDocument.DesignSettings.ManualJ.DuctSystems.Remove(mjductSystem)

        End Select

        App.AW.CurrentDocument.CommitTransactionNoEvents()

        App.AW.UpdateDocumentDesign()

    End Sub

    ''' <summary>
    ''' Scrolling makes every duct system row redraw its location percentages. TryCast skips any
    ''' child that is not a duct system row.
    ''' </summary>
    Private Sub AllDuctSystemsPanel_Scroll(sender As Object, e As ScrollEventArgs) Handles ListedDuctPanel.Scroll

        For Each ductSystemDisplayControlObject As Windows.Forms.Control In AllDuctSystemsTableLayoutPanel.Controls

            Dim ductSystemDisplay As DuctSystemDisplayControl = TryCast(ductSystemDisplayControlObject, DuctSystemDisplayControl)

            If Not ductSystemDisplay Is Nothing Then ductSystemDisplay.RedrawDuctLocationPercentages()

        Next

    End Sub

#End Region

    ''' <summary>
    ''' Has no body, so clearing the tab leaves the current rows as they are.
    ''' </summary>
    Public Sub Clear() Implements CAD.Application.ISettingsTab.Clear

    End Sub
End Class
