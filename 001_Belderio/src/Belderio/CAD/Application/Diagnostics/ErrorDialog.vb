Namespace Belderio.CAD.Application.Diagnostics

    ''' <summary>
    ''' Tells the user an unexpected error happened, with its details to copy for support. The user
    ''' chooses to go on (Retry, also Escape) or to quit (Abort); where going on is not offered only
    ''' Abort is shown.
    ''' </summary>
    Public Class ErrorDialog
        Inherits System.Windows.Forms.Form

#Region "Fields"
        Private ReadOnly m_MessageLabel As New Label
        Private ReadOnly m_DetailsBox As New TextBox
        Private ReadOnly m_ContinueButton As New Button
        Private ReadOnly m_QuitButton As New Button
        Private ReadOnly m_CopyButton As New Button
#End Region

        Public Sub New()
            Me.Text = "Unexpected Error"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New Size(520, 320)
            Me.MinimizeBox = False
            Me.MaximizeBox = False

            m_MessageLabel.SetBounds(12, 12, 496, 40)
            m_DetailsBox.SetBounds(12, 58, 496, 210)
            m_DetailsBox.Multiline = True
            m_DetailsBox.ReadOnly = True
            m_DetailsBox.ScrollBars = ScrollBars.Both
            m_DetailsBox.WordWrap = False

            m_CopyButton.SetBounds(12, 280, 110, 28)
            m_CopyButton.Text = "Copy Details"
            m_ContinueButton.SetBounds(282, 280, 110, 28)
            m_ContinueButton.Text = "Continue"
            m_ContinueButton.DialogResult = DialogResult.Retry
            m_QuitButton.SetBounds(398, 280, 110, 28)
            m_QuitButton.Text = "Quit"
            m_QuitButton.DialogResult = DialogResult.Abort

            Me.Controls.AddRange(New Control() {m_MessageLabel, m_DetailsBox, m_CopyButton, m_ContinueButton, m_QuitButton})
            Me.AcceptButton = m_ContinueButton
            Me.CancelButton = m_ContinueButton
            AddHandler m_CopyButton.Click, AddressOf CopyButton_Click
        End Sub

        ''' <summary>The full text of the error shown: type, message and stack of each inner exception.</summary>
        Public ReadOnly Property Details As String
            Get
                Return m_DetailsBox.Text
            End Get
        End Property

        ''' <summary>
        ''' Shows ex. Retry means the user chose to go on; Abort to quit. When allowContinue is False
        ''' only Quit is offered.
        ''' </summary>
        Public Overloads Function ShowDialog(ByVal ex As Exception, Optional ByVal allowContinue As Boolean = True) As DialogResult
            Prepare(ex, allowContinue)
            Return MyBase.ShowDialog()
        End Function

        ''' <summary>Fills the dialog for ex.</summary>
        Friend Sub Prepare(ByVal ex As Exception, ByVal allowContinue As Boolean)
            m_MessageLabel.Text = "An unexpected error has occurred: " & If(ex Is Nothing, "(no details)", ex.Message)
            m_DetailsBox.Text = Describe(ex)
            m_ContinueButton.Visible = allowContinue
            If Not allowContinue Then
                Me.AcceptButton = m_QuitButton
                Me.CancelButton = m_QuitButton
            End If
        End Sub

        ''' <summary>Type, message and stack trace of ex and of each of its inner exceptions.</summary>
        Public Shared Function Describe(ByVal ex As Exception) As String
            Dim sb As New System.Text.StringBuilder
            Dim level As Integer = 0
            While ex IsNot Nothing
                If level > 0 Then sb.AppendLine().AppendLine("---- Inner exception " & level & " ----")
                sb.AppendLine(ex.GetType().FullName & ": " & ex.Message)
                If ex.StackTrace IsNot Nothing Then sb.AppendLine(ex.StackTrace)
                ex = ex.InnerException
                level += 1
            End While
            Return sb.ToString()
        End Function

        Private Sub CopyButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Clipboard.SetText(m_DetailsBox.Text)
            Catch ex As System.Runtime.InteropServices.ExternalException
                ' The clipboard is held by another program; the details stay selectable in the box.
                m_DetailsBox.SelectAll()
            End Try
        End Sub
    End Class

End Namespace
