Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.ProjectTemplates.ProjectTypes

Namespace PropertyControls
Partial Module ControlPropertyUtilities

    ''' <summary>The label of the project's load calculation as the project type shows it (see GetMethodDisplayName).</summary>
    Function GetHeatlossTypeLabel(designDefaults As DesignDefaults, radiantDesignDefaults As RadiantDesignDefaults, projectTypeTemplate As IProjectTemplateProjectType, Optional forFileProperties As Boolean = False) As String
        Return GetMethodDisplayName(designDefaults, radiantDesignDefaults, projectTypeTemplate, forFileProperties)
    End Function

End Module
End Namespace
