Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application.Snap

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Puts a jog (a bump out) into a wall: the first point, on the wall, is where the step is; the
    ''' second sets how far, and to which side, the rest of the wall moves. Wall A..B becomes A..P,
    ''' P..P' and P'..B', with P' and B' moved square to the wall by that distance; the walls that
    ''' met the wall at B now meet it at B'.
    ''' </summary>
    Public Class InsertWallJogOperation
        Inherits PickTwoPointOperation

        Public Overrides ReadOnly Property OperationText As String
            Get
                Return "Insert Bump Out"
            End Get
        End Property

        Public Overrides Sub Start()
            MyBase.Start()
            RaiseEventInstruction("Pick the point on a wall where the bump out starts.")
        End Sub

        Protected Overrides Sub SetupSnap()
            Dim floorplan = App.AW.CurrentDocument?.CurrentFloorplan
            If floorplan Is Nothing Then Exit Sub
            For Each w In floorplan.Walls
                m_SnapData.SnapVectors.Add(w.Vector)
                m_SnapData.SnapPoints.SafeAdd(w.Vector.Point1)
                m_SnapData.SnapPoints.SafeAdd(w.Vector.Point2)
            Next
        End Sub

        ''' <summary>The first point must lie on a wall, between its ends.</summary>
        Protected Overrides Function ValidatePoint(ByVal point As PointG) As Boolean
            If SelectedPoints.Count > 0 Then Return True
            Return FindWall(point) IsNot Nothing
        End Function

        Public Overrides Sub OnPointAdded(ByVal point As PointG)
            If SelectedPoints.Count = 1 Then RaiseEventInstruction("Pick how far the rest of the wall steps out.")
        End Sub

        Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal snap As SnapResult) As DragObjectsCollection
            Dim result As New DragObjectsCollection
            If SelectedPoints.Count = 0 OrElse point Is Nothing Then Return result
            Dim w = FindWall(SelectedPoints(0))
            If w Is Nothing Then Return result
            Dim pts = JogPoints(w.Vector, SelectedPoints(0), point)
            If pts IsNot Nothing Then
                result.AddVectors({New Vector(w.Vector.Point1, pts(0)), New Vector(pts(0), pts(1)), New Vector(pts(1), pts(2))}, 2, Color.OrangeRed)
            End If
            Return result
        End Function

        Protected Overrides Sub Finish()
            If SelectedPoints.Count < 2 Then Exit Sub
            Dim floorplan = App.AW.CurrentDocument?.CurrentFloorplan
            Dim w = FindWall(SelectedPoints(0))
            If floorplan Is Nothing OrElse w Is Nothing Then Exit Sub
            Dim pts = JogPoints(w.Vector, SelectedPoints(0), SelectedPoints(1))
            If pts Is Nothing Then Exit Sub
            Dim oldEnd = w.Vector.Point2
            App.AW.BeginTransaction(OperationText)
            ' the walls that met this one at its far end follow it
            For Each other In floorplan.Walls.ToList()
                If other Is w Then Continue For
                If other.Vector.Point1.IsEqualTo(oldEnd) Then
                    other.OpenForWrite()
                    other.Vector = New Vector(pts(2).Clone(), other.Vector.Point2)
                ElseIf other.Vector.Point2.IsEqualTo(oldEnd) Then
                    other.OpenForWrite()
                    other.Vector = New Vector(other.Vector.Point1, pts(2).Clone())
                End If
            Next
            w.OpenForWrite()
            w.Vector = New Vector(w.Vector.Point1, pts(0))
            floorplan.AddWall(pts(0).Clone(), pts(1))
            floorplan.AddWall(pts(1).Clone(), pts(2))
            App.AW.CommitTransaction()
        End Sub

        ''' <summary>The wall with point on it between its ends, or Nothing.</summary>
        Private Shared Function FindWall(ByVal point As PointG) As Wall
            Dim floorplan = App.AW.CurrentDocument?.CurrentFloorplan
            If floorplan Is Nothing OrElse point Is Nothing Then Return Nothing
            Return floorplan.Walls.FirstOrDefault(Function(w) w.Vector IsNot Nothing AndAlso w.Vector.IsPointOnVector(point) AndAlso
                                                       Not point.IsEqualTo(w.Vector.Point1) AndAlso Not point.IsEqualTo(w.Vector.Point2))
        End Function

        ''' <summary>
        ''' The jog's points P, P' and B' for the wall vector, the point P on it and the offset
        ''' point: P' and B' are P and the wall's end moved square to the wall as far as the offset
        ''' point lies from it. Nothing when the offset point lies on the wall's line.
        ''' </summary>
        Public Shared Function JogPoints(ByVal wallVector As Vector, ByVal point As PointG, ByVal offsetPoint As PointG) As PointG()
            Dim a = wallVector.Point1, b = wallVector.Point2
            Dim len = a.DistancePointToPoint(b)
            If len <= PointG.Tolerance Then Return Nothing
            Dim nx = -(b.Y - a.Y) / len, ny = (b.X - a.X) / len
            Dim offset = (offsetPoint.X - point.X) * nx + (offsetPoint.Y - point.Y) * ny
            If Math.Abs(offset) <= PointG.Tolerance Then Return Nothing
            Return {point.Clone(), New PointG(point.X + offset * nx, point.Y + offset * ny), New PointG(b.X + offset * nx, b.Y + offset * ny)}
        End Function

    End Class

End Namespace
