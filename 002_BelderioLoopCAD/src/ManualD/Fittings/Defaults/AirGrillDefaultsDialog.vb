' Lets the user edit a working copy of the current document's duct defaults and writes it back
' only when it differs from the document's. OK and Apply commit the copy as one undoable
' transaction, Cancel closes without writing, and Apply then also runs the supply grill layout
' command.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Library

Namespace ManualD.Fittings.Defaults
Public Class AirGrillDefaultsDialog
    Private m_DuctDefaults As DuctDefaults

    Public Sub New()
        Me.InitializeComponent()
        m_DuctDefaults = New DuctDefaults
        ' Filled from the document's saved state, so the control edits this separate object until
        ' UpdateDefaults copies it back.
        m_DuctDefaults.RestoreState(App.AW.CurrentDocument.DuctDefaults.SaveState())
        AirGrillDefaultControl1.Initialize(m_DuctDefaults.Generic)
    End Sub

    Private Sub UpdateDefaults()
        ' Equal states skip the transaction, so no empty undo step is recorded.
        If Not m_DuctDefaults.SaveState.IsEqualTo(App.AW.CurrentDocument.DuctDefaults.SaveState) Then
            App.AW.BeginTransaction("Edit Duct Default Fittings-dialog")
            ' Pushed before RestoreState so undo returns the previous defaults.
            App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.DuctDefaults)
            App.AW.CurrentDocument.DuctDefaults.RestoreState(m_DuctDefaults.SaveState)
            App.AW.CommitTransaction()
        End If
    End Sub

    Private Sub OkButtonClick(sender As Object, e As EventArgs) Handles OkButton.Click
        UpdateDefaults()
        Me.Close()
    End Sub

    Private Sub CancelButtonClick(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub ApplyChangesButtonClick(sender As Object, e As EventArgs) Handles ApplyChangesButton.Click
        UpdateDefaults()
        ' Runs after UpdateDefaults, so the command sees the committed defaults.
        Dim command = New LayoutSupplyGrillsCommand
        command.Execute()
    End Sub
End Class
End Namespace
