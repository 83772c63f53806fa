Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Draws a circuit area: an outline circuits are laid out in apart from a room's. Corners snap to
''' walls, room outlines and the other circuit areas.
''' </summary>
Public Class DrawCircuitAreaOperation
    Inherits DrawRoomObject

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Draw Circuit Area"
        End Get
    End Property

    Protected Overrides Sub SetupSnap()
        MyBase.SetupSnap()
        Dim floorplan = App.AW.CurrentDocument?.CurrentFloorplan
        If floorplan Is Nothing Then Exit Sub
        For Each area As ICircuitLayoutArea In floorplan.CircuitLayoutAreas
            If area.Polygon Is Nothing Then Continue For
            m_SnapData.SnapVectors.Add(area.Polygon.EdgeVectors)
            m_SnapData.SnapPoints.AddPoints(area.Polygon.Points)
        Next
    End Sub

    ''' <summary>Adds the outline drawn as a new circuit area (outlines of no area are left out).</summary>
    Protected Overrides Sub Finish()
        Dim polygon = DefinedPolygon
        If polygon Is Nothing OrElse polygon.Points.Count < 3 OrElse polygon.Area <= 0 Then Exit Sub
        App.AW.BeginTransaction(OperationText)
        polygon.RemoveCollinearPoints()
        App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(New CircuitArea(polygon))
        App.AW.CommitTransaction()
    End Sub

End Class
