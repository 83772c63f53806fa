Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

''' <summary>
''' Splits a pipe of one system in two at a clicked point and puts a pipe node there, where a
''' branch can later be drawn from. The pointer snaps onto the pipes of that system; the split
''' is one undo step. InsertPipeBreakOperation puts a coupler there instead.
''' </summary>
Public Class InsertPipeNodeOperation
    Inherits PickSinglePointOperation

#Region "Fields"
    ''' <summary>How near (world units) a click must be to a pipe's run.</summary>
    Public Const PickTolerance As Double = 2.0
    Private ReadOnly m_Domain As ConnectorSystemDomain
#End Region

    ''' <summary>An operation that splits pipes of the given system.</summary>
    Public Sub New(ByVal domain As ConnectorSystemDomain)
        m_Domain = domain
    End Sub

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Insert Node"
        End Get
    End Property

    ''' <summary>True makes the node a user-placed coupler (a coupling fitting is chosen for it).</summary>
    Protected Overridable ReadOnly Property IsCoupler As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub Start()
        MyBase.Start()
        RaiseEventInstruction("Click on a pipe where it is to be split.")
    End Sub

    ''' <summary>The runs and points of the pipes of the system.</summary>
    Protected Overrides Sub SetupSnap()
        For Each p In SystemPipes()
            Dim run = p.Path.Tesselate()
            m_SnapData.SnapPoints.AddPoints(run.Points)
            m_SnapData.SnapVectors.Add(run.SequentialVectorization())
        Next
    End Sub

    ''' <summary>Only a point inside a pipe's run (not at its ends) is taken.</summary>
    Protected Overrides Function ValidatePoint(ByVal point As PointG) As Boolean
        Return PipeAt(point) IsNot Nothing
    End Function

    ''' <summary>A small square at the pointer, blue over a pipe.</summary>
    Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal snap As SnapResult) As DragObjectsCollection
        Dim result As New DragObjectsCollection
        If point Is Nothing Then Return result
        Dim c = If(PipeAt(point) Is Nothing, Color.Gray, Color.Blue)
        result.AddVectors(point.SurroundingSquare(PickTolerance).EdgeVectors, 1, c)
        Return result
    End Function

    ''' <summary>Splits the pipe at the picked point and puts the node there, in one undo step.</summary>
    Protected Overrides Sub Finish()
        Dim pipe = PipeAt(SelectedPoint)
        If pipe Is Nothing Then Exit Sub
        App.AW.BeginTransaction(OperationText)
        SplitPipe(pipe, SelectedPoint, IsCoupler)
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Splits pipe at point (on its run): the pipe keeps its control points up to the point, a copy
    ''' of it (same tube, system and settings) takes the point and the rest, and a pipe node is put at
    ''' the point (user-added when coupler). The inline fittings past the point go to the copy. Returns
    ''' the copy, or Nothing when the point is at an end or off the pipe.
    ''' </summary>
    Public Shared Function SplitPipe(ByVal pipe As Pipe, ByVal point As PointG, ByVal coupler As Boolean) As Pipe
        Dim drawing = pipe.ParentDrawing
        Dim cps = pipe.Path.ControlPoints
        If drawing Is Nothing OrElse cps.Count < 2 Then Return Nothing
        If point.DistancePointToPoint(cps.FirstPoint) <= PointG.Tolerance OrElse point.DistancePointToPoint(cps.LastPoint) <= PointG.Tolerance Then Return Nothing

        ' The control point span the point lies nearest to.
        Dim span As Integer = -1, best As Double = Double.MaxValue
        For i As Integer = 0 To cps.Count - 2
            Dim d = New Vector(cps(i), cps(i + 1)).DistanceToPoint(point)
            If d < best Then
                best = d
                span = i
            End If
        Next
        If span < 0 OrElse best > PickTolerance Then Return Nothing

        Dim splitAt = point.Clone()
        splitAt.Z = cps(span).Z + (cps(span + 1).Z - cps(span).Z) * SpanFraction(cps(span), cps(span + 1), point)
        Dim firstPoints As New List(Of PointG), secondPoints As New List(Of PointG) From {splitAt.Clone()}
        For i As Integer = 0 To cps.Count - 1
            If i <= span Then firstPoints.Add(cps(i)) Else secondPoints.Add(cps(i))
        Next
        firstPoints.Add(splitAt)

        Dim splitDistance = pipe.Path.Tesselate().DistanceAlongLineToPoint(point)
        Dim second = DirectCast(pipe.Clone(), Pipe)
        second.Path = NewPathLike(pipe.Path, secondPoints)
        pipe.OpenForWrite()
        pipe.Path = NewPathLike(pipe.Path, firstPoints)

        ' Fittings past the split move to the second pipe, at their distance along it.
        second.InlineFittings.Clear()
        For Each f In pipe.InlineFittings.ToList()
            Dim d = drawing.ConvertToWorld(f.Position)
            If d > splitDistance Then
                pipe.InlineFittings.Remove(f)
                f.Position = drawing.ConvertFromWorld(d - splitDistance)
                second.InlineFittings.Add(f)
            End If
        Next

        drawing.Entities.Add(second)
        Dim node As New PipeNetworkNodeEntity(splitAt.Clone())
        node.IsUserAdded = coupler
        drawing.Entities.Add(node)
        Return second
    End Function

    ' A path of the same kind as path (straight runs or a curve) through points.
    Private Shared Function NewPathLike(ByVal path As PathBase, ByVal points As IEnumerable(Of PointG)) As PathBase
        If TypeOf path Is SplinePath Then Return New SplinePath(points)
        Return New PolylinePath(points)
    End Function

    ' How far along a to b (0 to 1) the point nearest p lies.
    Private Shared Function SpanFraction(ByVal a As PointG, ByVal b As PointG, ByVal p As PointG) As Double
        Dim l = a.DistancePointToPoint(b)
        If l <= 0 Then Return 0
        Return Math.Max(0, Math.Min(1, a.DistancePointToPoint(New Vector(a, b).ClosestPointOnVector(p)) / l))
    End Function

    ' The pipes of the system on the current floorplan.
    Private Function SystemPipes() As List(Of Pipe)
        If App.AW.CurrentDocument Is Nothing OrElse App.AW.CurrentDocument.CurrentFloorplan Is Nothing Then Return New List(Of Pipe)
        Return App.AW.CurrentDocument.CurrentFloorplan.Entities.OfType(Of Pipe)().Where(Function(p) p.Domain = m_Domain AndAlso p.Path IsNot Nothing AndAlso p.Path.ControlPoints.Count > 1).ToList()
    End Function

    ' The pipe of the system whose run passes within PickTolerance of the point, away from its ends.
    Private Function PipeAt(ByVal point As PointG) As Pipe
        If point Is Nothing Then Return Nothing
        Dim best As Pipe = Nothing, bestD As Double = PickTolerance
        For Each p In SystemPipes()
            If point.DistancePointToPoint(p.Path.StartPoint) <= PointG.Tolerance OrElse point.DistancePointToPoint(p.Path.EndPoint) <= PointG.Tolerance Then Continue For
            For Each v As Vector In p.Path.Tesselate().Vectors
                Dim d = v.DistanceToPoint(point)
                If d <= bestD Then
                    best = p
                    bestD = d
                End If
            Next
        Next
        Return best
    End Function

End Class

''' <summary>
''' Splits a pipe at a clicked point and puts a coupler there (a user-placed node, for which a
''' coupling fitting is chosen), e.g. to change the tube type part way along a run.
''' </summary>
Public Class InsertPipeBreakOperation
    Inherits InsertPipeNodeOperation

    ''' <summary>An operation that breaks pipes of the given system.</summary>
    Public Sub New(ByVal domain As ConnectorSystemDomain)
        MyBase.New(domain)
    End Sub

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Insert Break/Coupler"
        End Get
    End Property

    Protected Overrides ReadOnly Property IsCoupler As Boolean
        Get
            Return True
        End Get
    End Property

End Class
