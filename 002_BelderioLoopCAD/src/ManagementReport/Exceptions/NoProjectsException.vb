' Exception thrown when a report has zero records; it passes the caller's message straight to the
' base Exception.
Namespace ManagementReport.Exceptions
Public Class NoProjectsException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
End Namespace
