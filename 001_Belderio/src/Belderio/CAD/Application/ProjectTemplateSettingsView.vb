Imports System.IO

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The project template folders of the user's settings, edited on a copy: the default folder
    ''' new templates are saved to, the other folders templates are read from, and whether their sub
    ''' folders are read too. CommitChangesToSettings writes the copy back and saves the settings.
    ''' </summary>
    Public Class ProjectTemplateSettingsView

        Private ReadOnly m_Folders As New List(Of String)

        Public Sub New()
            DefaultProjectTemplateFolder = App.AW.Settings.DefaultProjectTemplateFolder
            m_Folders.AddRange(App.AW.Settings.ProjectTemplateFolders)
            IncludeProjectTemplateSubFolders = App.AW.Settings.IncludeProjectTemplateSubFolders
        End Sub

        ''' <summary>The folder new templates are saved to.</summary>
        Public Property DefaultProjectTemplateFolder As String
        ''' <summary>True to read templates from sub folders too.</summary>
        Public Property IncludeProjectTemplateSubFolders As Boolean

        ''' <summary>The folders templates are read from besides the default one.</summary>
        Public ReadOnly Property Folders As IList(Of String)
            Get
                Return m_Folders
            End Get
        End Property

        Private Shared Function SameFolder(ByVal a As String, ByVal b As String) As Boolean
            Return String.Equals(Path.GetFullPath(a).TrimEnd(Path.DirectorySeparatorChar), Path.GetFullPath(b).TrimEnd(Path.DirectorySeparatorChar), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>True when folder is the default folder or one of the others.</summary>
        Public Function ProjectTemplateFolderAlreadyExists(ByVal folder As String) As Boolean
            If String.IsNullOrEmpty(folder) Then Return False
            Return GetProjectFolders(True).Any(Function(f) SameFolder(f, folder))
        End Function

        ''' <summary>Adds folder to the folders read, once.</summary>
        Public Sub AddFolder(ByVal folder As String)
            If Not ProjectTemplateFolderAlreadyExists(folder) Then m_Folders.Add(folder)
        End Sub

        ''' <summary>
        ''' The default folder first, then the others, each once; folders missing on disk only when
        ''' includeMissing.
        ''' </summary>
        Public Function GetProjectFolders(ByVal includeMissing As Boolean) As List(Of String)
            Dim result As New List(Of String)
            For Each folder In {DefaultProjectTemplateFolder}.Concat(m_Folders)
                If String.IsNullOrEmpty(folder) Then Continue For
                If Not includeMissing AndAlso Not Directory.Exists(folder) Then Continue For
                If result.Any(Function(f) SameFolder(f, folder)) Then Continue For
                result.Add(folder)
            Next
            Return result
        End Function

        ''' <summary>Makes the program's own templates folder the default again and saves it.</summary>
        Public Sub FallbackToDefaultFolder()
            DefaultProjectTemplateFolder = ApplicationSettings.StandardProjectTemplateFolder
            Directory.CreateDirectory(DefaultProjectTemplateFolder)
            CommitChangesToSettings()
        End Sub

        ''' <summary>Writes the folders into the settings and saves them.</summary>
        Public Sub CommitChangesToSettings()
            With App.AW.Settings
                .DefaultProjectTemplateFolder = DefaultProjectTemplateFolder
                .ProjectTemplateFolders.Clear()
                .ProjectTemplateFolders.AddRange(m_Folders)
                .IncludeProjectTemplateSubFolders = IncludeProjectTemplateSubFolders
            End With
            App.AW.Settings.Save()
        End Sub
    End Class

End Namespace
