Namespace ProjectTemplates

    ' The parts of the template factory that make a template of a project and bring old templates
    ' up to date.
    Partial Friend Class ProjectTemplateFactory

        ''' <summary>A new template of templateVersion holding the project's settings and levels.</summary>
        Public Function CreateProjectTemplate(ByVal project As CAD.Document.CADDocument, ByVal templateVersion As System.Version) As ProjectTemplate
            Return CreateTemplate(project, templateVersion)
        End Function

        ''' <summary>
        ''' Stamps a template older than version (or of no version) with version; a newer template
        ''' is left as it is.
        ''' </summary>
        Public Sub UpgradeToVersion(ByVal projectTemplate As ProjectTemplate, ByVal version As System.Version)
            If projectTemplate Is Nothing OrElse version Is Nothing Then Exit Sub
            If projectTemplate.TemplateVersion IsNot Nothing AndAlso projectTemplate.TemplateVersion >= version Then Exit Sub
            projectTemplate.TemplateVersion = version
        End Sub

        ''' <summary>The levels of a document in the form a template keeps them (name, ID and settings of each).</summary>
        Public Function DowngradeFloorplans(ByVal documentFloorplanCollection As CAD.Document.DocumentFloorplanCollection) As List(Of ProjectTemplateFloorplan)
            Return CreateTemplateFloorplanList(documentFloorplanCollection)
        End Function

    End Class

End Namespace
