' Thrown by the service classes, carrying only the underlying error's message.
Namespace WebServiceCalls
Public Class WebServiceException
    Inherits Exception

#Region "Namespace Constructors"

    Sub New(message As String)
        MyBase.New(message)
    End Sub

#End Region

End Class
End Namespace
