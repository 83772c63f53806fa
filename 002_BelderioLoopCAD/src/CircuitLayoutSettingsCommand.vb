' Opens the auto-circuit settings dialog for the first selected layout area and writes the
' accepted settings back inside a transaction. An area with a circuit entry has its leaders
' disconnected and its circuits regenerated from the new settings. An area without one only has
' its own settings updated. With nothing selected, a message is shown instead.
Imports System.Drawing

Public Class CircuitLayoutSettingsCommand

    Inherits CircuitEntryCommandBase

    Public Sub New()

    End Sub

    Public Sub New(circuitEntry As CAD.Document.CircuitEntry)
        MyBase.New(circuitEntry)
    End Sub


    Public Overrides Sub Execute()

        Dim selectedAreas As CAD.Document.EntityCollection
        Dim layoutArea As CAD.Document.ICircuitLayoutArea

        selectedAreas = GetSelectedAreas()
        If selectedAreas.Count > 0 Then
            Dim dialog As New CircuitLayoutSettingsDialog
            ' Only the first selected area is edited, even when several are selected.
            layoutArea = selectedAreas(0)
            If layoutArea.CircuitEntry IsNot Nothing Then
                ' Nothing is written on Cancel; on OK the dialog's NewSettings are copied into the
                ' entry's settings through SaveState and RestoreState.
                If dialog.ShowDialog(CAD.Application.App.AW.MainForm, layoutArea.CircuitEntry.LayoutSettings, layoutArea) = DialogResult.OK Then
                    CAD.Application.App.AW.BeginTransaction("Edit Circuits")
                    layoutArea.OpenForWrite()
                    'Remove leader circuit extensions
                    Dim circuits As CAD.Document.CircuitsCollection = layoutArea.CircuitEntry.DisconnectLeaders()
                    layoutArea.CircuitEntry.LayoutSettings.RestoreState(dialog.NewSettings.SaveState)
                    ' Regeneration uses the circuits returned by DisconnectLeaders and runs after
                    ' the new settings are in place.
                    CircuitLayoutFunctions.GenerateCircuits(circuits, layoutArea.CircuitEntry)
                    CAD.Application.App.AW.CommitTransaction()

                End If
            Else
                ' Without a circuit entry there are no circuits to rebuild, so only the area's own
                ' settings change.
                If dialog.ShowDialog(CAD.Application.App.AW.MainForm, layoutArea.LayoutSettings, layoutArea) = DialogResult.OK Then
                    CAD.Application.App.AW.BeginTransaction("Edit Circuit Layout Settings")
                    layoutArea.OpenForWrite()
                    layoutArea.LayoutSettings.RestoreState(dialog.NewSettings.SaveState)
                    CAD.Application.App.AW.CommitTransaction()
                End If
            End If
        Else
            Dim title As String = "No Circuit or Room Selected!"
            Dim message As String = "Please select an automatic circuit or room before attempting to rotate the circuit layout pattern."
            MsgBox(message, MsgBoxStyle.OkOnly, title)
        End If

    End Sub

    Public Overrides ReadOnly Property LargeImage() As Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property SmallImage() As Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Auto-Circuit Settings..."
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText() As String
        Get
            Return "Edit the circuit layout settings"
        End Get
    End Property



End Class
