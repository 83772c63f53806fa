' Shows the quick design areas of all the document's floorplans as one sortable list of
' RadiantAreaView rows, and carries list edits back into the document. A new row gets a fresh ID
' and joins the current floorplan's entities in an "Add Room" transaction. A removed row's entity
' leaves its own floorplan in a "Delete Room" transaction.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Heatloss

Public Class QuickDesignAreaCollectionCombined
    Inherits Library.SortedBindingList(Of RadiantAreaView)

    Private m_document As CADDocument

Public Sub New(ByVal document As CADDocument)
    m_document = document

    ' Rows are added in floorplan order, then in each floorplan's area order.
    For Each fp As FloorplanDrawing In m_document.Floorplans
        For Each al As QuickDesignArea In fp.QuickDesignAreas
            Dim av As New RadiantAreaView(al)
            Me.Add(av)
        Next
    Next

End Sub

    Protected Overrides Function AddNewCore() As Object
        MyBase.SortingSuspend()

        Dim av As RadiantAreaView = MyBase.AddNewCore()

        av.Name = "New Room"

        'Create room ID;
        av.SourceObject.ID = Guid.NewGuid

        ' Falls back to the first floorplan so that a new room always has a floorplan to join.
        If m_document.CurrentFloorplan Is Nothing Then
            m_document.CurrentFloorplan = m_document.Floorplans(0)
        End If

        If av IsNot Nothing AndAlso av.SourceObject.Floorplan Is Nothing AndAlso Not m_document.CurrentFloorplan.DataEntities.Contains(av.SourceObject) Then
            App.AW.BeginTransaction("Add Room")
            m_document.CurrentFloorplan.DataEntities.Add(av.SourceObject)
            App.AW.CommitTransaction()
        End If

        Return av
    End Function


    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
    End Sub

    Protected Overrides Sub OnAddingNew(e As System.ComponentModel.AddingNewEventArgs)
        MyBase.SortingSuspend()

        MyBase.OnAddingNew(e)
    End Sub


    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        Dim av As RadiantAreaView = Me.Items(index)
        MyBase.RemoveItem(index)

        ' The entity is removed from the floorplan it belongs to, which need not be the current
        ' one.
        If av.SourceObject.Floorplan.DataEntities.Contains(av.SourceObject) Then
            m_document.BeginTransaction("Delete Room", "")
            av.SourceObject.Floorplan.DataEntities.Remove(av.SourceObject)
            m_document.CommitTransaction()
        End If
    End Sub
End Class
