Imports Belderio.CAD.Document

Namespace ManagementReport.Filters.DateTypes

    ''' <summary>
    ''' The date the management report filters project files by (saved, created ...). A date that is
    ''' kept inside the project needs it loaded; the loaded project is kept for the record.
    ''' </summary>
    Public Interface IManagementReportFilterDateType
        ''' <summary>True when the date is read from the loaded project.</summary>
        ReadOnly Property NeedToLoadProject As Boolean
        ''' <summary>The project loaded by the last GetDateForProjectFile, if any.</summary>
        ReadOnly Property LoadedProjectCache As CADDocument
        ''' <summary>The date of the project file.</summary>
        Function GetDateForProjectFile(projectFilePath As String) As Date
        ''' <summary>Forgets the loaded project.</summary>
        Sub ClearProjectCache()
    End Interface

End Namespace
