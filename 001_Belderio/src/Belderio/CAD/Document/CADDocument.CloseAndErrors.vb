Imports System.IO

Namespace Belderio.CAD.Document

    Partial Public Class CADDocument

        ''' <summary>
        ''' Closes the project without saving: an open transaction is reverted, the project's temp
        ''' folder (if one was made) is deleted and the project counts as unchanged. What it holds
        ''' stays readable.
        ''' </summary>
        Public Sub CloseProject()
            If IsTransactionOpen Then CancelTransaction()
            Dim folder = Path.Combine(Path.GetTempPath(), "Drawing_" & m_ID.ToString("N"))
            If Directory.Exists(folder) Then
                Try
                    Directory.Delete(folder, True)
                Catch ex As IOException
                    ' A file still in use stays; the folder is only a cache.
                Catch ex As UnauthorizedAccessException
                End Try
            End If
            m_IsDirty = False
        End Sub

        ''' <summary>
        ''' The design errors and warnings the last validation found (see DesignErrors), each as
        ''' its description and severity; empty before any validation.
        ''' </summary>
        Public Function GetAllDocumentErrors() As Library.DocumentErrorCollection
            Dim result As New Library.DocumentErrorCollection
            If DesignErrors Is Nothing Then Return result
            For Each e As DesignValidation.DesignError In DesignErrors
                result.Add(New Library.DocumentError(e.Description, e.Severity))
            Next
            Return result
        End Function

    End Class

End Namespace
