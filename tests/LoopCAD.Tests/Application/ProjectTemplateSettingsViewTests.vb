' Checks the template folder settings view. Folders are compared as paths, so a trailing separator
' or a "." segment does not add a second entry. GetProjectFolders lists the default first and
' keeps folders missing on disk only when asked to. Nothing reaches the application settings until
' CommitChangesToSettings, after which a freshly loaded settings object holds the other folders.
Imports System.IO
Imports Belderio.CAD.Application

Namespace Application

    <Collection("Workspace")>
    Public Class ProjectTemplateSettingsViewTests

        <Fact>
        Public Sub Template_folders_are_listed_once_default_first_and_reach_the_settings_only_on_commit()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim root = Path.Combine(TestAddOn.Folder, "tpl")
            Dim a = Path.Combine(root, "A"), b = Path.Combine(root, "B"), missing = Path.Combine(root, "Missing")
            Directory.CreateDirectory(a)
            Directory.CreateDirectory(b)
            Dim view As New ProjectTemplateSettingsView
            view.DefaultProjectTemplateFolder = a
            view.AddFolder(b)
            view.AddFolder(b & Path.DirectorySeparatorChar)
            view.AddFolder(missing)
            Assert.True(view.ProjectTemplateFolderAlreadyExists(Path.Combine(root, ".", "B")))
            Assert.Equal({a, b}, view.GetProjectFolders(False))
            Assert.Equal({a, b, missing}, view.GetProjectFolders(True))
            Assert.NotEqual(a, aw.Settings.DefaultProjectTemplateFolder)
            view.CommitChangesToSettings()
            Assert.Equal(a, aw.Settings.DefaultProjectTemplateFolder)
            Dim restored As New ApplicationSettings
            restored.Load()
            ' The default folder is stored apart from this list, which holds b and the missing
            ' folder.
            Assert.Equal({b, missing}, restored.ProjectTemplateFolders)
        End Sub

    End Class

End Namespace
