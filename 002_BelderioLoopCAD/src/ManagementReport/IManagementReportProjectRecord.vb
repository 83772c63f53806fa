Namespace ManagementReport

    ''' <summary>One line of the management report: a project's facts, or the error that stopped reading it.</summary>
    Public Interface IManagementReportProjectRecord
        ''' <summary>The names of the record's fields, in the order GetRecordAsCSV writes them.</summary>
        Function GetRecordHeaders() As String()
        ''' <summary>The record as one CSV line; with obfuscateData, names and addresses are hidden.</summary>
        Function GetRecordAsCSV(obfuscateData As Boolean) As String
    End Interface

    ''' <summary>Makes the records of the management report.</summary>
    Public Interface IManagementReportProjectRecordFactory
        ''' <summary>The record of a project that was read.</summary>
        Function Make(project As Belderio.CAD.Document.CADDocument) As IManagementReportProjectRecord
        ''' <summary>The record of a project file that could not be read, with the error.</summary>
        Function Make(filePath As String, ex As Exception) As IManagementReportProjectRecord
    End Interface

End Namespace
