''' <summary>
''' Takes the leaders off the circuits of the selected areas (or of the given entry's room): each
''' circuit loses its run to the manifold and its manifold, in one undo step.
''' </summary>
Public Class DeleteLeadersCommand
    Inherits CircuitEntryCommandBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal circuitEntry As CAD.Document.CircuitEntry)
        MyBase.New(circuitEntry)
    End Sub

    ''' <summary>Areas without a circuit entry are skipped; with nothing selected a message is shown.</summary>
    Public Overrides Sub Execute()
        Dim areas As CAD.Document.EntityCollection = GetSelectedAreas()
        If areas.Count = 0 Then
            MsgBox("Please select an automatic circuit or room before attempting to delete the leaders.", MsgBoxStyle.OkOnly, "No Circuit or Room Selected!")
            Exit Sub
        End If
        CAD.Application.App.AW.BeginTransaction("Delete Leaders")
        For Each area As CAD.Document.ICircuitLayoutArea In areas
            If area.CircuitEntry IsNot Nothing Then area.CircuitEntry.DeleteLeaders()
        Next
        CAD.Application.App.AW.CommitTransaction()
        If CAD.Application.App.AW.CurrentView IsNot Nothing Then CAD.Application.App.AW.CurrentView.RefreshView()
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
            Return "Delete Leaders"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText() As String
        Get
            Return "Delete the leaders of the circuits in the selected rooms"
        End Get
    End Property
End Class
