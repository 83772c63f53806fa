Imports Belderio.CAD.Document

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Shows the current floorplan's background (DWG or image) settings in a dialog, where Load
    ''' Drawing... puts a drawing file in; OK keeps the changes as one undo step, Cancel puts the
    ''' settings back as they were.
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
                Dim loadButton As New Button With {.Text = "Load Drawing...", .AutoSize = True}
                AddHandler loadButton.Click, Sub() LoadDrawing(dialog, grid)
                buttons.Controls.Add(cancelButton)
                buttons.Controls.Add(okButton)
                buttons.Controls.Add(loadButton)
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

        ''' <summary>
        ''' Load Drawing...: a drawing file the user picks becomes the floorplan's background, placed
        ''' by the drawing view shown (where the licence allows background drawings); a file that is
        ''' no drawing is refused with a message.
        ''' </summary>
        Private Shared Sub LoadDrawing(ByVal owner As Form, ByVal grid As PropertyGrid)
            Dim viewport = App.AW.CurrentDrawingViewport
            If viewport Is Nothing Then Exit Sub
            Using pick As New OpenFileDialog With {.Filter = "Drawings (*.dwg)|*.dwg|All Files (*.*)|*.*", .Title = "Background Drawing"}
                If pick.ShowDialog(owner) <> DialogResult.OK Then Exit Sub
                Dim background = viewport.BackgroundDWG
                If background Is Nothing Then Exit Sub
                Try
                    background.SetNewBackgroundDrawing(pick.FileName)
                Catch ex As IO.InvalidDataException
                    MessageBox.Show(owner, ex.Message, App.AW.AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
                grid.Refresh()
            End Using
        End Sub
    End Class

End Namespace
