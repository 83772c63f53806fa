Imports DataDynamics.ActiveReports

Namespace Belderio.Reports

    ''' <summary>
    ''' Helpers for reports laid out on pages.
    ''' </summary>
    Public Class ReportFunctions

        ''' <summary>
        ''' The height, in inches, of the page the report is being printed on. A subreport has no
        ''' page of its own, so the nearest report up the ParentReport chain that has one is used.
        ''' Returns 0 when no report in the chain is printing.
        ''' </summary>
        Public Shared Function GetCurrentPageHeight(report As ActiveReport) As Double
            Dim current = report
            Do While current IsNot Nothing
                If current.CurrentPage IsNot Nothing Then Return current.CurrentPage.Height
                current = current.ParentReport
            Loop
            Return 0.0
        End Function

    End Class

End Namespace
