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

    End Class

End Namespace
