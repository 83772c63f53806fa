' Shows a modal notice that project settings were reset, with an optional expandable list of
' design error descriptions. DisplayMessage fills in the text and the list, sizes the dialog for
' the current details state and screen scaling, and then blocks in ShowDialog. The details link
' flips a flag kept on the instance and resizes the dialog again, so a reused dialog reopens in
' the state it was left in.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.UI

Public Class SettingsChangedDialog
    Private _detailsVisible As Boolean = False
    Private _initComplete As Boolean
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub WrappedDisplayMessage(ByVal message As String, ByVal errorsList As DesignErrorCollection)
        ' While the application has no main form, nothing is shown and no text is set.
        If Not App.AW.MainForm Is Nothing Then
            DisplayMessage(message, errorsList)
        End If
    End Sub
    Public Sub DisplayMessage(ByVal message As String, ByVal errorsList As DesignErrorCollection)
        ' A null or empty message falls back to the standard reset notice.
        If String.IsNullOrEmpty(message) Then
            message = "Some of the settings in this project are no longer valid and have been reset to default values.  " & _
                "Please review the project settings carefully." & vbNewLine & vbNewLine & _
                 "The materials list may also need to be updated to reflect these changes."
        End If
        Me.MessageLabel.Text = message

        Dim copyListStr As String = String.Empty
        If Not errorsList Is Nothing AndAlso errorsList.Count > 0 Then
            ' Add the messages in the error list to the Message
            Dim index As Integer = 0
            For Each de As DesignError In errorsList
                index += 1
                ' Descriptions are joined with a blank line between them and none after the last
                ' one; three errors A, B and C give "A", a blank line, "B", a blank line, "C".
                copyListStr &= de.Description
                If index <> errorsList.Count Then
                    copyListStr &= vbNewLine & vbNewLine
                End If
            Next
            ListTextBoxX.Text = copyListStr
            Me.DetailsLinkLabel.Visible = True
        Else
            ' With no errors the link is hidden, so the user can only see the message.
            Me.DetailsLinkLabel.Visible = False
        End If
        InitializeDialogSizeForDPIandDetails()

        Call Me.ShowDialog()
    End Sub
    Private Sub DetailsLinkLabel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles DetailsLinkLabel.LinkClicked
        _detailsVisible = Not _detailsVisible
        InitializeDialogSizeForDPIandDetails()
    End Sub

    Private Sub InitializeDialogSizeForDPIandDetails()
        ' Heights are fixed pixel sizes multiplied by the dialog's DPI ratio; at a ratio of 1.5
        ' the expanded height 400 becomes 600 and the collapsed height 234 becomes 351, with CInt
        ' rounding to whole pixels.
        Dim dpiScale As Double = Belderio.UI.HighDPITools.DPIRatio(Me)
        If _detailsVisible Then
            ListTextBoxX.Visible = True
            DetailsLinkLabel.Text = "Hide Details"
            Panel1.Height = CInt(311 * dpiScale)
            Me.Height = CInt(400 * dpiScale)
        Else
            ListTextBoxX.Visible = False
            DetailsLinkLabel.Text = "Show Details"
            Panel1.Height = CInt(148 * dpiScale)
            Me.Height = CInt(234 * dpiScale)
        End If
    End Sub

    Private Sub OKButtonX_Click(sender As Object, e As EventArgs) Handles OKButtonX.Click
        Me.Close()
    End Sub
End Class
