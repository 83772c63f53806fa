' Copies or moves a room by passing it unchanged to MoveCopyRoomOperation.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities

Public Class CopyMoveLoopCADRoomOperation : Inherits MoveCopyRoomOperation

    Public Sub New(ByVal room As Room)
        MyBase.New(room)
    End Sub

End Class
