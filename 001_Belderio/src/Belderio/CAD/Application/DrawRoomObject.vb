Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Draws a room object (an area inside a room) as a polygon snapping to the walls and to the
    ''' other room objects, and adds it to the current floorplan in one undo step.
    ''' </summary>
    Public Class DrawRoomObject
        Inherits DrawPolygon

        Public Overrides ReadOnly Property OperationText As String
            Get
                Return "Draw Room Object"
            End Get
        End Property

        Protected Overrides Sub SetupSnap()
            MyBase.SetupSnap()
            Dim floorplan = App.AW.CurrentDocument?.CurrentFloorplan
            If floorplan Is Nothing Then Exit Sub
            For Each wall In floorplan.Walls
                m_SnapData.SnapVectors.Add(wall.Vector)
                m_SnapData.SnapPoints.SafeAdd(wall.Vector.Point1)
                m_SnapData.SnapPoints.SafeAdd(wall.Vector.Point2)
            Next
            m_SnapData.SnapPoints.AddPoints(m_DefinedPoints)
            m_SnapData.ApparentVectors.Add(m_DefinedPoints.SequentialVectorization())
        End Sub

        ''' <summary>Adds the polygon drawn as a room object.</summary>
        Protected Overrides Sub Finish()
            Dim polygon = DefinedPolygon
            If polygon Is Nothing OrElse polygon.Points.Count < 3 OrElse polygon.Area <= 0 Then Exit Sub
            App.AW.BeginTransaction(OperationText)
            Dim roomObject As New RoomObject
            roomObject.Polygon = polygon
            App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(roomObject)
            App.AW.CommitTransaction()
        End Sub
    End Class

End Namespace
