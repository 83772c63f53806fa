Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry

''' <summary>
''' Puts a jog (a step) into an edge of a circuit area: the first point, on the edge, is where the
''' step is; the second sets how far, and to which side, the rest of the edge moves. The outline
''' A..P..B becomes A, P, P', B' with P' and B' moved square to the edge by that distance.
''' </summary>
Public Class InsertCircuitAreaJogOperation
    Inherits PickTwoPointOperation

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Insert Jog"
        End Get
    End Property

    Public Overrides Sub Start()
        MyBase.Start()
        RaiseEventInstruction("Pick the point on a circuit area edge where the jog goes.")
    End Sub

    Protected Overrides Sub SetupSnap()
        Dim floorplan = App.AW.CurrentDocument?.CurrentFloorplan
        If floorplan Is Nothing Then Exit Sub
        For Each area As CircuitArea In floorplan.Entities.EntitiesByType(GetType(CircuitArea))
            If area.Polygon Is Nothing Then Continue For
            m_SnapData.SnapVectors.Add(area.Polygon.EdgeVectors)
            m_SnapData.SnapPoints.AddPoints(area.Polygon.Points)
        Next
    End Sub

    ''' <summary>The first point must lie on an edge of a circuit area.</summary>
    Protected Overrides Function ValidatePoint(ByVal point As PointG) As Boolean
        If SelectedPoints.Count > 0 Then Return True
        Return FindEdge(point) IsNot Nothing
    End Function

    Public Overrides Sub OnPointAdded(ByVal point As PointG)
        If SelectedPoints.Count = 1 Then RaiseEventInstruction("Pick how far the rest of the edge steps out.")
    End Sub

    Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal snap As SnapResult) As DragObjectsCollection
        Dim result As New DragObjectsCollection
        If SelectedPoints.Count = 0 OrElse point Is Nothing Then Return result
        Dim found = FindEdge(SelectedPoints(0))
        If found Is Nothing Then Return result
        Dim outline = JoggedOutline(found.Item1, found.Item2, SelectedPoints(0), point)
        If outline IsNot Nothing Then result.AddVectors(outline.EdgeVectors, 2, Color.OrangeRed)
        Return result
    End Function

    Protected Overrides Sub Finish()
        If SelectedPoints.Count < 2 Then Exit Sub
        Dim found = FindEdge(SelectedPoints(0))
        If found Is Nothing Then Exit Sub
        Dim outline = JoggedOutline(found.Item1, found.Item2, SelectedPoints(0), SelectedPoints(1))
        If outline Is Nothing Then Exit Sub
        App.AW.BeginTransaction("Insert Jog")
        found.Item1.OpenForWrite()
        found.Item1.Polygon = outline
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>The circuit area with an edge through point, and that edge's index (its first corner), or Nothing.</summary>
    Private Shared Function FindEdge(ByVal point As PointG) As Tuple(Of CircuitArea, Integer)
        Dim floorplan = App.AW.CurrentDocument?.CurrentFloorplan
        If floorplan Is Nothing OrElse point Is Nothing Then Return Nothing
        For Each area As CircuitArea In floorplan.Entities.EntitiesByType(GetType(CircuitArea))
            If area.Polygon Is Nothing Then Continue For
            Dim edges = area.Polygon.EdgeVectors
            For i = 0 To edges.Count - 1
                If edges(i).IsPointOnVector(point) AndAlso Not point.IsEqualTo(edges(i).Point1) AndAlso Not point.IsEqualTo(edges(i).Point2) Then Return Tuple.Create(area, i)
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The area's outline with a jog at point on edge index: the part of the edge after point and
    ''' its end corner move square to the edge to the side of, and as far as, the second point.
    ''' Nothing when the second point lies on the edge's line (no step).
    ''' </summary>
    Public Shared Function JoggedOutline(ByVal area As CircuitArea, ByVal index As Integer, ByVal point As PointG, ByVal offsetPoint As PointG) As Polygon
        Dim pts As New List(Of PointG)(area.Polygon.Points)
        If pts.Count > 1 AndAlso pts(0).IsEqualTo(pts(pts.Count - 1)) Then pts.RemoveAt(pts.Count - 1)
        Dim a = pts(index), b = pts((index + 1) Mod pts.Count)
        Dim len = a.DistancePointToPoint(b)
        If len <= PointG.Tolerance Then Return Nothing
        Dim nx = -(b.Y - a.Y) / len, ny = (b.X - a.X) / len
        Dim offset = (offsetPoint.X - point.X) * nx + (offsetPoint.Y - point.Y) * ny
        If Math.Abs(offset) <= PointG.Tolerance Then Return Nothing
        Dim jog As New PointG(point.X + offset * nx, point.Y + offset * ny)
        Dim movedEnd As New PointG(b.X + offset * nx, b.Y + offset * ny)
        Dim result As New List(Of PointG)
        For i = 0 To pts.Count - 1
            If i = (index + 1) Mod pts.Count Then
                result.Add(movedEnd)
            Else
                result.Add(pts(i).Clone())
            End If
            If i = index Then
                result.Add(point.Clone())
                result.Add(jog)
            End If
        Next
        Return New Polygon(result)
    End Function

End Class
