' Shows a DiagnosticsStep control in a floating window owned by the main form and refreshes it
' after each design update. Closing the form sets the WithEvents fields to Nothing, which detaches
' their handlers.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Public Class FloatDiagnosticForm
    Private WithEvents m_AW As ApplicationWorkspaceClass
    Private WithEvents m_Doc As CADDocument
    Dim diagnosticsStepControl As New DiagnosticsStep
    Public Sub ShowFloat()
        m_AW = App.AW
        m_Doc = App.AW.CurrentDocument

        Me.Controls.Add(diagnosticsStepControl)
        diagnosticsStepControl.Dock = DockStyle.Fill
        Show(App.AW.MainForm)

    End Sub
    Private Sub m_AW_AfterDesignUpdate(sender As Object, e As EventArgs) Handles m_AW.AfterDesignUpdate
        Try
            ' Any exception from the refresh is swallowed so that it does not reach the code
            ' raising AfterDesignUpdate.
            diagnosticsStepControl.RefreshView()
        Catch
        End Try
    End Sub
    Private Sub m_Doc_TransactionComplete(sender As Object, e As TransactionEventArgs) Handles m_Doc.TransactionComplete

    End Sub

    Private Sub m_AW_DocumentTransactionComplete(sender As Object, e As TransactionEventArgs) Handles m_AW.DocumentTransactionComplete

    End Sub

    Private Sub FloatDiagnosticForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        m_AW = Nothing
        m_Doc = Nothing
    End Sub

End Class
