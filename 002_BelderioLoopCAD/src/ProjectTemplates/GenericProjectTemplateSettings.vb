' Supplies project template overrides; this property always returns a fresh, empty array.
Namespace ProjectTemplates
Public Module GenericProjectTemplateSettings
    Public ReadOnly Property ProjectTemplateOverrides As ProjectTemplateOverride()
        Get
            Return New ProjectTemplateOverride() {}
        End Get
    End Property
End Module
End Namespace
