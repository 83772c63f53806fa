Imports Belderio.UI

Namespace Placing

    Public Class ProgressDialogTests

        ''' <summary>
        ''' Circuit generation shows its progress window as a dialog and its waiter hides it when the
        ''' job is done: hiding ends the dialog (a guard timer ends it otherwise, and fails the test),
        ''' so the window shown again afterwards closes.
        ''' </summary>
        <Fact>
        Public Sub A_progress_dialog_ended_by_hiding_closes_when_shown_again()
            Using owner As New Form, window As New ProgressWindowWithCancel(0), guard As New Timer With {.Interval = 3000}
                Dim guarded = False
                owner.Show()
                ' As the generation does: shown with its owner first, then hidden and shown as a
                ' dialog, which a worker hides when done.
                window.Show(owner)
                window.Visible = False
                Task.Run(Sub()
                             Threading.Thread.Sleep(300)
                             window.Invoke(Sub() window.Hide())
                         End Sub)
                AddHandler guard.Tick, Sub()
                                           guard.Stop()
                                           guarded = True
                                           window.DialogResult = DialogResult.Abort
                                       End Sub
                guard.Start()
                window.ShowDialog()
                guard.Stop()
                Assert.False(guarded)
                ' Shown again till the circuits are stored, then closed: it goes.
                window.Visible = True
                window.Close()
                Assert.False(window.Visible)
            End Using
        End Sub

    End Class

End Namespace
