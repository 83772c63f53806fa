Imports Belderio.CAD.Document

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Shows the current floorplan's background (DWG or image) settings in a dialog; OK keeps the
    ''' changes as one undo step, Cancel puts the settings back as they were.
    ''' </summary>
    Public Class ShowBackGroundSettingsCommand
        Inherits CommandBase

        Public Overrides ReadOnly Property Text As String
            Get
                Return "Background Settings..."
            End Get
        End Property

        Public Overrides Function CanExecute() As Boolean
            Return App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.CurrentFloorplan IsNot Nothing
        End Function

        Public Overrides Sub Execute()
            If Not CanExecute() Then Exit Sub
            Dim floorplan = App.AW.CurrentDocument.CurrentFloorplan
            Dim settings As BackgroundSettings = floorplan.BackgroundSettings
            Dim before = settings.SaveState()
            Using dialog As New Form With {.Text = "Background Settings", .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(400, 460), .MinimizeBox = False, .MaximizeBox = False}
                Dim grid As New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = settings}
                Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
                Dim cancelButton As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
                Dim okButton As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
                buttons.Controls.Add(cancelButton)
                buttons.Controls.Add(okButton)
                dialog.Controls.Add(grid)
                dialog.Controls.Add(buttons)
                dialog.AcceptButton = okButton
                dialog.CancelButton = cancelButton
                App.AW.BeginTransaction("Background Settings")
                floorplan.OpenForWrite()
                If dialog.ShowDialog() = DialogResult.OK Then
                    settings.ForceRefresh = True
                    App.AW.CommitTransaction()
                Else
                    settings.RestoreState(before)
                    App.AW.CancelTransaction()
                End If
            End Using
            If App.AW.MainForm IsNot Nothing AndAlso App.AW.MainForm.CurrentView IsNot Nothing Then App.AW.MainForm.CurrentView.RefreshView()
        End Sub
    End Class

End Namespace
