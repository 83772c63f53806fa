' Keeps only non-commercial templates that are not snow-melt projects; And reads both settings for
' every template, so each must be present.
Namespace ProjectTemplates.ProjectTypes
Public Class ProjectTypeResidentialRadiant
    Implements IProjectTemplateProjectType

    Public Function FilterTemplates(templates As List(Of ProjectTemplate)) As List(Of ProjectTemplate) Implements IProjectTemplateProjectType.FilterTemplates
        Return (From template As ProjectTemplate In templates
                Where template.DesignSettings.IsCommercialMode = False And template.RadiantDefaults.IsSnowMeltProject = False
                Select template).ToList()
    End Function
End Class
End Namespace
