Namespace ProjectTemplates

    ' The part of the template factory that starts a template.
    Partial Friend Class ProjectTemplateFactory

        ''' <summary>
        ''' Stamps projectTemplate (a new one when Nothing) as made now, in templateVersion, by the
        ''' running add-on (its ID, which the OEM filter matches, and its build). Its settings are
        ''' left for the caller to fill.
        ''' </summary>
        Public Sub CreateTemplate(ByRef projectTemplate As ProjectTemplate, templateVersion As System.Version)
            If projectTemplate Is Nothing Then projectTemplate = New ProjectTemplate
            With projectTemplate
                .TemplateVersion = templateVersion
                .OemID = LoopCADAddOnBase.Instance.ID
                .BuildCreatedIn = LoopCADAddOnBase.Instance.Info.FullVersionText
                .DateCreated = DateTime.Now
            End With
        End Sub

    End Class

End Namespace
