Imports System.IO
Imports Belderio.CAD.Document

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The File and Edit menus of the main window: new, open, recent, save, save as, close and exit
    ''' with a prompt to save changes; undo and redo of the document's transactions; properties of
    ''' the selection.
    ''' </summary>
    Partial Public Class Desktop

        ''' <summary>The filter of project files in the open and save dialogs.</summary>
        Public Const ProjectFileFilter As String = "Projects (*.htg)|*.htg|All Files (*.*)|*.*"

        Private WithEvents m_Workspace As ApplicationWorkspaceClass

#Region "Prompts"
        ''' <summary>
        ''' Asks whether to save changes before the document is closed: Yes, No or Cancel.
        ''' </summary>
        Protected Overridable Function AskToSaveChanges(ByVal document As CADDocument) As DialogResult
            Dim name = If(String.IsNullOrEmpty(document.Filename), "the project", Path.GetFileName(document.Filename))
            Return MessageBox.Show(Me, "Save changes to " & name & "?", App.AW.AppName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        End Function

        ''' <summary>Tells the user something: a file refused, a part the licence does not offer.</summary>
        Public Overridable Sub ShowMessage(ByVal text As String, ByVal icon As MessageBoxIcon)
            MessageBox.Show(Me, text, App.AW.AppName, MessageBoxButtons.OK, icon)
        End Sub

        ''' <summary>The file to save to, asked of the user; Nothing when cancelled.</summary>
        Protected Overridable Function AskSaveFileName(ByVal document As CADDocument) As String
            Using dialog As New SaveFileDialog With {.Filter = ProjectFileFilter, .DefaultExt = "htg", .InitialDirectory = App.AW.Settings.DefaultProjectPath}
                If Not String.IsNullOrEmpty(document.Filename) Then dialog.FileName = Path.GetFileName(document.Filename)
                If dialog.ShowDialog(Me) = DialogResult.OK Then Return dialog.FileName
            End Using
            Return Nothing
        End Function

        ''' <summary>The file to open, asked of the user; Nothing when cancelled.</summary>
        Protected Overridable Function AskOpenFileName() As String
            Me.OpenFileDialog.Filter = ProjectFileFilter
            Me.OpenFileDialog.FileName = ""
            Me.OpenFileDialog.InitialDirectory = App.AW.Settings.DefaultProjectPath
            If Me.OpenFileDialog.ShowDialog(Me) = DialogResult.OK Then Return Me.OpenFileDialog.FileName
            Return Nothing
        End Function
#End Region

#Region "File"
        ''' <summary>
        ''' Lets the current document go: the step shown is left for the start page while the
        ''' document is still open (a step puts its edits into its document as it is left), then a
        ''' changed document is saved first when the user says so. False when the step keeps the
        ''' user or the user cancels (or the save is cancelled): the step shows again; True with no
        ''' document.
        ''' </summary>
        Public Function ConfirmCloseDocument() As Boolean
            Dim doc = App.AW.CurrentDocument
            If doc Is Nothing Then Return True
            Dim shown = m_CurrentView
            Dim start = NextView(-1, 1)
            If start IsNot Nothing AndAlso Not ShowView(start) Then Return False
            If Not doc.IsDirty Then Return True
            Select Case AskToSaveChanges(doc)
                Case DialogResult.Yes
                    If SaveDocument(False) Then Return True
                Case DialogResult.No
                    Return True
            End Select
            ShowView(shown)
            Return False
        End Function

        ''' <summary>Closes the current document (after the save prompt), makes a new one and shows the first step after the start page.</summary>
        Public Function NewDocument() As Boolean
            If Not ConfirmCloseDocument() Then Return False
            App.AW.CloseDocument()
            App.AW.NewDocument()
            ShowDocument()
            Return True
        End Function

        ''' <summary>
        ''' Closes the current document (after the save prompt), opens fileName and shows the first
        ''' step after the start page. A file that cannot be read as a project is refused with a
        ''' message, and the open project stays on the step it was on.
        ''' </summary>
        Public Function OpenDocument(ByVal fileName As String) As Boolean
            Dim shown = m_CurrentView
            If String.IsNullOrEmpty(fileName) OrElse Not ConfirmCloseDocument() Then Return False
            Try
                App.AW.OpenDocument(fileName)
            Catch ex As Exception
                ShowMessage(Path.GetFileName(fileName) & " cannot be opened: it is not a project file or it cannot be read." & vbCrLf & vbCrLf & ex.Message, MessageBoxIcon.Exclamation)
                If App.AW.CurrentDocument IsNot Nothing Then ShowView(shown)
                Return False
            End Try
            RefreshRecentFiles()
            ShowDocument()
            Return True
        End Function

        ''' <summary>Shows the current document (new, opened or recovered) on the first step after the start page.</summary>
        Public Sub ShowDocument()
            ShowView(FirstProjectView())
            UpdateUI()
        End Sub

        ''' <summary>The step a new or opened project starts on: the first one after the start page that can be shown (wherever the window was).</summary>
        Private Function FirstProjectView() As IViewInterface
            Return NextView(m_Views.IndexOf(NextView(-1, 1)), 1)
        End Function

        ' Applies the step shown as leaving it does. The settings step, still shown, then reads the
        ' project again, as showing it does: its tabs hold whole copies, and one applied again from
        ' its first read would put back what later tabs, and the calculations, have changed since.
        Private Sub TakeStepEdits()
            If m_CurrentView IsNot Nothing AndAlso m_CurrentView.ValidateStep() AndAlso TypeOf m_CurrentView Is SettingsStep Then m_CurrentView.RefreshView()
        End Sub

        ''' <summary>
        ''' Saves the current document: to its file, or (with none, or saveAs) to a file the user
        ''' picks. False when cancelled.
        ''' </summary>
        Public Function SaveDocument(ByVal saveAs As Boolean) As Boolean
            Dim doc = App.AW.CurrentDocument
            If doc Is Nothing Then Return False
            ' The edits the step shown holds go into the document first (as leaving it does).
            TakeStepEdits()
            Dim fileName = doc.Filename
            If saveAs OrElse String.IsNullOrEmpty(fileName) OrElse doc.IsReadOnly Then fileName = AskSaveFileName(doc)
            If String.IsNullOrEmpty(fileName) Then Return False
            App.AW.SaveDocument(fileName)
            RefreshRecentFiles()
            UpdateUI()
            Return True
        End Function

        ''' <summary>Closes the current document after the save prompt; the start page shows.</summary>
        Public Function CloseDocument() As Boolean
            If Not ConfirmCloseDocument() Then Return False
            App.AW.CloseDocument()
            UpdateUI()
            Return True
        End Function

        ''' <summary>The recent files menu again from the settings: one item per file, newest first.</summary>
        Public Sub RefreshRecentFiles()
            Me.RecentFilesButton.SubItems.Clear()
            For Each fileName In App.AW.Settings.RecentFiles
                Dim item As New DevComponents.DotNetBar.ButtonItem With {.Text = fileName, .Tag = fileName}
                AddHandler item.Click, AddressOf RecentFile_Click
                Me.RecentFilesButton.SubItems.Add(item)
            Next
            Me.RecentFilesButton.Enabled = App.AW.Settings.RecentFiles.Count > 0
        End Sub

        Private Sub RecentFile_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim fileName = CStr(CType(sender, DevComponents.DotNetBar.BaseItem).Tag)
            If Not File.Exists(fileName) Then
                MessageBox.Show(Me, fileName & " cannot be found.", App.AW.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                App.AW.Settings.RecentFiles.Remove(fileName)
                RefreshRecentFiles()
                Exit Sub
            End If
            OpenDocument(fileName)
        End Sub

        Private Sub NewProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewProjectButton.Click, NewTool.Click
            NewDocument()
        End Sub

        Private Sub OpenProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenProjectButton.Click, OpenProjectTool.Click
            OpenDocument(AskOpenFileName())
        End Sub

        Private Sub Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click, SaveTool.Click
            SaveDocument(False)
        End Sub

        Private Sub SaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAsButton.Click
            SaveDocument(True)
        End Sub

        Private Sub CloseProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseProjectButton.Click, CloseButton.Click
            CloseDocument()
        End Sub

        Private Sub Desktop_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            If Not ConfirmCloseDocument() Then
                e.Cancel = True
                Exit Sub
            End If
            Try
                App.AW.SaveSettings()
            Catch ex As IOException
                ' The program still closes when the settings folder cannot be written.
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub
#End Region

#Region "Edit"
        ''' <summary>Undoes the last change of the current document.</summary>
        Public Function Undo() As Boolean
            Dim doc = App.AW.CurrentDocument
            If doc Is Nothing OrElse Not doc.Undo() Then Return False
            AfterDocumentChange()
            Return True
        End Function

        ''' <summary>Redoes the last change undone.</summary>
        Public Function Redo() As Boolean
            Dim doc = App.AW.CurrentDocument
            If doc Is Nothing OrElse Not doc.Redo() Then Return False
            AfterDocumentChange()
            Return True
        End Function

        ' The design follows what Undo or Redo brought back (loads of rooms whose walls came back),
        ' as it follows a committed change, unless the project's automatic calculations are off; the
        ' selection's editor and the Properties bar show the entities as they now are.
        Private Sub AfterDocumentChange()
            If Not App.AW.CurrentDocument.DesignSettings.DisableAutoCalcs Then App.AW.UpdateDocumentDesign()
            CurrentDrawingViewport?.Controller.FollowSelection(True)
            If m_CurrentView IsNot Nothing Then m_CurrentView.RefreshView()
            UpdateUI()
        End Sub

        Private Sub Undo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UndoMenuItem.Click, UndoButton.Click
            Undo()
        End Sub

        Private Sub Redo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RedoMenuItem.Click
            Redo()
        End Sub

        Private Sub Properties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PropertiesMenuItem.Click
            If App.AW.SelectedEntities.Count = 0 Then Exit Sub
            Call New ShowEntityPropertiesCommand(App.AW.SelectedEntities(0)).Execute()
        End Sub

        ''' <summary>The undo and redo items name the change they undo or redo, enabled only when there is one.</summary>
        Private Sub UpdateEditMenu()
            Dim doc = App.AW.CurrentDocument
            Dim canUndo = doc IsNot Nothing AndAlso doc.UndoManager.CanUndo
            Dim canRedo = doc IsNot Nothing AndAlso doc.UndoManager.CanRedo
            Me.UndoMenuItem.Enabled = canUndo
            Me.UndoButton.Enabled = canUndo
            Me.RedoMenuItem.Enabled = canRedo
            Me.UndoMenuItem.Text = If(canUndo, "Undo " & doc.UndoManager.UndoName, "Undo")
            Me.RedoMenuItem.Text = If(canRedo, "Redo " & doc.UndoManager.RedoName, "Redo")
            Dim hasDocument = doc IsNot Nothing
            Me.SaveButton.Enabled = hasDocument
            Me.SaveTool.Enabled = hasDocument
            Me.SaveAsButton.Enabled = hasDocument
            Me.CloseProjectButton.Enabled = hasDocument
            Me.PropertiesMenuItem.Enabled = App.AW.SelectedEntities.Count > 0
        End Sub

        ''' <summary>A change of the document is shown at once: the current view is refreshed.</summary>
        Private Sub m_Workspace_DocumentTransactionComplete(ByVal sender As Object, ByVal e As TransactionEventArgs) Handles m_Workspace.DocumentTransactionComplete
            AfterDocumentChange()
        End Sub
#End Region

    End Class

End Namespace
