' Turns a user-drawn closed outline into a Room named "New Room Area" whose boundary is built from
' the outline's edge vectors, adding it to the current floorplan in one transaction; snapping and
' auto-complete come unchanged from DrawPolygon.
Option Strict On
Option Explicit On

Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Application

Friend Class DrawRoomOperation

    Inherits DrawPolygon

    Protected Overrides Sub InitAutoCompleteVectors()
        MyBase.InitAutoCompleteVectors()
    End Sub

    Protected Overrides Sub SetupSnap()
        MyBase.SetupSnap()
    End Sub

    Protected Overrides Sub Finish()
        Dim p = DefinedPolygon
        If p IsNot Nothing AndAlso p.Area > 0 AndAlso p.Points.Count > 2 Then
            App.AW.BeginTransaction("Draw Room Object")
            p.RemoveCollinearPoints()
            Dim r As New Room
            r.Name = "New Room Area"
            Dim rb As New RoomBoundary(p.EdgeVectors)
            r.RoomBoundary = rb
            App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(r)
            ' The floorplan is updated before the commit, so the update is part of the same
            ' transaction as the new room.
            App.AW.CurrentDocument.CurrentFloorplan.Update()
            App.AW.CommitTransaction()
        End If
    End Sub


End Class
