' Builds or refreshes a ProjectTemplate from a CADDocument. The public entry points first pass the
' template and version to CreateTemplate. They then copy each settings group out of the document
' by saving its state and restoring that state into the template. Last, they replace the
' template's floorplan list with one built from the document's floorplans.
Namespace ProjectTemplates
    Partial Friend Class ProjectTemplateFactory

        Public Function CreateTemplate(project As CAD.Document.CADDocument, templateVersion As System.Version) As ProjectTemplate
            Dim template As New ProjectTemplate
            CreateTemplate(template, templateVersion)
            SetTemplateSettings(template, project)

            Return template
        End Function

        Public Sub SetTemplateSettings(ByRef projectTemplate As ProjectTemplate, project As CAD.Document.CADDocument, templateVersion As System.Version)
            CreateTemplate(projectTemplate, templateVersion)
            SetTemplateSettings(projectTemplate, project)
        End Sub


        ''' <summary>
        ''' The template's existing settings objects are kept and restored from the document's
        ''' state; only the floorplan list is replaced outright, so any floorplans the template held
        ''' before are dropped.
        ''' </summary>
        Private Sub SetTemplateSettings(ByRef projectTemplate As ProjectTemplate, project As CAD.Document.CADDocument)
            projectTemplate.DesignSettings.RestoreState(project.DesignSettings.SaveState)
            projectTemplate.ConstructionDefaults.RestoreState(project.ConstructionDefaults.SaveState)
            projectTemplate.RadiantDefaults.Load(project.RadiantDesignDefaults.Save)
            projectTemplate.InfiltrationSettings.RestoreState(project.InfiltrationSettings.SaveState)
            projectTemplate.Floorplans = CreateTemplateFloorplanList(project.Floorplans)
        End Sub

        ''' <summary>
        ''' Copies each floorplan's name, ID and the Clone of its settings into a new list, in the
        ''' collection's enumeration order; an empty collection gives an empty list.
        ''' </summary>
        Public Function CreateTemplateFloorplanList(documentFloorplanCollection As CAD.Document.DocumentFloorplanCollection) As List(Of ProjectTemplateFloorplan)
            Dim floorplanList As New List(Of ProjectTemplateFloorplan)
            floorplanList.Clear()

            For Each fp In documentFloorplanCollection
                floorplanList.Add(New ProjectTemplateFloorplan With {.Name = fp.Name, .ID = fp.ID, .FloorplanSettings = fp.Settings.Clone})
            Next

            Return floorplanList
        End Function

    End Class
End Namespace
