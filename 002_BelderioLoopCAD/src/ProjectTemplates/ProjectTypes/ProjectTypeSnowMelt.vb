' Narrows a template list to those whose radiant defaults mark a snow melt project, one
' project-type filter behind the shared interface.
Namespace ProjectTemplates.ProjectTypes
Public Class ProjectTypeSnowMelt
    Implements IProjectTemplateProjectType

    ''' <summary>
    ''' Returns a new list in the input order without changing the input, so an empty input gives an
    ''' empty list.
    ''' </summary>
    Public Function FilterTemplates(templates As List(Of ProjectTemplate)) As List(Of ProjectTemplate) Implements IProjectTemplateProjectType.FilterTemplates
        ' Keeps snow melt templates whatever their commercial mode.
        Return (From template As ProjectTemplate In templates
                Where template.RadiantDefaults.IsSnowMeltProject = True
                Select template).ToList()
    End Function
End Class
End Namespace
