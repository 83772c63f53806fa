''' <summary>
''' Renders a quotation's footnote collection as one text block in the detail section, putting each
''' note's full text on its own CRLF-terminated line.
''' </summary>
Public Class FootnotesSubReport

#Region " Private Fields "
    Private _notes As Quotation.FootNoteCollection
#End Region

    Public Sub New(ByVal notes As Quotation.FootNoteCollection)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _notes = notes
    End Sub

    Private Sub FootnotesSubReport_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Dim strReportText As String = String.Empty

        For Each note As Quotation.FootNote In _notes
            strReportText = strReportText & note.FullText & ControlChars.CrLf
        Next

        ' With no notes the string stays empty, so the band is shrunk to zero height and hidden
        ' rather than printing an empty box.
        If String.IsNullOrEmpty(strReportText) Then
            Detail1.Height = 0
            Detail1.Visible = False
        Else
            NotesTextBox.Text = strReportText
        End If
    End Sub
End Class
