' Renders one worksheet's HTML as a picture: the constructor stores the HTML, and each detail
' Format captures it to an image that is centred and zoomed to fit.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Drawing
Imports System.IO
Public Class MJWorksheetTableReport
    Dim fHTML As String
    Public Sub New(HTML As String)
        Me.InitializeReport()
        fHTML = HTML
    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles Detail1.Format
        CreatePictureFile(fHTML)

    End Sub
    Private Sub CreatePictureFile(ByVal html As String)
        Try
            Dim htmlimage As New HtmlCapture
            Me.HTMLTableImage.PictureAlignment = DataDynamics.ActiveReports.PictureAlignment.Center
            Me.HTMLTableImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Zoom
            ' The HTML is captured at 980 by 850 and scaled by the zoom mode; if capture fails,
            ' the picture is left unchanged.
            Me.HTMLTableImage.Image = htmlimage.Create(html, New Size(980, 850))

        Catch
        End Try

    End Sub


End Class
