Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

''' <summary>
''' Picks a point on a pipe of one system and splits the pipe there into two pipes that meet at
''' the point. What the break and node operations share.
''' </summary>
Public MustInherit Class PipeSplitOperationBase
    Inherits PickSinglePointOperation

    Private ReadOnly m_Domain As ConnectorSystemDomain

    Protected Sub New(ByVal domain As ConnectorSystemDomain)
        m_Domain = domain
    End Sub

    ''' <summary>The name of the undo step.</summary>
    Protected MustOverride ReadOnly Property UndoText As String

    ''' <summary>Called inside the undo step with the point and the two pipes the split made.</summary>
    Protected Overridable Sub AfterSplit(ByVal point As PointG, ByVal first As Pipe, ByVal second As Pipe)
    End Sub

    ''' <summary>The floorplan's pipes of the system, their segments to snap onto.</summary>
    Protected Overrides Sub SetupSnap()
        For Each p In Pipes()
            m_SnapData.SnapVectors.Add(p.Path.SequentialVectorization)
        Next
    End Sub

    ''' <summary>Only points on a pipe of the system, away from its ends, are taken.</summary>
    Protected Overrides Function ValidatePoint(ByVal point As PointG) As Boolean
        Return PipeAt(point) IsNot Nothing
    End Function

    Protected Overrides Sub Finish()
        Dim point = SelectedPoint
        Dim pipe = PipeAt(point)
        If pipe Is Nothing Then Exit Sub
        App.AW.BeginTransaction(UndoText)
        Dim second = SplitPipe(pipe, point)
        If second IsNot Nothing Then AfterSplit(point, pipe, second)
        App.AW.CommitTransaction()
        RaiseEventDone()
    End Sub

    ''' <summary>
    ''' Splits the pipe at the point: the pipe keeps the part up to the point and a copy (same tube
    ''' and system) takes the rest; the copy is returned, Nothing when the point is not on it.
    ''' </summary>
    Public Shared Function SplitPipe(ByVal pipe As Pipe, ByVal point As PointG) As Pipe
        Dim parts = pipe.Path.SplitPolyline(point)
        If parts.Count <> 2 Then Return Nothing
        Dim rest = DirectCast(pipe.Clone(), Pipe)
        pipe.OpenForWrite()
        pipe.Path = parts(0)
        rest.Path = parts(1)
        rest.AdditionalLength = Units.UnitLength.Zero
        pipe.ParentDrawing.Entities.Add(rest)
        Return rest
    End Function

    Private Function Pipes() As IEnumerable(Of Pipe)
        Dim fp = App.AW.CurrentDocument?.CurrentFloorplan
        If fp Is Nothing Then Return New List(Of Pipe)
        Return fp.Entities.OfType(Of Pipe)().Where(Function(p) p.Domain = m_Domain AndAlso p.Path IsNot Nothing).ToList()
    End Function

    Private Function PipeAt(ByVal point As PointG) As Pipe
        If point Is Nothing Then Return Nothing
        Return Pipes().FirstOrDefault(Function(p) p.Path.Points.Count > 1 AndAlso p.Path.IsPointOnPolyline(point) AndAlso
            Not p.Path.StartPoint.IsEqualTo(point) AndAlso Not p.Path.EndPoint.IsEqualTo(point))
    End Function

End Class

''' <summary>Breaks a pipe in two at a picked point (a coupler joins them there).</summary>
Public Class InsertPipeBreakOperation
    Inherits PipeSplitOperationBase

    Public Sub New(ByVal domain As ConnectorSystemDomain)
        MyBase.New(domain)
    End Sub

    Protected Overrides ReadOnly Property UndoText As String
        Get
            Return "Insert Break"
        End Get
    End Property

End Class

''' <summary>Puts a node, placed by the user, on a pipe at a picked point; the pipe is split there.</summary>
Public Class InsertPipeNodeOperation
    Inherits PipeSplitOperationBase

    Public Sub New(ByVal domain As ConnectorSystemDomain)
        MyBase.New(domain)
    End Sub

    Protected Overrides ReadOnly Property UndoText As String
        Get
            Return "Insert Node"
        End Get
    End Property

    Protected Overrides Sub AfterSplit(ByVal point As PointG, ByVal first As Pipe, ByVal second As Pipe)
        first.ParentDrawing.Entities.Add(New PipeNetworkNodeEntity(point.Clone()) With {.IsUserAdded = True})
    End Sub

End Class

