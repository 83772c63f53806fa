Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

''' <summary>
''' Edits one snow melt edge: a handle on each end and one in the middle. Dragging an end moves that
''' corner, dragging the middle moves the whole edge; the other snow melt edges and snow melt area
''' outlines that had a corner on a moved point follow it, so outlines stay closed. The edit is
''' written in one undo step.
''' </summary>
Public Class EdgeEditor
    Inherits EntityEditor

#Region "Fields"
    Private ReadOnly m_Edge As EdgeBase
    Private m_Edited As Vector
#End Region

    ''' <summary>An editor of edge (the grip owner of a snow melt area's editor).</summary>
    Public Sub New(ByVal edge As Object)
        m_Edge = DirectCast(edge, EdgeBase)
        m_Edited = m_Edge.Vector.Clone()
    End Sub

    ''' <summary>The edge's line as edited so far.</summary>
    Public ReadOnly Property EditedVector As Vector
        Get
            Return m_Edited
        End Get
    End Property

    ''' <summary>"P1" and "P2" at the ends, "M" in the middle.</summary>
    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Dim result As New EditorThingCollection
            result.Add(New GripPoint(m_Edited.Point1, "P1", m_Edge))
            result.Add(New GripPoint(m_Edited.Point2, "P2", m_Edge))
            result.Add(New GripPoint(m_Edited.GetMidPoint, "M", m_Edge))
            Return result
        End Get
    End Property

    Public Overrides Sub StartDrag(ByVal startpoint As PointG)
        m_Edited = m_Edge.Vector.Clone()
        MyBase.StartDrag(startpoint)
    End Sub

    ''' <summary>The ends and lines of the other snow melt edges.</summary>
    Protected Overrides Function GetSnapData() As SnapData
        Dim data As New SnapData
        If m_Edge.Floorplan Is Nothing Then Return data
        For Each e As EdgeBase In m_Edge.Floorplan.SnowMeltEdges
            If e Is m_Edge Then Continue For
            data.SnapPoints.SafeAdd(e.Vector.Point1)
            data.SnapPoints.SafeAdd(e.Vector.Point2)
            data.SnapVectors.Add(e.Vector)
        Next
        Return data
    End Function

    ''' <summary>Moves the dragged end to newPoint (or where it snapped); the middle handle moves the whole edge.</summary>
    Public Overrides Sub MoveGripPoint(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG, ByVal snapResult As SnapResult)
        Dim target = newPoint
        If snapResult IsNot Nothing AndAlso snapResult.IsSnapped AndAlso snapResult.SnappedLocation IsNot Nothing Then target = snapResult.SnappedLocation
        Dim v = m_Edge.Vector
        Select Case gripPoint.ID
            Case "P1"
                m_Edited = New Vector(target.Clone(), v.Point2.Clone())
            Case "P2"
                m_Edited = New Vector(v.Point1.Clone(), target.Clone())
            Case Else
                Translate(target.X - startPoint.X, target.Y - startPoint.Y, 0, Nothing)
        End Select
    End Sub

    Public Overrides Sub Translate(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal snapResult As SnapResult)
        Dim v = m_Edge.Vector
        m_Edited = New Vector(v.X1 + deltaX, v.Y1 + deltaY, v.X2 + deltaX, v.Y2 + deltaY)
    End Sub

    ''' <summary>An edge of some length.</summary>
    Public Overrides ReadOnly Property IsEditValid As Boolean
        Get
            Return m_Edited IsNot Nothing AndAlso m_Edited.Length > PointG.Tolerance
        End Get
    End Property

    ''' <summary>Writes the moved edge, and moves the corners of the other edges and area outlines that were on its old ends.</summary>
    Public Overrides Sub Apply()
        Dim old = m_Edge.Vector
        If old.Point1.IsEqualTo(m_Edited.Point1) AndAlso old.Point2.IsEqualTo(m_Edited.Point2) Then Exit Sub
        App.AW.BeginTransaction("Edit Edge")
        Dim moves As New List(Of KeyValuePair(Of PointG, PointG)) From {
            New KeyValuePair(Of PointG, PointG)(old.Point1.Clone(), m_Edited.Point1),
            New KeyValuePair(Of PointG, PointG)(old.Point2.Clone(), m_Edited.Point2)}
        If m_Edge.Floorplan IsNot Nothing Then
            For Each e As EdgeBase In m_Edge.Floorplan.SnowMeltEdges
                If e Is m_Edge Then Continue For
                Dim p1 = MovedTo(e.Vector.Point1, moves), p2 = MovedTo(e.Vector.Point2, moves)
                If p1 Is Nothing AndAlso p2 Is Nothing Then Continue For
                e.OpenForWrite()
                e.Vector = New Vector(If(p1, e.Vector.Point1).Clone(), If(p2, e.Vector.Point2).Clone())
            Next
            For Each a As SnowMeltArea In m_Edge.Floorplan.SnowMeltAreas
                If a.Polygon Is Nothing Then Continue For
                Dim changed = False
                Dim pts As New PointCollection
                For Each p In a.Polygon.Points
                    Dim q = MovedTo(p, moves)
                    changed = changed OrElse q IsNot Nothing
                    pts.Add(If(q, p).Clone())
                Next
                If Not changed Then Continue For
                a.OpenForWrite()
                a.Polygon = New Polygon(pts)
            Next
        End If
        m_Edge.OpenForWrite()
        m_Edge.Vector = m_Edited.Clone()
        If m_Edge.Floorplan IsNot Nothing Then m_Edge.Floorplan.Update()
        App.AW.CommitTransaction()
    End Sub

    Public Overrides Sub Delete()
        m_Edge.Delete()
    End Sub

    ''' <summary>The edited line over the handles.</summary>
    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Dim result As New DragObjectsCollection
        result.AddVector(m_Edited, 2, Color.Blue)
        Return result
    End Function

    ' Where p moves to: the new place of the moved point it lies on, or Nothing.
    Private Shared Function MovedTo(ByVal p As PointG, ByVal moves As List(Of KeyValuePair(Of PointG, PointG))) As PointG
        For Each m In moves
            If p.DistancePointToPoint(m.Key) <= PointG.Tolerance Then Return m.Value
        Next
        Return Nothing
    End Function

End Class
