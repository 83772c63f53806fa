Imports Belderio.CAD.Document
Namespace ManagementReport.Filters.DateTypes

''' <summary>
''' Get the date for Date Created (a DateTime not the Loop's EventLogger's format value but one that's
''' in the System.File info
''' </summary>
Public Class DateTypeDateCreated
    Implements IManagementReportFilterDateType

    ''' <summary>
    ''' Uses the file system's local creation time, so the project never has to be loaded.
    ''' </summary>
    Public Function GetDateForProjectFile(projectFilePath As String) As Date Implements IManagementReportFilterDateType.GetDateForProjectFile
        Return System.IO.File.GetCreationTime(projectFilePath)
    End Function

    Public ReadOnly Property NeedToLoadProject() As Boolean Implements IManagementReportFilterDateType.NeedToLoadProject
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property LoadedProjectCache() As CADDocument Implements IManagementReportFilterDateType.LoadedProjectCache
        Get
            Return Nothing
        End Get
    End Property

    Public Sub ClearProjectCache() Implements IManagementReportFilterDateType.ClearProjectCache
        'nothing
    End Sub
End Class

''' <summary>
''' Get the date for Date Modified (a DateTime not the Loop's EventLogger's format value but one that's
''' in the System.File info
''' </summary>
Public Class DateTypeDateModified
    Implements IManagementReportFilterDateType

    ''' <summary>
    ''' Uses the file system's local last write time; no project load is needed.
    ''' </summary>
    Public Function GetDateForProjectFile(projectFilePath As String) As Date Implements IManagementReportFilterDateType.GetDateForProjectFile
        Return System.IO.File.GetLastWriteTime(projectFilePath)
    End Function

    Public ReadOnly Property NeedToLoadProject() As Boolean Implements IManagementReportFilterDateType.NeedToLoadProject
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property LoadedProjectCache() As CADDocument Implements IManagementReportFilterDateType.LoadedProjectCache
        Get
            Return Nothing
        End Get
    End Property

    Public Sub ClearProjectCache() Implements IManagementReportFilterDateType.ClearProjectCache
        'nothing
    End Sub
End Class

''' <summary>
''' Note this type requires the caller/user of this class to load the project, but since
''' the date is in the project's header, it must show up first.
''' </summary>
Public Class DateTypeProjectDate
    Implements IManagementReportFilterDateType


    ''' <summary>
    ''' Loads the whole project just to read the header date. After CloseProject the document stays
    ''' in m_ProjectCache, so the retriever can take it from LoadedProjectCache without loading the
    ''' file again. Each call replaces the cache.
    ''' </summary>
    Public Function GetDateForProjectFile(projectFilePath As String) As Date Implements IManagementReportFilterDateType.GetDateForProjectFile

        m_ProjectCache = New caddocument()
        m_ProjectCache.Load(projectFilePath)
        Dim returnDate As DateTime = m_ProjectCache.Header.DocumentDate
        m_ProjectCache.CloseProject()

        Return returnDate
    End Function

    Private m_ProjectCache As caddocument

    ''' <summary>
    ''' True makes the retriever read the project from LoadedProjectCache and count progress twice
    ''' per project.
    ''' </summary>
    Public ReadOnly Property NeedToLoadProject() As Boolean Implements IManagementReportFilterDateType.NeedToLoadProject
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property LoadedProjectCache() As CADDocument Implements IManagementReportFilterDateType.LoadedProjectCache
        Get
            Return m_ProjectCache
        End Get
    End Property

    Public Sub ClearProjectCache() Implements IManagementReportFilterDateType.ClearProjectCache
        ' Drops the reference; the next GetDateForProjectFile creates a new document.
        m_ProjectCache = Nothing
    End Sub
End Class

End Namespace
