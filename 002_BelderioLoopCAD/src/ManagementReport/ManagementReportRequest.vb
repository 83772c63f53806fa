Imports Belderio.LoopCAD.ManagementReport.Filters.DateTypes

Namespace ManagementReport
''' <summary>
''' Make one of these objects to request a management report. It has various properties set.
''' Used as an input to a ManagementReportSystem instance.
''' </summary>
Public Class ManagementReportRequest

    ''' <summary>
    ''' The full path of the project files to get statistics
    ''' </summary>
    Public Property ProjectFilenames() As String()

    ''' <summary>
    ''' The data type to filter by
    ''' </summary>
    Public Property DateToFilterBy() As IManagementReportFilterDateType

    ''' <summary>
    ''' Start of DateCreated/Modified date filter
    ''' </summary>
    Public Property DateFilterStart() As System.Nullable(Of Date)

    ''' <summary>
    ''' End of DateCreated/Modified date filter
    ''' </summary>
    Public Property DateFilterEnd() As System.Nullable(Of Date)


    ''' <summary>
    ''' Used to control what type of expected output instance we deliver to the caller
    ''' </summary>
    Public Property RecordFactory() As IManagementReportProjectRecordFactory

    ''' <summary>
    ''' The substring of the OEM we are interested in. For example, "Belderio" or "OilCAD'
    ''' </summary>
    ''' <remarks>
    ''' LC-48 --- ok, this is being used now for HeatCAD and ExplorerCAD project filters
    ''' we'll put the 'Belderio' OEM name in here
    ''' </remarks>
    Public Property OemToContain() As String

    ''' <summary>
    ''' Every path must exist, a date type must be set, and both bounds must be set with start no
    ''' later than end. An empty file array passes. RecordFactory and OemToContain are not checked.
    ''' </summary>
    Public Function RequestHasValidValues() As Boolean

        If ProjectFilenames Is Nothing Then
            Return False
        Else
            For Each filepath As String In ProjectFilenames
                If System.IO.File.Exists(filepath) = False Then
                    Return False
                End If
            Next
        End If

        If Me.DateToFilterBy Is Nothing Then
            Return False
        End If

        If Me.DateFilterStart Is Nothing Then
            Return False
        ElseIf Me.DateFilterEnd Is Nothing Then
            Return False
        ElseIf (Me.DateFilterStart > Me.DateFilterEnd) Then
            Return False
        End If

        Return True
    End Function


End Class

End Namespace
