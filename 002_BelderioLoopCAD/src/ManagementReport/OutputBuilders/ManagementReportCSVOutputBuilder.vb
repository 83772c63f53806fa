Imports System.Text
Imports Belderio.LoopCAD.ManagementReport.Exceptions

Namespace ManagementReport.OutputBuilders

''' <summary>
''' Just generates CSV data.
''' </summary>
Public Class ManagementReportCSVOutputBuilder
    Implements IManagementReportStringOutputBuilder

    ''' <summary>
    ''' The field names are whatever the first record says they are. Separated by commas.
    ''' </summary>
    Public Function GenerateOutput(ByVal params As ManagementReportContent, ByVal obfuscateData As Boolean) As String Implements IManagementReportStringOutputBuilder.GenerateOutput

        ' An empty list throws rather than producing a header-only output.
        If params.Records.Count < 1 Then
            Throw New NoProjectsException("0 records for the report.")
        End If

        Dim sb As New StringBuilder()

        'Headers for each field.
        sb.AppendLine(_MakeCSVHeaderLine(params.Records.Item(0)))

        'Add the records
        For Each record As IManagementReportProjectRecord In params.Records
            Dim csv As String = record.GetRecordAsCSV(obfuscateData)
            ' A record whose CSV text is empty or Nothing produces no line.
            If Not String.IsNullOrEmpty(csv) Then
                sb.AppendLine(csv)
            End If
        Next

        Return sb.ToString()
    End Function

    Private Function _MakeCSVHeaderLine(ByVal record As IManagementReportProjectRecord) As String
        'vv like this to make sure that how the header is treated and how the data values
        'are all carefully commas as a separation style
        Dim result As String = record.GetRecordHeaders(0)

        For i As Integer = 1 To record.GetRecordHeaders.Length - 1
            result &= ("," & record.GetRecordHeaders(i))
        Next
        Return result
    End Function

End Class
End Namespace
