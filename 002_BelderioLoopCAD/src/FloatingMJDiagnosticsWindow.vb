' Hosts an MJDiagnosticsControl filling a floating form owned by the main window, and refreshes it
' whenever the workspace raises AfterDesignUpdate. ShowFloat must run first: it fills the
' WithEvents fields that connect the handlers, and closing the form clears them.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class FloatingMJDiagnosticsWindow

	Public Sub ShowFloat()
		' Assigning the WithEvents fields attaches their Handles clauses, so events only reach
		' this form after ShowFloat.
		m_AW = App.AW
		m_Doc = App.AW.CurrentDocument

		Controls.Add(m_grcControl)
		m_grcControl.Dock = DockStyle.Fill
		Show(App.AW.MainForm)

	End Sub

	Private Sub FloatingMJDiagnosticsWindow_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		' Setting the fields to Nothing detaches the handlers, so a closed window stops refreshing
		' on design updates.
		m_AW = Nothing
		m_Doc = Nothing
	End Sub

#Region "Events"

	Private WithEvents m_AW As ApplicationWorkspaceClass

	Private WithEvents m_Doc As CAD.Document.CADDocument

	Private Sub m_AW_AfterDesignUpdate(sender As Object, e As EventArgs) Handles m_AW.AfterDesignUpdate
		m_grcControl.RefreshView()
	End Sub

	Private Sub m_Doc_TransactionComplete(sender As Object, e As TransactionEventArgs) Handles m_Doc.TransactionComplete

	End Sub

	Private Sub m_AW_TransactionComplete(sender As Object, e As TransactionEventArgs) Handles m_AW.DocumentTransactionComplete

	End Sub

#End Region

#Region "Designtime objects"

	Private m_grcControl As New MJDiagnosticsControl

#End Region

End Class
