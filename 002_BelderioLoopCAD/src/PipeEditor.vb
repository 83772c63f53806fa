Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

''' <summary>
''' Edits a pipe: a handle on each point of its path. Dragging a handle moves that point, dragging
''' the pipe moves all of it; both snap to the points and runs of the floor plan's other pipes
''' (editors of special pipes add their own snap points in SetupSnap). The edit is drawn while
''' dragging and written into the pipe in one undo step.
''' </summary>
Public Class PipeEditor
    Inherits EntityEditor

#Region "Fields"
    Private ReadOnly m_Entity As Pipe
    Private m_EditPath As PathBase
    ''' <summary>What the pipe snaps to; filled by SetupSnap.</summary>
    Protected m_SnapData As SnapData
#End Region

    ''' <summary>An editor of pipe.</summary>
    Public Sub New(pipe As Pipe)
        m_Entity = pipe
    End Sub

    ''' <summary>The path as edited so far: the pipe's own until a drag starts.</summary>
    Protected ReadOnly Property EditPath As PathBase
        Get
            If m_EditPath Is Nothing Then Return m_Entity.Path
            Return m_EditPath
        End Get
    End Property

#Region "Snap"
    ''' <summary>Fills m_SnapData with the points and runs of the floor plan's other pipes.</summary>
    Protected Overridable Sub SetupSnap()
        m_SnapData = New SnapData
        Dim floorplan = m_Entity.Floorplan
        If floorplan Is Nothing Then Return
        For Each other As Pipe In floorplan.Entities.EntitiesByType(Of Pipe)()
            If other Is m_Entity OrElse other.Path Is Nothing Then Continue For
            m_SnapData.SnapPoints.AddPoints(other.Path.ControlPoints)
            m_SnapData.SnapVectors.Add(other.Path.Tesselate().SequentialVectorization())
        Next
    End Sub

    ''' <summary>The snap data made by SetupSnap (made on first use).</summary>
    Protected Overrides Function GetSnapData() As SnapData
        If m_SnapData Is Nothing Then SetupSnap()
        Return m_SnapData
    End Function
#End Region

#Region "Handles and drag"
    ''' <summary>One handle on each point of the path, its ID the point's index.</summary>
    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Dim result As New EditorThingCollection
            Dim path = EditPath
            If path Is Nothing Then Return result
            For i As Integer = 0 To path.ControlPoints.Count - 1
                result.Add(New GripPoint(path.ControlPoints(i), i.ToString(), m_Entity))
            Next
            Return result
        End Get
    End Property

    ''' <summary>Starts the drag on a copy of the path, with the snap data made afresh.</summary>
    Public Overrides Sub StartDrag(startpoint As PointG)
        If m_Entity.Path IsNot Nothing Then m_EditPath = m_Entity.Path.Clone()
        SetupSnap()
        MyBase.StartDrag(startpoint)
    End Sub

    ''' <summary>Moves the dragged point of the copy to newPoint, or to where it snapped.</summary>
    Public Overrides Sub MoveGripPoint(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG, snapResult As SnapResult)
        If m_EditPath Is Nothing OrElse gripPoint Is Nothing Then Return
        Dim index As Integer
        If Not Integer.TryParse(gripPoint.ID, index) OrElse index < 0 OrElse index >= m_EditPath.ControlPoints.Count Then Return
        Dim target As PointG = newPoint
        If snapResult IsNot Nothing AndAlso snapResult.IsSnapped AndAlso snapResult.SnappedLocation IsNot Nothing Then target = snapResult.SnappedLocation
        Dim moved = m_EditPath.ControlPoints(index)
        moved.X = target.X
        moved.Y = target.Y
    End Sub

    ''' <summary>The copy is the pipe's path moved by the deltas.</summary>
    Public Overrides Sub Translate(deltaX As Double, deltaY As Double, deltaZ As Double, snapResult As SnapResult)
        If m_Entity.Path Is Nothing Then Return
        m_EditPath = m_Entity.Path.Clone()
        For Each p In m_EditPath.ControlPoints
            p.Translate(deltaX, deltaY, deltaZ)
        Next
    End Sub

    ''' <summary>A path of two or more distinct points.</summary>
    Public Overrides ReadOnly Property IsEditValid As Boolean
        Get
            Return m_EditPath IsNot Nothing AndAlso m_EditPath.ControlPoints.Count > 1 AndAlso m_EditPath.ApproximateLength > 0
        End Get
    End Property

    ''' <summary>Writes the edited path into the pipe in one undo step.</summary>
    Public Overrides Sub Apply()
        If m_EditPath Is Nothing Then Return
        App.AW.BeginTransaction("Edit Pipe")
        m_Entity.OpenForWrite()
        m_Entity.Path = m_EditPath
        App.AW.CommitTransaction()
        m_EditPath = Nothing
    End Sub

    ''' <summary>Deletes the pipe.</summary>
    Public Overrides Sub Delete()
        m_Entity.Delete()
    End Sub
#End Region

#Region "Drawing"
    ''' <summary>The edited path (while dragging) under the handles.</summary>
    Public Overrides Sub Render(renderer As ViewRenderer)
        If m_EditPath IsNot Nothing Then
            renderer.SetPen(Color.Yellow, 2)
            renderer.DrawPolyline(m_EditPath.Tesselate())
        End If
        MyBase.Render(renderer)
    End Sub
#End Region

End Class
