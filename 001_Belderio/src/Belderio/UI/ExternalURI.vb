Namespace Belderio.UI

    ''' <summary>
    ''' Opens web addresses and documents outside the program, in the program the system has for
    ''' them.
    ''' </summary>
    Public Class ExternalURI

        ''' <summary>
        ''' Opens the address in the default browser (or a file in its program). Returns False when
        ''' the address is empty or the system could not open it.
        ''' </summary>
        Public Shared Function OpenURI(uri As String) As Boolean
            If String.IsNullOrWhiteSpace(uri) Then Return False
            Try
                Dim info As New ProcessStartInfo(uri) With {.UseShellExecute = True}
                Process.Start(info)
                Return True
            Catch ex As Exception
                Trace.WriteLine("Could not open " & uri & ": " & ex.Message)
                Return False
            End Try
        End Function

    End Class

End Namespace
