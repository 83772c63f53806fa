Imports Belderio.CAD.Document

Namespace ProjectTemplates
Public Class TemplateApplicationResult
    ''' <summary>
    ''' Creates a new template application object
    ''' </summary>
    ''' <param name="project">Project formatted to template</param>
    ''' <param name="appliedOverrides">List of overrides applied</param>
    Public Sub New(project As CADDocument, appliedOverrides As List(Of ProjectTemplateOverride))
        ' Both arguments are stored by reference and are not copied. Changes the caller later
        ' makes to the project or the list show through these properties. Nothing is accepted for
        ' either one.
        Me._project = project
        Me._appliedOverrides = appliedOverrides
    End Sub

    ''' <summary>
    ''' The CADdocument after overrides and template application
    ''' </summary>
    Public ReadOnly Property ProjectAfterTemplate As CADDocument
        Get
            Return _project
        End Get
    End Property
    Private _project As CADDocument

    ''' <summary>
    ''' The list of overrides applied during template application
    ''' </summary>
    Public ReadOnly Property AppliedOverrides As List(Of ProjectTemplateOverride)
        Get
            Return _appliedOverrides
        End Get
    End Property
    Private _appliedOverrides As List(Of ProjectTemplateOverride)


End Class
End Namespace
