Namespace Belderio.UI

    ''' <summary>
    ''' A small window with a progress bar and a line of text, shown while a long job runs.
    ''' </summary>
    Public Class ProgressWindow
        Inherits Form

#Region "Fields"
        Protected m_ProgressBar As ProgressBar
        Protected m_StatusLabel As Label
        ''' <summary>The control that had the keyboard when the window was first shown.</summary>
        Private m_Focused As Control
#End Region

        Public Sub New()
            MyBase.New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            Text = "Please wait"
            ClientSize = New Size(360, 80)

            m_StatusLabel = New Label With {.AutoSize = False, .Location = New Point(12, 10), .Size = New Size(336, 20)}
            m_ProgressBar = New ProgressBar With {.Location = New Point(12, 36), .Size = New Size(336, 20), .Minimum = 0, .Maximum = 100}
            Controls.Add(m_StatusLabel)
            Controls.Add(m_ProgressBar)
        End Sub

        ''' <summary>
        ''' The percentage shown, 0 to 100.
        ''' </summary>
        Public ReadOnly Property Progress As Integer
            Get
                Return m_ProgressBar.Value
            End Get
        End Property

        ''' <summary>
        ''' The text shown above the bar.
        ''' </summary>
        Public ReadOnly Property Status As String
            Get
                Return m_StatusLabel.Text
            End Get
        End Property

        ''' <summary>
        ''' Notes the control that has the keyboard before the window first shows.
        ''' </summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
            m_Focused = FocusedControl(Application.OpenForms.Cast(Of Control)())
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' Gives the keyboard back to the control that had it before the window showed, when this window
        ''' or no window has it: Mono hands it to no window when the window that has it closes, so that
        ''' no key reached the main window until a click.
        ''' </summary>
        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            Dim focused = FocusedControl(Application.OpenForms.Cast(Of Control)())
            If m_Focused IsNot Nothing AndAlso Not m_Focused.IsDisposed AndAlso (focused Is Nothing OrElse focused.FindForm() Is Me) Then m_Focused.Focus()
        End Sub

        ''' <summary>
        ''' The control shown among controls, or inside one, that has the keyboard, or Nothing.
        ''' </summary>
        Private Shared Function FocusedControl(controls As IEnumerable(Of Control)) As Control
            Dim c = controls.FirstOrDefault(Function(x) x.Visible AndAlso x.ContainsFocus)
            If c Is Nothing OrElse c.Focused Then Return c
            Return If(FocusedControl(c.Controls.Cast(Of Control)()), c)
        End Function

        ''' <summary>
        ''' Shows the percentage (kept within 0 to 100) and the text, from any thread.
        ''' </summary>
        Public Sub UpdateProgress(percent As Double, status As String)
            If InvokeRequired Then
                BeginInvoke(New Action(Of Double, String)(AddressOf UpdateProgress), percent, status)
                Return
            End If
            m_ProgressBar.Value = CInt(Math.Max(0, Math.Min(100, percent)))
            m_StatusLabel.Text = status
            If Visible Then Refresh()
        End Sub

    End Class

    ''' <summary>
    ''' A progress window with a Cancel button. The job polls <see cref="Cancel"/> and stops when
    ''' it is set.
    ''' </summary>
    Public Class ProgressWindowWithCancel
        Inherits ProgressWindow

        Private m_Cancel As Boolean
        Private WithEvents m_CancelButton As Button

        ''' <summary>
        ''' Creates the window showing the given starting percentage.
        ''' </summary>
        Public Sub New(initialPercent As Integer)
            MyBase.New()
            ClientSize = New Size(360, 110)
            m_CancelButton = New Button With {.Text = "Cancel", .Location = New Point(273, 70), .Size = New Size(75, 26)}
            Controls.Add(m_CancelButton)
            UpdateProgress(initialPercent, String.Empty)
        End Sub

        ''' <summary>
        ''' True once the user pressed Cancel (or the job asked to stop).
        ''' </summary>
        Public Property Cancel As Boolean
            Get
                Return m_Cancel
            End Get
            Set(value As Boolean)
                m_Cancel = value
            End Set
        End Property

        Private Sub m_CancelButton_Click(sender As Object, e As EventArgs) Handles m_CancelButton.Click
            m_Cancel = True
            m_CancelButton.Enabled = False
            m_StatusLabel.Text = "Cancelling..."
        End Sub

        ''' <summary>
        ''' Hiding the window while it is shown as a dialog (the job's waiter hides it when the job is
        ''' done) ends the dialog through its result, so the window shown again afterwards still
        ''' closes (Mono leaves a dialog ended only by a hide modal, and then Close does not close it).
        ''' </summary>
        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Modal AndAlso Not Visible Then DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
