Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

''' <summary>
''' Puts a ball valve on a pipe: the pointer snaps onto the pipes of the current floorplan, and a
''' click on a pipe adds the valve there (at its distance along the pipe) in one undo step.
''' </summary>
Public Class DropInlineValveOperation
    Inherits PickSinglePointOperation

#Region "Constants"
    ''' <summary>The fitting type of the valve, as the materials list knows it.</summary>
    Public Const ValveFittingType As String = "BALLVAVLE"
    ''' <summary>How near (world units) a click must be to a pipe's run.</summary>
    Public Const PickTolerance As Double = 2.0
#End Region

    Public Overrides ReadOnly Property OperationText As String
        Get
            Return "Add Valve"
        End Get
    End Property

    Public Overrides Sub Start()
        MyBase.Start()
        RaiseEventInstruction("Click on a pipe to place the valve.")
    End Sub

    ''' <summary>The pipes' runs and points.</summary>
    Protected Overrides Sub SetupSnap()
        For Each p As Pipe In CurrentPipes()
            Dim run = p.Path.Tesselate()
            m_SnapData.SnapPoints.AddPoints(run.Points)
            m_SnapData.SnapVectors.Add(run.SequentialVectorization())
        Next
    End Sub

    ''' <summary>Only a point on a pipe is taken.</summary>
    Protected Overrides Function ValidatePoint(ByVal point As PointG) As Boolean
        Return PipeAt(point) IsNot Nothing
    End Function

    ''' <summary>A small circle at the pointer.</summary>
    Protected Overrides Function GetDragObjects(ByVal point As PointG, ByVal snap As SnapResult) As DragObjectsCollection
        Dim result As New DragObjectsCollection
        If point IsNot Nothing Then result.Add(New DragCircle(point, PickTolerance * 2, If(PipeAt(point) Is Nothing, Color.Gray, Color.Blue), 1))
        Return result
    End Function

    ''' <summary>Adds the valve to the pipe at the picked point.</summary>
    Protected Overrides Sub Finish()
        Dim p = PipeAt(SelectedPoint)
        If p Is Nothing Then Exit Sub
        Dim run = p.Path.Tesselate()
        Dim valve As New InlineFitting(ValveFittingType)
        valve.Name = "Ball Valve"
        valve.LastLocation = SelectedPoint.Clone()
        Dim distance = run.DistanceAlongLineToPoint(SelectedPoint)
        valve.Position = If(p.ParentDrawing Is Nothing, distance * Units.UnitLength.Inches, p.ParentDrawing.ConvertFromWorld(distance))
        App.AW.BeginTransaction(OperationText)
        p.OpenForWrite()
        p.InlineFittings.Add(valve)
        App.AW.CommitTransaction()
    End Sub

    ' The pipes of the current floorplan.
    Private Shared Function CurrentPipes() As List(Of Pipe)
        If App.AW.CurrentDocument Is Nothing OrElse App.AW.CurrentDocument.CurrentFloorplan Is Nothing Then Return New List(Of Pipe)
        Return App.AW.CurrentDocument.CurrentFloorplan.Entities.OfType(Of Pipe)().Where(Function(p) p.Path IsNot Nothing AndAlso p.Path.ControlPoints.Count > 1).ToList()
    End Function

    ' The pipe whose run passes nearest the point, within PickTolerance; Nothing when none does.
    Private Shared Function PipeAt(ByVal point As PointG) As Pipe
        If point Is Nothing Then Return Nothing
        Dim best As Pipe = Nothing, bestD As Double = PickTolerance
        For Each p In CurrentPipes()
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
