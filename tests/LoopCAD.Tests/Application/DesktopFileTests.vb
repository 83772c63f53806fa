' Drives the main window's new, open and close with the user's answers set in advance.
' ScriptedDesktop replaces the save prompt and the file picker and counts the prompts. The test
' checks that Cancel keeps a changed project, that Yes saves it to the picked file and adds it to
' the recent files, that an unchanged project closes without a prompt, and that the undo menu
' names the last transaction.
Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry

Namespace Application

    ''' <summary>The main window with the user's answers given in advance.</summary>
    Public Class ScriptedDesktop
        Inherits Desktop
        ''' <summary>
        ''' Cancel by default, so a prompt keeps the changed project until the test sets Yes.
        ''' </summary>
        Public SaveAnswer As DialogResult = DialogResult.Cancel
        Public SaveFileName As String
        Public Asked As Integer
        Protected Overrides Function AskToSaveChanges(document As CADDocument) As DialogResult
            Asked += 1
            Return SaveAnswer
        End Function
        Protected Overrides Function AskSaveFileName(document As CADDocument) As String
            Return SaveFileName
        End Function
    End Class

    <Collection("Workspace")>
    Public Class DesktopFileTests

        <Fact>
        Public Sub Changed_projects_are_saved_or_kept_as_the_user_answers_and_undo_names_the_change()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim file = Path.Combine(TestAddOn.Folder, "House.htg")
            ' Creates the add-on folder, which the save into "House.htg" needs to exist.
            Directory.CreateDirectory(TestAddOn.Folder)
            Using form As New ScriptedDesktop With {.SaveFileName = file}
                Assert.True(form.NewDocument())
                Dim doc = aw.CurrentDocument
                Dim fp = doc.Floorplans.CreateFloorplan("Main")
                ' A change made inside a transaction named "Add Wall" labels the undo item "Undo
                ' Add Wall".
                aw.BeginTransaction("Add Wall")
                fp.AddWall(New PointG(0, 0), New PointG(10, 0))
                aw.CommitTransaction()
                Assert.Equal("Undo Add Wall", form.UndoMenuItem.Text)
                Assert.True(form.UndoMenuItem.Enabled)
                Assert.False(form.RedoMenuItem.Enabled)

                ' Cancel keeps the changed project open.
                Assert.False(form.NewDocument())
                Assert.Same(doc, aw.CurrentDocument)
                ' Yes saves it to the file picked, then the new project replaces it.
                form.SaveAnswer = DialogResult.Yes
                Assert.True(form.NewDocument())
                Assert.True(IO.File.Exists(file))
                ' A save adds the file at the front of the recent files and as the Tag of the
                ' first item under RecentFilesButton.
                Assert.Equal(file, aw.Settings.RecentFiles(0))
                Assert.Equal(file, CStr(form.RecentFilesButton.SubItems(0).Tag))
                Assert.NotSame(doc, aw.CurrentDocument)

                ' An unchanged project closes without asking.
                Dim asked = form.Asked
                Assert.True(form.OpenDocument(file))
                Assert.Equal(asked, form.Asked)
                Assert.Equal(file, aw.CurrentDocument.Filename)
                Assert.Single(aw.CurrentDocument.Floorplans(0).Walls)
                ' A project just opened has no undo history.
                Assert.False(form.UndoMenuItem.Enabled)
                Assert.True(form.CloseDocument())
                Assert.Null(aw.CurrentDocument)
                ' With no project open, Save is disabled.
                Assert.False(form.SaveButton.Enabled)
            End Using
        End Sub

    End Class

End Namespace
