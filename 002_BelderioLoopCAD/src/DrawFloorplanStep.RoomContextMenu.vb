' Extends the floorplan step's context menu so that its base entries come first and a room entry
' may follow them.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Partial Public Class DrawFloorplanStep

    ''' <summary>A room selected alone is moved through the add-on's room operation.</summary>
    Protected Overrides Sub BeforeShowContext(selectedItem As EntityCollection, items As MenuItemCollection)
        MyBase.BeforeShowContext(selectedItem, items)
        ' A missing, empty, multiple or non-room selection keeps only the base entries.
        If selectedItem Is Nothing OrElse selectedItem.Count <> 1 OrElse Not TypeOf selectedItem(0) Is Room Then Exit Sub
        items.Add(New StartOperationCommand(New CopyMoveLoopCADRoomOperation(CType(selectedItem(0), Room)), "Move Room"))
    End Sub

End Class
