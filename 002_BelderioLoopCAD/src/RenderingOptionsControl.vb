' A panel that shows the open document's rendering and label settings in its controls and writes
' the user's changes back. When the panel becomes visible, it loads every control from the
' document. Each change handler then updates one setting, regenerates circuits or renumbers them
' where needed, and refreshes the current view. The checkbox handlers ignore changes raised by
' code, so that loading the controls does not write values back or trigger redraws.
Imports Belderio.EnumHelper
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application

Public Class RenderingOptionsControl
    Private Sub RenderingOptionsControl_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load
        Dim LabelDetailList = EnumHelper.EnumHelper.EnumToList(GetType(LabelDetail))
        ' Drops the third entry of the list built from LabelDetail before binding, so that value
        ' is never offered in the combo; RemoveAt throws if the list has fewer than three entries.
        LabelDetailList.RemoveAt(2)
        LabelStyleCombo.DataSource = LabelDetailList
        ' Each list item shows its Value, while SelectedValue returns its Key, which the label
        ' handler casts back to LabelDetail.
        LabelStyleCombo.DisplayMember = "Value"
        LabelStyleCombo.ValueMember = "Key"
    End Sub

    Private Sub FillRoomsCheckBoxCheckedChanged(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) _
        Handles FillRoomsCheckBox.CheckedChangedEx

        ' Changes made while loading the controls come from code and exit here, so they cause no
        ' document write and no redraw.
        If e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then Exit Sub
        App.AW.CurrentDocument.RenderingSettings.FillRooms = FillRoomsCheckBox.Checked
        App.AW.CurrentView.RefreshView
    End Sub

    Private Sub FilletCheckBoxCheckedChanged(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) _
         Handles FilletCheckBox.CheckedChangedEx

        If e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then Exit Sub
        App.AW.CurrentDocument.RenderingSettings.FilletCircuits = FilletCheckBox.Checked
        ' Filleting changes circuit geometry, so all circuits are regenerated before the view is
        ' redrawn.
        App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsAll.RegenAll
        App.AW.CurrentView.RefreshView
    End Sub

    Private Sub LabelStyleChanged(sender As Object, e As EventArgs) Handles LabelStyleCombo.SelectionChangeCommitted
         ' SelectionChangeCommitted fires only for a user's selection, so this handler needs no
         ' code-source guard.
         App.AW.CurrentDocument.RadiantDesignDefaults.LabelSettings.LabelDetail = CType(LabelStyleCombo.SelectedValue, LabelDetail)
        App.AW.CurrentView.RefreshView
    End Sub

    Private Sub ShowBackgroundCheckboxCheckedChanged(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) _
        Handles ShowBackgroundCheckbox.CheckedChangedEx
        If e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then Exit Sub

        App.AW.CurrentDocument.CurrentFloorplan.BackgroundSettings.Visible = ShowBackgroundCheckbox.Checked
        ' A DWG background refreshes its colors through the viewport, and the null-conditional
        ' call skips this when none is loaded; other background types are only flagged for a
        ' forced refresh on the next redraw.
        If  App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.BackgroundType = BackgroundType.DWG Then
             App.AW.CurrentDrawingViewport.BackgroundDWG?.UpdateColorSettings
        Else
            App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.ForceRefresh = True
        End If
        App.AW.CurrentView.RefreshView
    End Sub

    Private Sub RenderingOptionsControl_VisibleChanged(sender As Object, e As EventArgs) _
        Handles Me.VisibleChanged
        ' Loads the controls only when a document is open and the panel is being shown. The
        ' background checkbox is enabled only when a background is set.
        If Not (App.AW.CurrentDocument Is Nothing) And Me.Visible Then
            ShowBackgroundCheckbox.Checked = App.AW.CurrentDocument.CurrentFloorplan.BackgroundSettings.Visible
            ShowBackgroundCheckbox.Enabled = App.AW.CurrentDocument.CurrentFloorplan.BackgroundSettings.IsBackgroundSet

            ' Only the three listed detail levels are mapped; any other value leaves the combo's
            ' current selection unchanged.
            Select Case  App.AW.CurrentDocument.RadiantDesignDefaults.LabelSettings.LabelDetail
                Case LabelDetail.None
                    LabelStyleCombo.SelectedValue = LabelDetail.None
                Case LabelDetail.Medium
                    LabelStyleCombo.SelectedValue = LabelDetail.Medium
                Case LabelDetail.Detailed
                    LabelStyleCombo.SelectedValue = LabelDetail.Detailed
            End Select

            FilletCheckBox.Checked = App.AW.CurrentDocument.RenderingSettings.FilletCircuits
            FillRoomsCheckBox.Checked = App.AW.CurrentDocument.RenderingSettings.FillRooms
            ColorPickerButton1.SelectedColor = App.AW.CurrentDocument.RenderingSettings.DefaultRoomFillColor

            ' A scheme other than the two listed leaves the combo's selection as it was.
            Select Case  App.AW.CurrentDocument.RadiantDesignDefaults.LabelSettings.CircuitNumberScheme
                Case CircuitNumberScheme.ByManifold
                    NumberingCombo.SelectedItem = ManifoldComboItem
                Case CircuitNumberScheme.ByFloorplan
                    NumberingCombo.SelectedItem = FloorplanComboItem
            End Select
            CircuitLeadersCheckBox.Checked = App.AW.CurrentDocument.RenderingSettings.DrawVirtualCircuitLeaders
        End If
    End Sub

    Private Sub LabelX3_Click(sender As Object, e As EventArgs) Handles LabelX3.Click
        ' Renumbers the circuits on demand, using the document's current scheme.
        Dim cmd As New ReNumberCircuitsCommand
        cmd.Execute
    End Sub

    Private Sub NumberingCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles NumberingCombo.SelectionChangeCommitted
        Dim newscheme As CircuitNumberScheme
        If NumberingCombo.SelectedItem Is ManifoldComboItem Then
            newscheme = CircuitNumberScheme.ByManifold
        ElseIf NumberingCombo.SelectedItem Is FloorplanComboItem Then
            newscheme = CircuitNumberScheme.ByFloorplan
        End If
        ' Selecting the scheme already in use returns early, so no renumbering runs. If neither
        ' item is selected, newscheme keeps the enum's default value.
        If App.AW.CurrentDocument.RadiantDesignDefaults.LabelSettings.CircuitNumberScheme = newscheme Then Exit Sub
        App.AW.CurrentDocument.RadiantDesignDefaults.LabelSettings.CircuitNumberScheme = newscheme

        Dim cmd1 As New ReNumberCircuitsCommand
        cmd1.Execute
    End Sub


    Private Sub CircuitLeadersCheckBoxCheckedChanged(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) _
    Handles CircuitLeadersCheckBox.CheckedChangedEx

        If e.EventSource = DevComponents.DotNetBar.eEventSource.Code Then Exit Sub
        App.AW.CurrentDocument.RenderingSettings.DrawVirtualCircuitLeaders = CircuitLeadersCheckBox.Checked
        ' All circuits are regenerated before the redraw, as in the fillet handler.
        App.AW.CurrentDocument.RadiantHeatingSystem.CircuitsAll.RegenAll
        App.AW.CurrentView.RefreshView
    End Sub
End Class
