Imports Belderio.LoopCAD.ManagementReport.Filters.DateTypes
Imports Belderio.CAD.Document
Imports System.ComponentModel

Namespace ManagementReport

' *******************************************************************************************
' *** WHY THIS CLASS EXISTS *****************************************************************
' *** AND WHAT IT DOES **********************************************************************
' *******************************************************************************************
'
' * This class retrieves records given a request. It is kept separate from the request,
'   which only holds the parameters. A factory generates a record for each project loaded.
'
'
' *******************************************************************************************
' ************								OVERVIEW					*************************
' *******************************************************************************************
'
' 1. put together params. A request type object: ManagementReportRequest.
'
' 2. Retrieve records given a request. Usage of ManagementReportRecordRetriever. Call a method
'       * It returns a list of records to be used in analyzing
'
' 3. Analyze the list. Each Record object in the list should provide pertienent data for reporting
' ******************************************************************************************

''' <summary>
''' Retrieve the records given a particular request type object
''' </summary>
Public Class ManagementReportRecordRetriever
    ''' <summary>
    ''' Raised before each file; a handler sets Cancel to stop. With no handler, retrieval never
    ''' cancels.
    ''' </summary>
    Public Event CheckCancel As EventHandler(Of CancelEventArgs)
    Public Event ProgressChanged As EventHandler(Of ProgressChangedEventArgs)

    ''' <summary>
    ''' Throws ArgumentException for an invalid request and returns Nothing if cancelled. Files that
    ''' fail are added as error records.
    ''' </summary>
    Public Function GetReportRecords(ByVal reportRequest As ManagementReportRequest) As List(Of IManagementReportProjectRecord)

        Me.m_ReportRequest = reportRequest
        Me.m_Records = New List(Of IManagementReportProjectRecord)

        'Validate
        ValidateRequest(m_ReportRequest)

        ' Must run after validation, since it reads ProjectFilenames and DateToFilterBy.
        _Initialize()

        ' Get each record
        _GetEachRecord()

        Return m_Records

    End Function

    Private Sub _Initialize()
        Me.m_CounterFilesProcessed = 0
        Dim multiplyForProgressReport As Integer = 1
        Me.m_MaxProgressCount = m_ReportRequest.ProjectFilenames.Length
        If (m_ReportRequest.DateToFilterBy.NeedToLoadProject) Then
            multiplyForProgressReport = 2
        End If
        Me.m_MaxProgressCount *= multiplyForProgressReport

        ' _GetProjectCount runs while m_MaxProgressCount still holds the file count times the
        ' multiplier. For example, with 10 files, 4 matching, and a project load needed, the
        ' maximum is 20 during counting and 8 afterwards.
        Me.m_MaxProgressCount = _GetProjectCount() * multiplyForProgressReport

        ' When projects are loaded, counting fills the first half of progress. With a maximum of 8
        ' and a multiplier of 2, the counter starts at 4, so tabulation runs from 50% to 100%.
        ' With a multiplier of 1 it starts at 0.
        Me.m_CounterFilesProcessed = CInt(Me.m_MaxProgressCount - (Me.m_MaxProgressCount * (1 / multiplyForProgressReport)))

        Me.m_projectCountOverall = 0
        Me.m_projectCountDrawing = 0
        Me.m_projectCountSpreadSheet = 0

    End Sub

    Private Function _CheckForCancel() As Boolean
        ' CheckCancelEvent is the event's backing field; it is Nothing when no handler is
        ' attached.
        If CheckCancelEvent IsNot Nothing Then
            Dim args As New CancelEventArgs()
            RaiseEvent CheckCancel(Me, args)
            Return args.Cancel
        Else
            Return False
        End If
    End Function


    Private Sub _ReportProgress(ByVal pctComplete As Integer, ByVal description As String)
        Dim args As New ProgressChangedEventArgs(pctComplete, description)
        RaiseEvent ProgressChanged(Me, args)
    End Sub

    Private Sub ValidateRequest(ByVal reportRequest As ManagementReportRequest)
        'Validate
        If Not reportRequest.RequestHasValidValues Then
            Throw New ArgumentException("Invalid values in ManagementReportRequest")
        End If
    End Sub

    ''' <summary>
    ''' Runs every filter on every file. Any exception counts the file as not matching. Progress is
    ''' reported only for date types that load projects.
    ''' </summary>
    Private Function _GetProjectCount() As Integer
        Dim total As Integer = 0
        For Each filepath As String In Me.m_ReportRequest.ProjectFilenames

            Try

                Dim needsToBeTabulated As Boolean = _ProjectNeedsToBeTabulated(filepath)

                If needsToBeTabulated Then
                    'yippee. have a sub total
                    total += 1

                    If m_ReportRequest.DateToFilterBy.NeedToLoadProject Then
                        _ReportProgress(CInt((total / m_MaxProgressCount) * 100), "Detecting Project: " & New IO.FileInfo(filepath).Name)
                    End If
                End If

            Catch ex As Exception

            End Try

        Next
        Return total
    End Function

    ''' <summary>
    ''' Filters run again for each file here, so a file's date is read (and its project loaded) a
    ''' second time. An exception from the filters or from recording adds an error record for the file.
    ''' </summary>
    Private Sub _GetEachRecord()
        For Each filepath As String In m_ReportRequest.ProjectFilenames
            If _CheckForCancel() Then
                m_Records = Nothing 'cancelled, so no records are returned
                Exit For
            End If

            Try

                ' Must come before _TabulateProject: with a project-date filter, this call loads
                ' the project into the cache that _GetProject reads.
                Dim needsToBeTabulated As Boolean = _ProjectNeedsToBeTabulated(filepath)

                If needsToBeTabulated Then
                    _TabulateProject(filepath)

                    Me.m_CounterFilesProcessed += 1

                    _ReportProgress(CInt((m_CounterFilesProcessed / Me.m_MaxProgressCount) * 100), "Reporting Project: " & New IO.FileInfo(filepath).Name)

                End If

            Catch ex As Exception
                ThrowException(filepath, ex)
            End Try

        Next
    End Sub

    ''' <summary>
    ''' Project is read, parsed, maybe data converted to a record, and then added to the m_Records
    ''' </summary>
    ''' <remarks>
    ''' This isn't ReadOnly since some filter types have intermediate data that's loaded. For performance.
    ''' For example, DateTypeProjectDate will actually have to open the file/load the object model to
    ''' get the date.
    ''' </remarks>
    Private Sub _TabulateProject(ByVal projectFilePath As String)

        ' A load failure becomes an error record instead of propagating.
        Dim threadStartException As System.Exception = Nothing
        Dim project As CADDocument = Nothing
        Try

            project = _GetProject(projectFilePath)


        Catch ex As Exception
            threadStartException = ex
            ' no project created if caught here
            project = Nothing
        End Try

        'to handle any exceptions
        If threadStartException IsNot Nothing Then
            ThrowException(projectFilePath, threadStartException)
        Else
            'no exceptions
            'for normal records
            LogForReportedRecord(project)

            'make sure to clean up
            project.CloseProject()
        End If

        'if load project, clear the cache
        If m_ReportRequest.DateToFilterBy.LoadedProjectCache IsNot Nothing Then
            ' Clears the cache so the next file cannot reuse this document.
            m_ReportRequest.DateToFilterBy.ClearProjectCache()
        End If

    End Sub

    Private Function _GetProject(ByVal projectFilePath As String) As CADDocument

        Dim project As CADDocument

        ' Uses the document loaded during filtering instead of loading the file again.
        If Me.m_ReportRequest.DateToFilterBy.NeedToLoadProject Then
            'retrieve from DateTypeProjectDate (it stores its loaded project cache)
            project = _GetCachedProject()
        Else
            project = New CADDocument()
            'load project xml
            project.Load(projectFilePath)
        End If

        Return project

    End Function

    Private Function _GetCachedProject() As CADDocument
        Return m_ReportRequest.DateToFilterBy.LoadedProjectCache
    End Function

    Private Sub LogForReportedRecord(project As CADDocument)
        Me.m_Records.Add(m_ReportRequest.RecordFactory.Make(project))

        Me.m_projectCountOverall += 1
        ' Only CADDrawing and Estimate have their own counts; other types add to the overall count
        ' only. Error records are not counted at all.
        If project.DocumentType = DocumentType.CADDrawing Then
            Me.m_projectCountDrawing += 1
        ElseIf project.DocumentType = DocumentType.Estimate Then
            Me.m_projectCountSpreadSheet += 1
        End If
    End Sub

    ''' <summary>
    ''' Adds an error record for the file; nothing is thrown.
    ''' </summary>
    Private Sub ThrowException(filepath As String, ex As Exception)
        'add the record with the error to the list.
        m_Records.Add(m_ReportRequest.RecordFactory.Make(filepath, ex))
    End Sub

    Private Function _ProjectNeedsToBeTabulated(ByVal projectFilePath As String) As Boolean
        Dim projectFileDate As Date = _GetDateForProjectFile(projectFilePath)
        Dim matchesDate As Boolean = _MatchesDateFilter(projectFileDate)
        Dim matchesOem As Boolean = _MatchesOemFilter(projectFilePath)
        ' And rather than AndAlso, so the OEM header is read even when the date does not match.
        Return matchesDate And matchesOem
    End Function

    Private Function _GetDateForProjectFile(ByVal projectFilePath As String) As Date
        Return Me.m_ReportRequest.DateToFilterBy.GetDateForProjectFile(projectFilePath)
    End Function

    Private Function _MatchesDateFilter(ByVal projectFileDate As Date) As Boolean
        Dim result As Boolean = True
        ' matchesDateFilterStartCriteria
        Dim matchesStartDate As Boolean? = (projectFileDate >= m_ReportRequest.DateFilterStart)

        'matchesDateFilterEndCriteria
        Dim matchesEndDate As Boolean? = projectFileDate <= m_ReportRequest.DateFilterEnd

        ' ValidateRequest ensures both bounds are set, so the lifted comparisons never yield
        ' Nothing here. Both bounds are inclusive and the time of day is compared too, so an end
        ' value at midnight excludes files from later that same day.
        Dim projectWithinDates As Boolean = CBool(matchesStartDate And matchesEndDate)
        If Not projectWithinDates Then
            result = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Case-insensitive substring match on the header's "CREATED USING" value. An empty filter
    ''' matches every file; an unreadable header or a missing key gives False.
    ''' </summary>
    Private Function _MatchesOemFilter(ByVal projectFilePath As String) As Boolean

        'user didn't enter anything for the OEM filter
        If String.IsNullOrEmpty(m_ReportRequest.OemToContain) Then
            Return True
        End If

        Dim header As System.Collections.Specialized.NameValueCollection
        Dim result As Boolean
        Try
            header = CADDocument.ReadFileHeader(projectFilePath)
            result = header("CREATED USING").ToUpper.Contains(m_ReportRequest.OemToContain.ToUpper)
        Catch ex As Exception
            result = False
        End Try
        Return result
    End Function


#Region "Members"

    Private m_ReportRequest As ManagementReportRequest
    Private m_Records As List(Of IManagementReportProjectRecord)

    Private m_CounterFilesProcessed As Integer
    'vv 1 or 2x the number of projects that pass the filters.
    Private m_MaxProgressCount As Integer

    'roll in new request /filtering 
    Private m_projectCountOverall As Integer
    Private m_projectCountDrawing As Integer
    Private m_projectCountSpreadSheet As Integer

#End Region

    ''' <summary>
    ''' Valid only after GetReportRecords; the counts are reset on each call.
    ''' </summary>
    Public ReadOnly Property ProjectCount() As Integer
        Get
            Return Me.m_projectCountOverall
        End Get
    End Property

    Public ReadOnly Property ProjectCount_DesignTypeDrawing() As Integer
        Get
            Return Me.m_projectCountDrawing
        End Get
    End Property

    Public ReadOnly Property ProjectCount_DesignTypeSpreadSheet() As Integer
        Get
            Return Me.m_projectCountSpreadSheet
        End Get
    End Property

End Class
End Namespace
