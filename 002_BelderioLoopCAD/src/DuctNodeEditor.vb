' Treats a duct network node as a fixed selection: it has no grips, and moving, rotating,
' applying, dragging and snapping do nothing. It adds a tooltip naming the fitting and a blue box
' around the node. It also offers coupler removal from the popup menu and through Delete, which
' joins the node's two ducts into one.
Imports System.Drawing
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.UI

Public Class DuctNodeEditor
    Inherits EntityEditor

    Private m_node As Document.DuctNetworkNodeEntity

    Public Sub New(ByVal node As DuctNetworkNodeEntity)
        MyBase.New()
        Me.m_node = node
    End Sub

    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Return New EditorThingCollection
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipData As UI.ToolTipData
        Get
            Dim data = MyBase.ToolTipData

            ' A fitting object supplies its own description; any other data falls back to the
            ' node's custom description.
            If TypeOf Me.m_node.Data Is Radiant.Fittings.Fitting Then
                Dim fitting = CType(m_node.Data, Radiant.Fittings.Fitting)
                data.PropertyList.Add("Fitting:", fitting.Description)
            Else
                data.PropertyList.Add("Fitting:", m_node.CustomFittingDescription)
            End If

            Return data
        End Get
    End Property

    ''' <summary>
    ''' Sets tee labels on rather than flipping them, then raises the refresh event.
    ''' </summary>
    Private Sub ToggleTeeLabelStyle()
        Me.m_node.Document.PlumbingDefaults.RenderingSettings.ShowTeeLabels = True
        RaiseRefreshEvent()
    End Sub

    Private Sub DeleteCoupler()
        ' Only a node with exactly two paths is treated as a coupler. The transaction commits even
        ' when the join cannot execute, which leaves the drawing unchanged.
        If m_node.Degree = 2 Then
            App.AW.BeginTransaction("Delete Coupler")
            Dim col As New EntityCollection
            col.Add(m_node.AllPaths(0))
            col.Add(m_node.AllPaths(1))
            Dim join As New JoinTwoDuctSegments(col)
            If join.CanExecute Then
                join.Execute()
            End If
            App.AW.CommitTransaction()
        End If

    End Sub

    Protected Overrides Function CreatePopup() As Belderio.CAD.Application.MenuItemCollection
        Dim miCol As New MenuItemCollection
        miCol = MyBase.CreatePopup()

        If CBool(CanDeleteCoupler()) Then miCol.Add(New CommandRouter("Delete", AddressOf DeleteCoupler))

        Return miCol

    End Function

    ''' <summary>
    ''' Declared without a return type, so it returns Object; callers convert it with CBool or
    ''' compare it with True.
    ''' </summary>
    Private Function CanDeleteCoupler()
        If m_node.Degree = 2 Then
            Return JoinTwoDuctSegments.AreDuctsJoinable(m_node.AllPaths(0), m_node.AllPaths(1))
        End If
        Return False
    End Function

    Public Overrides Sub Render(ByVal renderer As CAD.ViewRenderer)
        MyBase.Render(renderer)

        If Me.m_node.Document Is Nothing Then Return
        renderer.SetPen(Color.Blue, 3)
        Dim lst As New Rendering.EntityList2D
        Me.m_node.DoRender2D(lst)
        ' Only the node's line geometry sizes the box.
        lst = lst.FilterToLinesOnly
        Dim bp = Me.m_node.BoundingPolygon
        If bp Is Nothing Then Exit Sub

        Dim poly = bp
        ' The lines' rectangle is used only when both its width and height are positive. A flat
        ' result, such as one horizontal line, falls back to the node's bounding polygon, and
        ' without that nothing is drawn.
        If lst.BoundingRectangle.Width > 0.0F And lst.BoundingRectangle.Height > 0.0F Then
            poly = New RectangleG(lst.BoundingRectangle).Polygon
        End If

        Dim inflatedPoly = GeneralFunctions.InflatePolygon(poly, 1)
        Dim rectPolyVects = inflatedPoly.EdgeVectors
        lst.AddLines(rectPolyVects)


        Dim RR2 As New EntityRenderer(renderer)
        lst.Render2D(RR2, 0, 0, 1, 1, 0)

    End Sub

    Public Overrides Sub Delete()
        Dim DuctCol = m_node.Document.SelectedObjects
        ' Acts only when this node is the sole selected object and its coupler can be removed;
        ' otherwise Delete does nothing.
        If DuctCol.Count = 1 AndAlso CanDeleteCoupler() = True Then
            DeleteCoupler()
        End If

    End Sub

    Public Overrides Sub MoveGripPoint(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG, SnapResult As Snap.SnapResult)

    End Sub

    Public Overrides Sub Translate(deltaX As Double, deltaY As Double, deltaZ As Double, SnapResult As Snap.SnapResult)

    End Sub

    Public Overrides Sub Rotate(basePoint As PointG, angleDegrees As Double)

    End Sub

    Public Overrides Sub Apply()

    End Sub

    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Return New DragObjectsCollection
    End Function

    Public Overrides Function GetTranslateSnap(deltaX As Double, deltaY As Double, deltaZ As Double, dragPoint As PointG) As Snap.SnapResult
        Return Nothing
    End Function

    Public Overrides Function GetGripPointSnap(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG) As Snap.SnapResult
        Return Nothing
    End Function

End Class
