' Checks that distinct HTTP and HTTPS document URLs on the radiant provider's components respond.
' Execute skips empty, non-http and repeated URLs, shows each failing URL in a message box and
' ends with a count.
Imports System.Net
Imports Belderio.CAD.Application
Imports Belderio.Quotation

Public Class TestDocumentURLsCommand
    Inherits CommandBase

    ''' <summary>Command Name</summary>
    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Test Document URLs"
        End Get
    End Property


    Public Overrides Sub Execute()
        Dim urls As List(Of String)

        urls = New List(Of String)

        Dim count As Integer

        For Each c As Component In LoopCADAddOnBase.RadiantProvider.ComponentsData.Components
            For Each doc As ComponentDocument In c.Documents
                ' The count includes every document, even ones skipped below, so the final message
                ' reports documents examined, not URLs checked.
                count += 1
                If doc.URL <> String.Empty Then
                    If doc.URL.ToLower.StartsWith("http") Then
                        If Not urls.Contains(doc.URL) Then
                            If Not IsUrlValid(doc.URL) Then
                                MsgBox("Invalid URL:" & doc.URL)
                            End If
                            urls.Add(doc.URL)
                        End If
                    End If
                End If
            Next
        Next

        MsgBox("Done " & count.ToString)
    End Sub

    ''' <summary>
    ''' Sends a HEAD request and returns True only for 200 OK; error statuses raise WebException,
    ''' whose response is closed before False is returned.
    ''' </summary>
    Private Function IsUrlValid(ByVal url As String) As Boolean
        Try
            Dim request As HttpWebRequest = TryCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "HEAD"
            Dim response As HttpWebResponse = TryCast(request.GetResponse, HttpWebResponse)
            response.Close()
            Return (response.StatusCode = HttpStatusCode.OK)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
