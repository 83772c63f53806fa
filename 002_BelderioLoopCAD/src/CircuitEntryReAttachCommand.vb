' For each selected circuit entry, points every circuit it reports as attached back to it by
' writing the entry's ID into GeneratedByID and regenerating the circuit. All edits share one
' transaction that is committed only if something changed, and the view is redrawn afterwards.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Public Class CircuitEntryReAttachCommand
    Inherits CommandBase


    Public Sub New()
    End Sub
    Public Overrides ReadOnly Property Text As String
        Get
            Return "Re-attach Entry Circuits"
        End Get
    End Property

    Public Overrides Sub Execute()
        App.AW.BeginTransaction("Re-attach Circuits")
        ' Only selected objects of the CircuitEntry type are visited; every other selected object
        ' is skipped.
        For Each CircuitEntry As CircuitEntry In App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CircuitEntry))
            Dim circuits As CircuitsCollection = CircuitEntry.GetAttachedCircuits
            For Each circuit As Circuit In circuits
                ' Each circuit is opened for write before its ID is changed, then regenerated with
                ' the new ID.
                circuit.OpenForWrite()
                circuit.GeneratedByID = CircuitEntry.ID
                circuit.Regen()
            Next
        Next
        App.AW.CommitTransactionOnlyIfChanges()
        App.AW.CurrentView.RefreshView()
    End Sub

    ''' <summary>
    ''' True only with a document open and a CircuitEntry or subclass selected; with no document the
    ''' function reaches its end and returns False, the Boolean default.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        If App.AW.CurrentDocument IsNot Nothing Then
            If App.AW.CurrentDocument.SelectedObjects.ContainsAnySubClassOf(GetType(CircuitEntry)) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "This command will re-attach circuits to a circuit entry."
        End Get
    End Property

End Class
