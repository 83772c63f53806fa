' Declares a global template override that switches non-snow-melt templates from the CSA-F280-90
' foundation loss model to CSA-F280-12. A module returns the list of global overrides, which holds
' only that one. The override reports OemID GLOBAL and version 1.1, which the base class compares
' against each template's version.
Namespace ProjectTemplates.GlobalOverrides
Public Class FoundationLossModelCSA90Override
    Inherits ProjectTemplateOverride

    Public Overrides ReadOnly Property DateCreated As Date
        Get
            Return New Date(2016, 9, 1)
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayOverrideToUser As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property OemID As String
        Get
            Return "GLOBAL"
        End Get
    End Property

    Public Overrides ReadOnly Property OverrideVersionNumber As Version
        Get
            Return New Version(1, 1)
        End Get
    End Property

    Public Overrides ReadOnly Property Notes As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property OverrideExplanation As String
        Get
            Return "Foundation Loss Model updated from CSA-F280-90 to CSA-F280-12."
        End Get
    End Property

    ''' <summary>
    ''' All three conditions must hold: the base check (no template version, or one below 1.1), not
    ''' a snow-melt project, and the CSA-F280-90 model; And evaluates every operand. Example: a
    ''' version 1.0 residential template on CSA-F280-90 qualifies, while a 1.1 one does not.
    ''' </summary>
    Public Overrides Function DoesOverrideNeedToBeAppliedToTemplate(template As ProjectTemplate) As Boolean
        Return MyBase.DoesOverrideNeedToBeAppliedToTemplate(template) And template.RadiantDefaults.IsSnowMeltProject = False _
            And template.DesignSettings.FoundationLossModel = CAD.Document.FoundationLossModel.CSA_F280_90
    End Function

    ''' <summary>
    ''' Rechecks the condition, then changes the template in place and returns that same object.
    ''' </summary>
    Protected Overrides Function ApplyTemplateOverride(template As ProjectTemplate) As ProjectTemplate
        If Me.DoesOverrideNeedToBeAppliedToTemplate(template) Then
            template.DesignSettings.FoundationLossModel = CAD.Document.FoundationLossModel.CSA_F280_12
        End If

        Return template
    End Function
End Class
End Namespace

Namespace ProjectTemplates.GlobalOverrides
<HideModuleName()>
Public Module GlobalProjectTemplateOverrides
    Public Function GetOverrides() As ProjectTemplateOverride()
        Return New ProjectTemplateOverride() {
            New GlobalOverrides.FoundationLossModelCSA90Override()
        }
    End Function
End Module
End Namespace
