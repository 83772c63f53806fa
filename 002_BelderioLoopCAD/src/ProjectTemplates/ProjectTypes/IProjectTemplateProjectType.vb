Namespace ProjectTemplates.ProjectTypes

    ''' <summary>A kind of project (residential radiant, commercial radiant, snow melt): picks its templates.</summary>
    Public Interface IProjectTemplateProjectType
        ''' <summary>The templates of this kind of project, out of templates.</summary>
        Function FilterTemplates(templates As List(Of ProjectTemplate)) As List(Of ProjectTemplate)
    End Interface

End Namespace
