Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

''' <summary>
''' Places or moves an air grill: a copy follows the mouse and, when applied, a new grill is added
''' to the current floorplan (a supply grill also gets its return grill), an existing one moved.
''' </summary>
Public Class AirGrillEditor
    Inherits EntityEditor

    Private ReadOnly m_Grill As AirGrill
    Private ReadOnly m_Drag As AirGrill

    Public Sub New(ByVal grill As AirGrill)
        m_Grill = grill
        m_Drag = DirectCast(grill.Clone(), AirGrill)
    End Sub

    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Dim pts As New EditorThingCollection
            If m_Grill.ParentDrawing IsNot Nothing Then pts.Add(New GripPointSingleOnly(m_Grill.Point, "CENTER"))
            Return pts
        End Get
    End Property

    Public Overrides Sub Translate(deltaX As Double, deltaY As Double, deltaZ As Double, snapResult As Snap.SnapResult)
        Dim p = m_Grill.Point.Clone()
        p.Translate(deltaX, deltaY)
        m_Drag.Point = p
    End Sub

    Public Overrides Sub MoveGripPoint(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG, snapResult As Snap.SnapResult)
        Translate(newPoint.X - startPoint.X, newPoint.Y - startPoint.Y, 0, snapResult)
    End Sub

    ''' <summary>Turns the dragged grill by angleDegrees.</summary>
    Public Overrides Sub Rotate(basePoint As PointG, angleDegrees As Double)
        m_Drag.RotationDeg = m_Drag.RotationDeg + angleDegrees
    End Sub

    ''' <summary>
    ''' Adds the new grill to the current floorplan, or moves the grill, in one undo step (the
    ''' duct design update then links a supply grill to its return grill).
    ''' </summary>
    Public Overrides Sub Apply()
        Dim isNew = m_Grill.ParentDrawing Is Nothing
        App.AW.BeginTransaction(If(isNew, "Add Air Grill", "Edit Air Grill"))
        If Not isNew Then m_Grill.OpenForWrite()
        m_Grill.Point = m_Drag.Point.Clone()
        m_Grill.RotationDeg = m_Drag.RotationDeg
        If isNew Then App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(m_Grill)
        App.AW.CommitTransaction()
        App.AW.CurrentView.RefreshView()
    End Sub

    Public Overrides Sub Delete()
        m_Grill.Delete()
    End Sub

    ''' <summary>The outline of the grill's face where it is dragged.</summary>
    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Dim result As New DragObjectsCollection
        result.AddVectors(m_Drag.Polygon2D.EdgeVectors, 2, Color.Blue)
        Return result
    End Function

End Class

''' <summary>
''' Places or moves an air handler: its footprint follows the mouse; applied, a new handler is
''' added to the current floorplan, an existing one moved.
''' </summary>
Public Class AirHandlerEditor
    Inherits EntityEditor

    Private ReadOnly m_Handler As AirHandler
    Private m_Point As PointG

    Public Sub New(ByVal handler As AirHandler)
        m_Handler = handler
        m_Point = handler.Point.Clone()
    End Sub

    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Dim pts As New EditorThingCollection
            If m_Handler.ParentDrawing IsNot Nothing Then pts.Add(New GripPointSingleOnly(m_Handler.Point, "CENTER"))
            Return pts
        End Get
    End Property

    Public Overrides Sub Translate(deltaX As Double, deltaY As Double, deltaZ As Double, snapResult As Snap.SnapResult)
        m_Point = m_Handler.Point.Clone()
        m_Point.Translate(deltaX, deltaY)
    End Sub

    Public Overrides Sub MoveGripPoint(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG, snapResult As Snap.SnapResult)
        Translate(newPoint.X - startPoint.X, newPoint.Y - startPoint.Y, 0, snapResult)
    End Sub

    ''' <summary>Adds the new handler to the current floorplan, or moves it, in one undo step.</summary>
    Public Overrides Sub Apply()
        Dim isNew = m_Handler.ParentDrawing Is Nothing
        App.AW.BeginTransaction(If(isNew, "Add Air Handler", "Move Air Handler"))
        If Not isNew Then m_Handler.OpenForWrite()
        m_Handler.Point = m_Point.Clone()
        If isNew Then App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(m_Handler)
        App.AW.CommitTransaction()
        App.AW.CurrentView.RefreshView()
    End Sub

    Public Overrides Sub Delete()
        m_Handler.Delete()
    End Sub

    ''' <summary>The handler's footprint where it is dragged.</summary>
    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Dim b = m_Handler.PlanBounds
        Dim dx = m_Point.X - m_Handler.Point.X, dy = m_Point.Y - m_Handler.Point.Y
        Dim pg As New Polygon
        pg.Points.AddNew(b.Left + dx, b.Top + dy)
        pg.Points.AddNew(b.Right + dx, b.Top + dy)
        pg.Points.AddNew(b.Right + dx, b.Bottom + dy)
        pg.Points.AddNew(b.Left + dx, b.Bottom + dy)
        Dim result As New DragObjectsCollection
        result.AddVectors(pg.EdgeVectors, 2, Color.Blue)
        Return result
    End Function

End Class

''' <summary>Draws a duct run: a supply duct along the picked points, added to the current floorplan.</summary>
Public Class DrawDuctOperation
    Inherits DrawPolyline

    ''' <summary>Snaps to the ends of the floorplan's ducts and to the air connectors of its entities.</summary>
    Protected Overrides Sub SetupSnap()
        MyBase.SetupSnap()
        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
        For Each d In fp.Entities.OfType(Of AirDuct)()
            If d.Path.Points.Count = 0 Then Continue For
            m_SnapData.SnapPoints.Add(d.Path.StartPoint.Clone())
            m_SnapData.SnapPoints.Add(d.Path.EndPoint.Clone())
            m_SnapData.SnapVectors.Add(d.Path.Tesselate.SequentialVectorization)
        Next
        For Each e As CADEntity In fp.Entities
            For Each c In e.Connectors.FilterByDomain(ConnectorSystemDomain.Ducting)
                m_SnapData.SnapPoints.Add(c.Point.Clone())
            Next
        Next
    End Sub

    ''' <summary>Adds the duct (two points or more) in one undo step.</summary>
    Protected Overrides Sub Finish()
        Dim pts As PointCollection = m_DefinedPoints.Clone
        pts.RemoveSequentialDuplicatePoints3D()
        If pts.Count > 1 Then
            App.AW.BeginTransaction("Draw Duct")
            App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(New AirDuct(New PolylinePath(pts)))
            App.AW.CommitTransaction()
        End If
        RaiseEventDone()
    End Sub

End Class

''' <summary>
''' Merges two ducts that meet end to end at a node where only they meet into the first duct,
''' then deletes the second.
''' </summary>
Public Class JoinTwoDuctSegments
    Inherits CommandBase

    Private ReadOnly m_Selection As EntityCollection

    Public Sub New(ByVal selections As EntityCollection)
        m_Selection = selections
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Join Duct Segments"
        End Get
    End Property

    ''' <summary>
    ''' True for two ducts of the same side of the system, neither a bypass, with an end of each on
    ''' one node that only they meet at.
    ''' </summary>
    Public Shared Function AreDuctsJoinable(ByVal first As PathEntityBase, ByVal second As PathEntityBase) As Boolean
        Dim a = TryCast(first, AirDuct), b = TryCast(second, AirDuct)
        If a Is Nothing OrElse b Is Nothing OrElse a Is b Then Return False
        If a.IsBypassDuct OrElse b.IsBypassDuct OrElse a.PathSystem <> b.PathSystem Then Return False
        Dim node = SharedNode(a, b)
        Return node IsNot Nothing AndAlso node.Degree = 2
    End Function

    Public Overrides Function CanExecute() As Boolean
        Dim list = SelectedDucts()
        Return list.Count = 2 AndAlso AreDuctsJoinable(list(0), list(1))
    End Function

    ''' <summary>Appends the second duct's points to the first (turned as needed) and deletes the second.</summary>
    Public Overrides Sub Execute()
        If Not CanExecute() Then Exit Sub
        Dim list = SelectedDucts()
        Dim a = list(0), b = list(1)
        a.OpenForWrite()
        Dim pa = a.Path.Points, pb = b.Path.Points.Clone()
        If a.Path.StartPoint.DistancePointToPoint(b.Path.StartPoint) <= PointG.Tolerance OrElse a.Path.StartPoint.DistancePointToPoint(b.Path.EndPoint) <= PointG.Tolerance Then pa.ReverseOrder()
        If pa.LastPoint.DistancePointToPoint(pb.FirstPoint) > PointG.Tolerance Then pb.ReverseOrder()
        For i = 1 To pb.Count - 1
            pa.Add(pb(i))
        Next
        a.Path = New PolylinePath(a.Path.Tesselate.MergeCollinearPoints3D().Points)
        b.Delete()
    End Sub

    Private Function SelectedDucts() As List(Of AirDuct)
        If m_Selection Is Nothing Then Return New List(Of AirDuct)
        Return m_Selection.OfType(Of AirDuct)().ToList()
    End Function

    Private Shared Function SharedNode(ByVal a As AirDuct, ByVal b As AirDuct) As PathNetworkNode
        For Each n In {a.StartNode, a.EndNode}
            If n IsNot Nothing AndAlso (n Is b.StartNode OrElse n Is b.EndNode) Then Return n
        Next
        Return Nothing
    End Function

End Class
