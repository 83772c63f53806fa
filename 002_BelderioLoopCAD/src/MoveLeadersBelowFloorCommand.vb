' Moves the leaders of each selected area's circuit entry below the panel, as one undoable
' transaction. CanExecute requires a circuit entry among the selected objects. Execute then works
' on the areas returned by GetSelectedAreas and skips any area without an entry.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports System.Drawing

Public Class MoveLeadersBelowFloorCommand
    Inherits CircuitEntryCommandBase

    ''' <summary>
    ''' Returns False, the Boolean default, when no document is open or no circuit entry is
    ''' selected.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            If App.AW.CurrentDocument.SelectedObjects.ContainsAny(GetType(CircuitEntry)) = True Then
                Return True
            End If
        End If
    End Function

    Public Overrides Sub Execute()
        Dim Areas As CAD.Document.EntityCollection = GetSelectedAreas()
        ' When no area is found, no transaction is opened and the user is told to select a circuit
        ' or room.
        If Areas.Count > 0 Then
            App.AW.BeginTransaction("Move Leaders Below Panel")

            ' Each area is handled through ICircuitLayoutArea; areas with no CircuitEntry are
            ' skipped.
            For Each ca As ICircuitLayoutArea In Areas
                If Not ca.CircuitEntry Is Nothing Then
                    ca.CircuitEntry.MoveLeadersBelowFloor()
                End If
            Next

            App.AW.CommitTransaction()
        Else
            Dim Title As String = "No Circuit or Room Selected!"
            Dim Prompt As String = "Please select an automatic circuit or room before attempting to edit the leaders."
            MsgBox(Prompt, , Title)
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Move Room Leaders Below Panel"
        End Get
    End Property

    Public Overrides ReadOnly Property LargeImage As Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property SmallImage As Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Move room leaders below the Panel"
        End Get
    End Property
End Class
