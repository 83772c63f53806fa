Namespace ProjectTemplates

    ''' <summary>Picks the templates a maker's add-on offers.</summary>
    Public Interface IProjectTemplateOEMfilter
        ''' <summary>The templates of the maker, out of templates.</summary>
        Function FilterTemplates(templates As List(Of ProjectTemplate)) As List(Of ProjectTemplate)
    End Interface

End Namespace
