''' <summary>
''' Starts an interactive drawing operation that connects the selected room's circuit entry toward a
''' manifold. GetSelectedCircuitEntry returns an entry only when a document is open and exactly one
''' layout area is selected and that area has an entry. CanExecute uses the same test, and Execute
''' shows an information message when the test fails.
''' </summary>
Public Class ConnectToManifoldCommand
    Inherits Belderio.CAD.Application.CommandBase

    Public Overrides Sub Execute()
        Dim circuitEntry As CAD.Document.CircuitEntry = GetSelectedCircuitEntry()
        If circuitEntry IsNot Nothing Then
            ' The operation is given twice the entry's circuit count (3 circuits give 6), along
            ' with the entry spacing and the midpoint of the entry's vector.
            CAD.Application.App.AW.MainForm.StartDrawingOperation(New DrawCircuitGroupOperation(circuitEntry.NumCircuits * 2, circuitEntry.EntrySpacing, circuitEntry.Vector.GetMidPoint, False))
        Else
            MsgBox("You must first select a room with a circuit entry before using the Connect To Manifold tool.", MsgBoxStyle.Information, "Connect To Manifold")
        End If
    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return GetSelectedCircuitEntry() IsNot Nothing
    End Function

    Private Function GetSelectedCircuitEntry() As CAD.Document.CircuitEntry
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            Dim ents As CAD.Document.EntityCollection = EditorFunctions.GetSelectedAreas()
            ' Zero selected areas or more than one both produce Nothing.
            If ents.Count = 1 Then
                Dim area As CAD.Document.ICircuitLayoutArea = ents(0)
                If area.CircuitEntry IsNot Nothing Then
                    Return area.CircuitEntry
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Connect To Manifold"
        End Get
    End Property

End Class
