Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application.Snap

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Moves a room by two picked points: the base point and where it goes. The room's outline
    ''' follows the pointer after the base point; the move is one undo step and nothing is
    ''' recorded when the points are the same.
    ''' </summary>
    Public Class MoveCopyRoomOperation
        Inherits PickTwoPointOperation

#Region "Fields"
        Private ReadOnly m_Room As Room
#End Region

        ''' <summary>An operation moving room.</summary>
        Public Sub New(ByVal room As Room)
            m_Room = room
        End Sub

        Public Overrides ReadOnly Property OperationText As String
            Get
                Return "Move Room"
            End Get
        End Property

        Protected Overrides Sub SetupSnap()
            If m_Room?.Polygon Is Nothing Then Exit Sub
            m_SnapData.SnapPoints.AddPoints(m_Room.Polygon.Points)
        End Sub

        ''' <summary>The room's outline moved from the base point to the pointer.</summary>
        Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal snap As SnapResult) As DragObjectsCollection
            Dim result As New DragObjectsCollection
            If SelectedPoints.Count = 0 OrElse m_Room?.Polygon Is Nothing Then Return result
            Dim outline As New Polyline(m_Room.Polygon.Points.Select(Function(p) p.Clone()))
            outline.Points.Add(outline.Points(0).Clone())
            Dim drag As New DragPolyline(outline)
            drag.Translate(point.X - SelectedPoints(0).X, point.Y - SelectedPoints(0).Y)
            result.Add(drag)
            result.Add(New DragVector(New Vector(SelectedPoints(0).Clone(), point.Clone()), Color.Black, 1))
            Return result
        End Function

        ''' <summary>
        ''' Moves the room with its walls (and their windows and doors) and its label by the vector
        ''' between the two points, in one undo step. A wall the room shares stays with the room on
        ''' its other side and the moved room takes a copy of it; the floorplan then gives the moved
        ''' room's edges their walls where it meets other rooms.
        ''' </summary>
        Protected Overrides Sub Finish()
            Dim dx = SelectedPoints(1).X - SelectedPoints(0).X
            Dim dy = SelectedPoints(1).Y - SelectedPoints(0).Y
            If m_Room Is Nothing OrElse (dx = 0 AndAlso dy = 0) Then Exit Sub
            Dim floorplan = m_Room.Floorplan
            Dim walls = m_Room.Walls
            App.AW.BeginTransaction(OperationText)
            Using m As New Drawing2D.Matrix(1, 0, 0, 1, CSng(dx), CSng(dy))
                For Each wall In walls
                    If wall.LeftRoom IsNot Nothing AndAlso wall.RightRoom IsNot Nothing Then
                        Dim copy = DirectCast(wall.Clone(), Wall)
                        copy.Vector = New Vector(wall.Vector.Point1.Clone(), wall.Vector.Point2.Clone())
                        copy.Transform(m)
                        floorplan.AddWall(copy)
                    Else
                        For Each opening In wall.WallOpenings
                            opening.OpenForWrite()
                            opening.Transform(m)
                        Next
                        wall.OpenForWrite()
                        wall.Transform(m)
                    End If
                Next
                m_Room.OpenForWrite()
                m_Room.Document?.UndoManager.PushObjectToUndoStack(m_Room.Label)
                m_Room.Transform(m)
            End Using
            floorplan?.Update()
            App.AW.CommitTransaction()
            ' The selected room's editor shows its handles where the room now is.
            App.AW.CurrentDrawingViewport?.StartEntityEditor(EntitySelection.CreateEditor(App.AW.SelectedEntities))
        End Sub
    End Class

End Namespace
