Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration

Namespace PropertyControls

    ''' <summary>
    ''' The settings control of one calculation method of a project (for example a snow melt load
    ''' method): shown for the project, it writes the method's settings back into it.
    ''' </summary>
    Public Interface IProjectPropertyUserControl
        ''' <summary>False when the method cannot be used in this edition or project.</summary>
        ReadOnly Property IsAvailable As Boolean
        ''' <summary>True when the user changed a value since Initialize.</summary>
        ReadOnly Property HasChanges As Boolean
        ''' <summary>Shows the method's settings of project.</summary>
        Sub Initialize(project As CADDocument, config As ApplicationConfiguration, simpleMode As Boolean)
        ''' <summary>Writes the method's settings into project and returns it.</summary>
        Function ApplyMethodPropertiesToProject(project As CADDocument) As CADDocument
    End Interface

End Namespace
