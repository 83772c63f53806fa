' Shows the layout gallery for a circuit entry and, on OK, applies the chosen layout and
' regenerates the entry's circuits. The entry comes from the constructor or, failing that, from
' the first selected layout area. Without one, the user gets a message instead.
Imports System.Drawing

Public Class CircuitLayoutGalleryCommand

    Inherits CircuitEntryCommandBase


    Public Sub New()

    End Sub

    Public Sub New(circuitEntry As CAD.Document.CircuitEntry)
        MyBase.New(circuitEntry)
    End Sub


    Public Overrides Sub Execute()

        Dim selectedAreas As CAD.Document.EntityCollection
        Dim layoutArea As CAD.Document.ICircuitLayoutArea

        Dim galleryForm As New LayoutGalleryForm


        ' The entry found here is kept in m_CircuitEntry, so later Execute calls on this same
        ' instance skip the selection lookup.
        If m_CircuitEntry Is Nothing Then
            selectedAreas = GetSelectedAreas()
            If selectedAreas.Count > 0 Then
                layoutArea = selectedAreas(0)
                m_CircuitEntry = layoutArea.CircuitEntry
            End If
        End If

        If m_CircuitEntry IsNot Nothing Then

            ' The form receives a clone of the settings, so changes made in the gallery cannot
            ' reach the entry's own settings before OK.
            Dim result As DialogResult = galleryForm.ShowDialog(m_CircuitEntry.LayoutSettings.Clone(), m_CircuitEntry.Room)
            If result = DialogResult.OK AndAlso galleryForm.SelectedLayoutSettings IsNot Nothing Then

                CAD.Application.App.AW.BeginTransaction("Edit Circuit Layout")

                m_CircuitEntry.Room.OpenForWrite()
                'Remove leader circuit extensions
                Dim circuits As CAD.Document.CircuitsCollection = m_CircuitEntry.DisconnectLeaders()

                ' Leaders are disconnected before the settings change, and the circuits this
                ' returns are what GenerateCircuits rebuilds; the settings are copied across
                ' through SaveState and RestoreState instead of the object being replaced.
                m_CircuitEntry.Room.LayoutSettings.RestoreState(galleryForm.SelectedLayoutSettings.SaveState)

                'Regenerates all circuits
                CircuitLayoutFunctions.GenerateCircuits(circuits, m_CircuitEntry)
                CAD.Application.App.AW.CommitTransaction()
                CAD.Application.App.AW.CurrentView.RefreshView()
            End If

        Else
            MsgBox("You must select a room with a circuit entry to use this command.", MsgBoxStyle.OkOnly, "Circuit Gallery")
        End If

        ' Disposed on both paths, including when no entry was found and the form was never shown.
        galleryForm.Dispose()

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
            Return "Circuit Layout Gallery..."
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText() As String
        Get
            Return ""
        End Get
    End Property



End Class
