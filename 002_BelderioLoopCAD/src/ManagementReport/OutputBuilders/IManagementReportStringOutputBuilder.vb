Namespace ManagementReport.OutputBuilders

    ''' <summary>Writes the management report's records as text (for example CSV).</summary>
    Public Interface IManagementReportStringOutputBuilder
        ''' <summary>The report text of params; with obfuscateData, names and addresses are hidden.</summary>
        Function GenerateOutput(params As ManagementReportContent, obfuscateData As Boolean) As String
    End Interface

End Namespace
