Imports Belderio.CAD.Document

Namespace PropertyControls

    ''' <summary>
    ''' A calculation method a project may be set to (for example a snow melt load method), as the
    ''' method choices of the property pages list it.
    ''' </summary>
    Public Interface IProjectPropertyOperations
        ''' <summary>The method's key, kept in the project.</summary>
        ReadOnly Property ID As String
        ''' <summary>The method's name, shown on its choice.</summary>
        ReadOnly Property Name As String
        ''' <summary>Checks and mends the project's settings of the method.</summary>
        Sub ValidateSettings(project As CADDocument)
    End Interface

    ''' <summary>A group of method settings with the disclaimer shown under them.</summary>
    Public Interface IProjectPropertyControlGroup
        ''' <summary>The disclaimer of the group's method; empty when there is none.</summary>
        ReadOnly Property Disclaimer As String
    End Interface

End Namespace
