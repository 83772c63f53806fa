' Manual J internal-load settings tab. ReadProperties copies the document's load mode and a clone
' of its internal-loads block into fields. It binds the combos and the block control to that copy,
' and lists every room in the grid through a view wrapper. Edits change only the copy until
' ApplyProperties writes mode and block back in one undoable transaction, and only if either
' differs from the document. The mode chooses which of two panels fills ActivePanel.
' ReadProperties must run before ApplyProperties, which relies on the clone it creates.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ

Public Class MJInternalLoadsSettings
    Implements ISettingsTab

    ''' <summary>
    ''' Working copy of the document's block. Bindings write here, so the document is untouched
    ''' until ApplyProperties.
    ''' </summary>
    Private internalLoadsBlockSettings As JInternalLoadsBlockSettings
    Private internalLoadMode As JLoadScope
    ''' <summary>
    ''' Rebuilt on every ReadProperties, so rooms added since the last read appear.
    ''' </summary>
    Private roomViews As New ObjectModel.Collection(Of RoomInteralLoadView)

    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        ' Moves the control's values into the clone before the comparison, so edits made there
        ' count toward doChanged.
        MjInternalLoadsControl1.ApplyProperties(internalLoadsBlockSettings)


        ' Compares saved states rather than objects, because the clone is never the same instance
        ' as the document's block.
        Dim doChanged = Not internalLoadsBlockSettings.SaveState.IsEqualTo(App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadsBlock.SaveState)
        Dim modeChanged = Not (App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadMode = internalLoadMode)

        ' When neither value differs, no transaction or undo entry is created.
        If doChanged Or modeChanged Then
            App.AW.BeginTransaction("Update Interal Loads")
            ' The mode and the block are recorded first (the block is written in place), so undo puts them back.
            App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DesignSettings.ManualJ)
            App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadsBlock)
            App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadMode = internalLoadMode
            App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadsBlock.RestoreState(internalLoadsBlockSettings.SaveState)
            App.AW.CommitTransaction()
        End If
    End Sub

    Private ReadOnly Property Description As String Implements ISettingsTab.Description
        Get
            Return "Internal Loads"
        End Get
    End Property

    Private ReadOnly Property ID As String Implements ISettingsTab.ID
        Get
            Return "MJInternalLoads"
        End Get
    End Property

    ''' <summary>
    ''' Puts the panel for the current mode into ActivePanel and hides the other. A mode value
    ''' matching neither case leaves the panels as they were.
    ''' </summary>
    Private Sub UpdateModeSetting()

        Select Case internalLoadMode
            Case JLoadScope.Room
                ActivePanel.Controls.Clear()
                ActivePanel.Controls.Add(RoomLoadPanel)
                RoomLoadPanel.Dock = DockStyle.Fill
                RoomLoadPanel.Visible = True
                BlockPanel.Visible = False

            Case JLoadScope.Block
                ActivePanel.Controls.Clear()
                ActivePanel.Controls.Add(BlockPanel)
                BlockPanel.Dock = DockStyle.Fill
                BlockPanel.Visible = True
                RoomLoadPanel.Visible = False

        End Select
    End Sub

    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties
        ' Cloned so the scenario binding and the block control change a copy, not the document.
        internalLoadsBlockSettings = App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadsBlock.Clone
        internalLoadMode = App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadMode
        ' Called before the combos are filled, so the right panel shows even before any selection
        ' event.
        UpdateModeSetting()

        ModeCombo.DataBindings.Clear()
        ModeCombo.DataSource = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(JLoadScope))
        ModeCombo.DisplayMember = "Value"
        ModeCombo.ValueMember = "Key"
        ' Takes the same value just stored in internalLoadMode, so the combo and the field agree
        ' on opening.
        ModeCombo.SelectedValue = App.AW.CurrentDocument.DesignSettings.ManualJ.InternalLoadMode

        ModeCombo.DropDownStyle = ComboBoxStyle.DropDownList

        ScenarioCombo.DataBindings.Clear()
        ScenarioCombo.DataSource = Belderio.EnumHelper.EnumHelper.EnumToList(GetType(InternalLoadScenario))
        ScenarioCombo.DisplayMember = "Value"
        ScenarioCombo.ValueMember = "Key"


        ' OnPropertyChanged writes the chosen scenario into the clone as soon as the selection
        ' changes, not when focus leaves.
        ScenarioCombo.DataBindings.Add("SelectedValue", internalLoadsBlockSettings, "Scenario", False, DataSourceUpdateMode.OnPropertyChanged)

        ScenarioCombo.DropDownStyle = ComboBoxStyle.DropDownList

        MjInternalLoadsControl1.ReadProperties(internalLoadsBlockSettings)

        roomViews = New ObjectModel.Collection(Of RoomInteralLoadView)

        For Each rm In App.AW.CurrentDocument.Floorplans.allrooms
            roomViews.Add(New RoomInteralLoadView(rm))
        Next

        ' Turned off so that only columns defined on the grid appear, not one for every public
        ' property of the view.
        RoomGridView.AutoGenerateColumns = False
        RoomGridView.DataSource = roomViews

        MJInternalLoadsFunctions.InitGrid(RoomGridView)

    End Sub

    Private ReadOnly Property TabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get
            Return LoopCADAddOnBase.Instance.IsManualJ
        End Get
    End Property

    Private ReadOnly Property TabName As String Implements ISettingsTab.TabName
        Get
            Return "Internal Loads"
        End Get
    End Property

    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        Return True
    End Function

    Private Sub ModeCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ModeCombo.SelectionChangeCommitted
        ' The combo's Key is the enum value. This changes only the field and the panels; the
        ' document changes in ApplyProperties.
        internalLoadMode = CInt(ModeCombo.SelectedValue)
        UpdateModeSetting()
    End Sub


    Private Sub RoomGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles RoomGridView.CellClick
        ' Only the Edit column opens the dialog. The header row (RowIndex -1) and the new-row
        ' placeholder are skipped.
        If RoomGridView.Columns(e.ColumnIndex).Name = "EditColumn" Then
            If e.RowIndex >= 0 AndAlso Not RoomGridView.Rows(e.RowIndex).IsNewRow Then
                ' Commits any pending cell edit before the modal dialog takes focus.
                RoomGridView.EndEdit()

                Dim selectedRoomView As RoomInteralLoadView = RoomGridView.Rows(e.RowIndex).DataBoundItem
                Dim selectedRoom = selectedRoomView.Source
                Dim dlg As New RoomInternalLoadDialog
                dlg.Text = selectedRoom.Name & " - Internal Loads"
                dlg.Room = selectedRoom
                ' The dialog gets the room itself, not the tab's copy. Its effects lie outside the
                ' apply transaction. The view properties read the room on each access, so Refresh
                ' shows current totals.
                If dlg.ShowDialog = DialogResult.OK Then

                    RoomGridView.Refresh()

                End If
                dlg.Dispose()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Read-only grid row over one room. Each property reads the live room on every call and caches
    ''' nothing.
    ''' </summary>
    Public Class RoomInteralLoadView

        Private _rm As CAD.Document.DrawingEntities.Room

        Public Sub New(ByVal rm As CAD.Document.DrawingEntities.Room)
            _rm = rm
        End Sub

        Public ReadOnly Property Source As CAD.Document.DrawingEntities.Room
            Get
                Return _rm
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _rm.Name
            End Get
        End Property

        Public ReadOnly Property Sensible As String
            Get
                ' Formatted with the document's heat-loss display template, the same template used
                ' for Latent.
                Return _rm.MJInternalLoads.TotalSensible.ToString(App.AW.MeasureDisplayTemplates.HeatlossTemplate)
            End Get
        End Property

        Public ReadOnly Property Latent As String
            Get
                Return _rm.MJInternalLoads.TotalLatent.ToString(App.AW.MeasureDisplayTemplates.HeatlossTemplate)
            End Get
        End Property

        Public ReadOnly Property Occupants As String
            Get
                Return _rm.MJInternalLoads.NumOccupants.ToString()
            End Get
        End Property

        Public ReadOnly Property LoadsText As String
            Get
                ' Joins load texts with ", ". For loads A, B and C it gives "A, B, C"; a room with
                ' no loads gives an empty string.
                Dim st = String.Empty
                For Each il In _rm.MJInternalLoads.Loads
                    If Not st = String.Empty Then
                        st &= ", "
                    End If
                    st &= il.Text
                Next

                Return st
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Modal popup, disposed as soon as it closes.
    ''' </summary>
    Private Sub lblDetailsLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblDetailsLink.LinkClicked
        Dim dlg As New MJInternalLoadsDetailsPopup

        dlg.ShowDialog()
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Has no state to reset; ReadProperties replaces all the fields.
    ''' </summary>
    Public Sub Clear() Implements ISettingsTab.Clear

    End Sub

End Class
