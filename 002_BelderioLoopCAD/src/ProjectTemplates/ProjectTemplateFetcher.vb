' Gathers project templates from disk by finding files with the template extension in one or more
' folders, optionally recursing into subfolders. Each file is restored through
' ProjectTemplatePersistanceHandler, and any that fail to load are dropped. The public overloads
' then narrow the result by project type first and by the OEM filter second. Results from several
' folders are simply concatenated, so a file reachable from two listed folders appears twice.
Imports Belderio.LoopCAD.ProjectTemplates.ProjectTypes
Namespace ProjectTemplates
Public Class ProjectTemplateFetcher
    Public Function FetchTemplates(folders() As String, includeSubFolders As Boolean, projectType As IProjectTemplateProjectType, oemFilter As IProjectTemplateOEMfilter) As List(Of ProjectTemplate)
        Dim filteredtemplates As New List(Of ProjectTemplate)

        For Each folder As String In folders
            filteredtemplates.AddRange(FetchTemplates(folder, includeSubFolders, projectType, oemFilter))
        Next
        Return filteredtemplates
    End Function

    Public Function FetchTemplates(folder As String, includeSubFolders As Boolean, projectType As IProjectTemplateProjectType, oemFilter As IProjectTemplateOEMfilter) As List(Of ProjectTemplate)
        Dim filteredtemplates As New List(Of ProjectTemplate)
        ' A missing folder yields an empty list and neither filter is called; otherwise
        ' projectType and oemFilter must both be set.
        If Not IO.Directory.Exists(folder) Then Return filteredtemplates

        'Fetch all templates
        filteredtemplates = FetchTemplates(folder, includeSubFolders)
        filteredtemplates = projectType.FilterTemplates(filteredtemplates)
        filteredtemplates = oemFilter.FilterTemplates(filteredtemplates)

        Return filteredtemplates
    End Function

    Private Function FetchTemplates(folder As String, includeSubFolders As Boolean) As List(Of ProjectTemplate)
        Dim allTemplates As New List(Of ProjectTemplate)

        ' A template that throws while loading is skipped, so one broken file does not stop the
        ' rest.
        For Each projectTemplatePath As String In GetProjectTemplateFiles(folder, includeSubFolders)
            Try
                allTemplates.Add(LoadProjectTemplate(projectTemplatePath))
            Catch ex As Exception
                'Expects some templates are broken
            End Try
        Next

        Return allTemplates
    End Function


    Private Function GetProjectTemplateFiles(folder As String, includeSubFolders As Boolean) As String()
        Dim files As New List(Of String)

        ' Errors are swallowed per folder: if listing files fails, that folder adds nothing, and
        ' if listing subfolders fails, its own files are kept. Each recursive call has its own
        ' handler, so a deeper failure loses only that subtree.
        Try
            files.AddRange(IO.Directory.GetFiles(folder, "*." + ProjectTemplateSettings.FileExtension))
            If includeSubFolders Then
                For Each subfolder As String In IO.Directory.GetDirectories(folder)
                    files.AddRange(GetProjectTemplateFiles(subfolder, includeSubFolders))
                Next
            End If
        Catch
        End Try

        Return files.ToArray()
    End Function

    Private Function LoadProjectTemplate(templatePath As String) As ProjectTemplate
        Dim persisterman As New ProjectTemplatePersistanceHandler
        Return persisterman.RestoreProjectTemplate(templatePath)
    End Function

    Private Function OEMFilterProjectTemplates(templates As List(Of ProjectTemplate), oemFilter As String) As List(Of ProjectTemplate)

    End Function
End Class
End Namespace
