' Stores a user-drawn closed outline in the current floorplan as a circuit-reserve room object,
' inside one transaction.
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application

Public Class DrawCircuitReserveOperation

    Inherits DrawRoomObject

    Protected Overrides Sub Finish()
        Dim p = Me.DefinedPolygon
        ' Outlines with zero area or fewer than three points add nothing and open no transaction.
        If p IsNot Nothing AndAlso p.Area > 0 And p.Points.Count > 2 Then
            App.AW.BeginTransaction("Draw Circuit Reserve")
            p.RemoveCollinearPoints()
            Dim reserve As New RoomObject
            reserve.ObjectType = RoomObjectType.CircuitReserve
            reserve.Polygon = p
            App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.Entities.Add(reserve)
            App.AW.CommitTransaction()
        End If
    End Sub

End Class
