Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation

Namespace DesignValidation

    ''' <summary>Checks a project's design against the add-on's design rules.</summary>
    Public Interface IProjectDesignValidator
        ''' <summary>The design errors of the whole project.</summary>
        Function Validate(project As CADDocument) As DesignErrorCollection
        ''' <summary>The design errors that changedEntities bring into the project.</summary>
        Function Validate(changedEntities As EntityCollection, project As CADDocument) As DesignErrorCollection
        ''' <summary>The design errors of the whole project with the detailed checks.</summary>
        Function ValidateDetailed(document As CADDocument) As DesignErrorCollection
    End Interface

End Namespace
