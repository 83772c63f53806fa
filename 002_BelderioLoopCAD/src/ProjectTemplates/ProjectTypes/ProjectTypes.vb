' Picks the template filter that matches a project's commercial and snow-melt settings.
Imports Belderio.CAD.Document

Namespace ProjectTemplates.ProjectTypes
<HideModuleName()>
Public Module ProjectTypes
    Public Function GetProjectType(designSettings As Belderio.CAD.Document.DesignDefaults, radiantSettings As Belderio.CAD.Document.RadiantDesignDefaults)
        Dim projectType As IProjectTemplateProjectType = Nothing
        Dim selected As Boolean = True

        ' Comparisons bind left to right before And, so IsSnowMeltProject = False = selected means
        ' not a snow-melt project. Every input reaches a branch: snow-melt projects fall to the
        ' last one, and otherwise commercial mode decides. For example, commercial True and
        ' snow-melt False gives ProjectTypeCommericalRadiant.
        If designSettings.IsCommercialMode = False And radiantSettings.IsSnowMeltProject = False = selected Then
            projectType = New ProjectTypeResidentialRadiant()
        ElseIf designSettings.IsCommercialMode = True And radiantSettings.IsSnowMeltProject = False = selected Then
            projectType = New ProjectTypeCommericalRadiant()
        ElseIf radiantSettings.IsSnowMeltProject = selected Then
            projectType = New ProjectTypeSnowMelt()
        End If
        Return projectType
    End Function
End Module
End Namespace
