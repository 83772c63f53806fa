Imports Belderio.LoopCAD.ManagementReport.OutputBuilders

Namespace ManagementReport

''' <summary>
''' Contains the data and knows how to output it to a string for reporting.
''' </summary>
Public Class ManagementReportContent

    ''' <summary>
    ''' Title and column headers. May be multiline. Typically comes from ManagementReportProjectRecord
    ''' instances.
    ''' </summary>
    Public Property Title() As String

    ''' <summary>
    ''' The data for each project loaded
    ''' </summary>
    Public Property Records() As List(Of IManagementReportProjectRecord)


    ''' <summary>
    ''' The records list is kept by reference, not copied, and the output builder is fixed for the
    ''' life of this object.
    ''' </summary>
    Sub New(ByVal outputBuilder As IManagementReportStringOutputBuilder, ByVal title As String, ByVal records As List(Of IManagementReportProjectRecord))

        Me.Title = title
        Me.Records = records

        Me.m_outputBuilder = outputBuilder

    End Sub

    ''' <summary>
    ''' Return this report entirely with the header and then the body contents.
    ''' </summary>
    Public Function GetFullReport(ByVal obfuscateData As Boolean) As String
        ' Title and body are joined with CRLF; any exception from the builder, such as for zero
        ' records, propagates.
        Return Title & vbCrLf & GetReportBody(obfuscateData)
    End Function

    ''' <summary>
    ''' Just the body of the report (no title)
    ''' </summary>
    ''' <param name="obfuscateData">If True, sensative project data will be hidden.</param>
    ''' <returns></returns>
    Public Function GetReportBody(ByVal obfuscateData As Boolean) As String
        ' All formatting, including how data is hidden, is left to the output builder.
        Return Me.m_outputBuilder.GenerateOutput(Me, obfuscateData)
    End Function

    Private m_outputBuilder As IManagementReportStringOutputBuilder


End Class

End Namespace
