Namespace ProjectTemplates
Public MustInherit Class ProjectTemplateOverride
    Public MustOverride ReadOnly Property OverrideVersionNumber As Version


    ''' <summary>
    ''' Must be overriden to apply an override to a project template
    ''' </summary>
    ''' <param name="template">The template that requires an override</param>
    Protected MustOverride Function ApplyTemplateOverride(template As ProjectTemplate) As ProjectTemplate


    Public MustOverride ReadOnly Property OemID As String
    Public MustOverride ReadOnly Property DateCreated As Date
    Public MustOverride ReadOnly Property OverrideExplanation As String
    Public MustOverride ReadOnly Property Notes As String
    Public MustOverride ReadOnly Property DisplayOverrideToUser As Boolean

    ''' <summary>
    ''' A template with no version is treated as older than any override. Example: a template at 1.0
    ''' with an override at 1.1 gets the override; a template at 1.1 does not.
    ''' </summary>
    Public Overridable Function DoesOverrideNeedToBeAppliedToTemplate(template As ProjectTemplate) As Boolean
        If template.TemplateVersion Is Nothing Then Return True
        Return template.TemplateVersion < OverrideVersionNumber
    End Function

    ''' <summary>
    ''' Apply the template override if needed
    ''' </summary>
    Public Function CheckAndApplyOverrideToTemplate(template As ProjectTemplate) As ProjectTemplate
        'First determine if an override is required
        If DoesOverrideNeedToBeAppliedToTemplate(template) Then template = ApplyTemplateOverride(template)

        Return template
    End Function

End Class
End Namespace
