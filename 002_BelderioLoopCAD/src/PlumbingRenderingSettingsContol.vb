' Keeps three plumbing rendering checkboxes in step with the current document's rendering
' settings. Each time the control becomes visible, it copies the document's flags into the boxes.
' Each box change writes straight back to the document and redraws the current view, so there is
' no separate apply step. Turning tee labels on also makes every pipe network node label visible
' when none of them were.
Imports Belderio.CAD.Document.DrawingEntities

Public Class PlumbingRenderingSettingsContol

    Private Sub PlumbingRenderingSettingsContol_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' The boxes reload only when the control becomes visible with a document open; hiding the
        ' control leaves them unchanged.
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing And Me.Visible Then

            ShowFlowDirectionCheckBoxX.Checked = CAD.Application.App.AW.CurrentDocument.PlumbingDefaults.RenderingSettings.ShowFlowDirection
            ShowPipeSizeLabelsCheckBoxX.Checked = CAD.Application.App.AW.CurrentDocument.PlumbingDefaults.RenderingSettings.ShowPipeSizeLabels
            ShowTeeLabelsCheckboxX.Checked = CAD.Application.App.AW.CurrentDocument.PlumbingDefaults.RenderingSettings.ShowTeeLabels

        End If
    End Sub

    Private Sub ShowFlowDirectionCheckBoxX_CheckedChangedEx(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles ShowFlowDirectionCheckBoxX.CheckedChangedEx
        ' The change takes effect at once, and RefreshView redraws so the display matches the new
        ' flag.
        CAD.Application.App.AW.CurrentDocument.PlumbingDefaults.RenderingSettings.ShowFlowDirection = ShowFlowDirectionCheckBoxX.Checked
        CAD.Application.App.AW.MainForm.CurrentView.RefreshView()
    End Sub

    Private Sub ShowPipeSizeLabelsCheckBoxX_CheckedChangedEx(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles ShowPipeSizeLabelsCheckBoxX.CheckedChangedEx
        CAD.Application.App.AW.CurrentDocument.PlumbingDefaults.RenderingSettings.ShowPipeSizeLabels = ShowPipeSizeLabelsCheckBoxX.Checked
        CAD.Application.App.AW.MainForm.CurrentView.RefreshView()
    End Sub

    Private Sub ShowTeeLabelsCheckboxX_CheckedChangedEx(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles ShowTeeLabelsCheckboxX.CheckedChangedEx
        CAD.Application.App.AW.CurrentDocument.PlumbingDefaults.RenderingSettings.ShowTeeLabels = ShowTeeLabelsCheckboxX.Checked

        ' This runs only when switching on. If any node label is already visible, the per-node
        ' visibility is kept. If all are hidden, for example 0 of 5, all 5 are shown so the
        ' setting has a visible effect.
        If ShowTeeLabelsCheckboxX.Checked = True Then
            Dim atLeastOneLabel As Boolean = False
            ' The loop stops at the first visible label, since one is enough to keep the existing
            ' per-node choices.
            For Each pnn As PathNetworkNode In CAD.Application.App.AW.CurrentDocument.GetEntitiesByType(GetType(CAD.Document.PipeNetworkNodeEntity))
                If pnn.Label.Visible = True Then
                    atLeastOneLabel = True
                    Exit For
                End If
            Next
            If atLeastOneLabel = False Then
                ' The entity list is fetched again here, and every node's label is forced visible.
                For Each pnn As PathNetworkNode In CAD.Application.App.AW.CurrentDocument.GetEntitiesByType(GetType(CAD.Document.PipeNetworkNodeEntity))
                    pnn.Label.Visible = True
                Next
            End If
        End If

        ' The view is refreshed in both cases, including when tee labels are turned off.
        CAD.Application.App.AW.MainForm.CurrentView.RefreshView()
    End Sub

End Class
