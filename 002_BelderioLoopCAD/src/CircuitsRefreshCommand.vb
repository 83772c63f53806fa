''' <summary>
''' Regenerates the automatic circuits of each selected layout area that has a circuit entry, all
''' inside one transaction. For each such area the entry's leaders are disconnected, and the
''' circuits that call returns are passed with the entry to CircuitLayoutFunctions.GenerateCircuits,
''' so the layout is rebuilt from the existing circuit set. If nothing is selected, a message box is
''' shown instead and nothing changes.
''' </summary>
Public Class CircuitsRefreshCommand
    Inherits CircuitEntryCommandBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal circuitEntry As CAD.Document.CircuitEntry)
        MyBase.New(circuitEntry)
    End Sub

    Public Overrides Sub Execute()
        Dim ents As CAD.Document.EntityCollection = EditorFunctions.GetSelectedAreas()
        If ents.Count > 0 Then
            ' The transaction opens once before the loop and commits after it, so every area's
            ' rebuild happens within the same transaction.
            CAD.Application.App.AW.BeginTransaction("Refresh Circuits")
            For Each entity As CAD.Document.ICircuitLayoutArea In ents
                ' Selected areas without a circuit entry are skipped.
                If entity.CircuitEntry IsNot Nothing Then
                    entity.OpenForWrite()
                    ' DisconnectLeaders returns the circuits it detached, and that collection is
                    ' what GenerateCircuits rebuilds from.
                    Dim circuits As CAD.Document.CircuitsCollection = entity.CircuitEntry.DisconnectLeaders()
                    Dim sw As Stopwatch = Stopwatch.StartNew
                    CircuitLayoutFunctions.GenerateCircuits(circuits, entity.CircuitEntry)
                    sw.Stop()
                    CAD.Application.App.AW.CurrentView.RefreshView()
                End If
            Next
            CAD.Application.App.AW.CommitTransaction()
        Else
            Dim caption As String = "No Circuit or Room Selected!"
            Dim message As String = "Please select an automatic circuit or room before attempting to rotate the circuit layout pattern."
            MsgBox(message, MsgBoxStyle.OkOnly, caption)
        End If
    End Sub

    Public Overrides ReadOnly Property LargeImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property SmallImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Refresh Auto Circuits"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText() As String
        Get
            Return "Refresh the automatic circuits in the selected rooms"
        End Get
    End Property
End Class
