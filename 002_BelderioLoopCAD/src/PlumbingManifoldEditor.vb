' Interactive editor for one plumbing manifold. It holds the real entity and a working clone.
' Dragging and the Left, Right and Space keys change only the clone and a separate running angle,
' and Apply copies the point and angle back inside a transaction. If the manifold has no document
' yet, Apply first adds it to the current floorplan. The constructor gathers snap targets once
' from the current floorplan, and translate snapping matches the clone's connector points against
' them. The context menu adds label, delete, rotate and flip actions.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Geometry2
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application.Snap

Public Class PlumbingManifoldEditor
    Inherits EntityEditor


    ''' <summary>
    ''' The entity being edited; it is changed only in Apply, Delete and the menu actions.
    ''' </summary>
    Private mPlumbingManifold As PlumbingManifold
    ''' <summary>
    ''' Working copy used for the drag preview and for snapping. GetTranslateSnap replaces it with a
    ''' fresh clone on each call.
    ''' </summary>
    Private mPlumbingManifoldEditor As PlumbingManifold
    Private mSnapData As New SnapData
    ''' <summary>
    ''' Running rotation kept apart from the clone, because the clone is rebuilt in GetTranslateSnap
    ''' and would otherwise lose rotations made by key presses.
    ''' </summary>
    Private mAngle As Angle = Angle.Zero

    Public Sub New(ByVal entity As PlumbingManifold)

        mPlumbingManifold = entity
        mPlumbingManifoldEditor = entity.Clone
        mAngle = mPlumbingManifold.Rotation
        ' The XY unit vectors at each manifold's point become apparent vectors, which act as
        ' alignment directions while snapping.
        For Each k As PlumbingManifold In App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(PlumbingManifold))
            mSnapData.ApparentVectors.Add(k.Point.GetXYUnitVectorsAtPoint)
        Next
        ' Both ends of each pipe become snap points, so a manifold connector can land on a pipe
        ' end.
        For Each pipeItem As Pipe In App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(Pipe))
            mSnapData.SnapPoints.Add(pipeItem.Path.StartPoint)
            mSnapData.SnapPoints.Add(pipeItem.Path.EndPoint)
        Next
        mSnapData.FilterToViewport = True
    End Sub

    ''' <summary>
    ''' An empty collection means the editor shows no grips; the manifold is only moved as a whole
    ''' through Translate.
    ''' </summary>
    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Dim mp As EditorThingCollection
            mp = New EditorThingCollection
            Return mp
        End Get
    End Property

    Public Overrides Sub Apply()
        ' A manifold with no document has not been placed yet, so this branch creates it.
        If mPlumbingManifold.Document Is Nothing Then
            ' Creating new manifold
            App.AW.BeginTransaction("Add Manifold")
            mPlumbingManifold.Point = mPlumbingManifoldEditor.Point.Clone
            mPlumbingManifold.Rotation = mAngle
            App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(mPlumbingManifold)
            ' A new manifold starts at the floorplan's wall height; an edit leaves FloorOffset
            ' unchanged.
            mPlumbingManifold.FloorOffset = App.AW.CurrentDocument.CurrentFloorplan.Settings.WallHeight
            App.AW.CommitTransaction()
            App.AW.CurrentView.RefreshView()
        Else
            App.AW.BeginTransaction("Edit Manifold")
            ' An existing entity is opened for write before its point and rotation change inside
            ' the transaction.
            mPlumbingManifold.OpenForWrite()
            mPlumbingManifold.Point = mPlumbingManifoldEditor.Point.Clone
            mPlumbingManifold.Rotation = mAngle
            App.AW.CommitTransaction()
        End If
    End Sub

    Public Overrides Sub Delete()
        mPlumbingManifold.Delete()
    End Sub

    Public Overrides Sub MoveGripPoint(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG, ByVal SnapResult As Belderio.CAD.Application.Snap.SnapResult)

    End Sub

    Public Overrides Sub Rotate(ByVal basePoint As Belderio.CAD.Geometry.PointG, ByVal angleDegrees As Double)
    End Sub

    Public Overrides Function HandleKeyDown(KeyCode As Keys, Shift As Integer) As Boolean
        ' Each key press turns the manifold by 15 degrees.
        Dim amount As Double = 15

        Select Case KeyCode

            Case Keys.Right ' Right
                ' Keys rotate only while the whole entity is being dragged with no grip. Clone and
                ' mAngle change together so the preview matches what Apply stores. Right subtracts
                ' the step, while Left and Space add it; three Left presses from zero give 45
                ' degrees.
                If m_GripPoint Is Nothing And Me.IsDragging Then
                    mPlumbingManifoldEditor.Rotation -= amount * Angle.OneDegree
                    mAngle -= amount * Angle.OneDegree
                    Return True
                End If

            Case Keys.Left ' Left
                If m_GripPoint Is Nothing And Me.IsDragging Then
                    mPlumbingManifoldEditor.Rotation += amount * Angle.OneDegree
                    mAngle += amount * Angle.OneDegree
                    Return True
                End If

            Case Keys.Space
                If m_GripPoint Is Nothing And Me.IsDragging Then
                    mPlumbingManifoldEditor.Rotation += amount * Angle.OneDegree
                    mAngle += amount * Angle.OneDegree
                    Return True
                End If

        End Select

        ' Other keys, and these keys when not dragging, go to the base editor.
        Return MyBase.HandleKeyDown(KeyCode, Shift)
    End Function
    Protected Overrides Function CreatePopup() As MenuItemCollection
        Dim mnu As New MenuItemCollection
        ' The menu starts from the base editor's items.
        mnu = MyBase.CreatePopup()

        ' The show or hide entry appears only when the manifold has a label, and it offers the
        ' opposite of the label's current visibility.
        If (mPlumbingManifold.Label IsNot Nothing) Then
            If mPlumbingManifold.Label.Visible Then
                mnu.Add(New EntityHideLabelCommand)
            Else
                mnu.Add(New EntityShowLabelCommand)
            End If
        End If

        mnu.Add(New SeparatorMenuItem)
        mnu.Add(New DrawingDeleteCommand)
        mnu.Add(New SeparatorMenuItem)
        mnu.Add(New ButtonCommand("Rotate", Nothing, AddressOf StartRotate))
        ' Flip actions are offered only when the manifold has more than one connector.
        If mPlumbingManifold.Connectors.Count > 1 Then
            mnu.AddSeparator()
            mnu.Add(New ButtonCommand("Flip Inlets", Nothing, AddressOf FlipInlets))
            mnu.Add(New ButtonCommand("Flip Ports", Nothing, AddressOf FlipPorts))
        End If
        Return mnu
    End Function
    Private Sub FlipInlets()
        App.AW.BeginTransaction("Flip Manifold")
        ' Flip Inlets turns the manifold 180 degrees (π) about its own point and toggles
        ' MirrorPorts. Flip Ports only toggles MirrorPorts.
        mPlumbingManifold.Rotate(mPlumbingManifold.Point, Math.PI)
        mPlumbingManifold.MirrorPorts = Not mPlumbingManifold.MirrorPorts
        App.AW.CommitTransaction()
    End Sub

    Private Sub FlipPorts()
        App.AW.BeginTransaction("Flip Ports")
        mPlumbingManifold.MirrorPorts = Not mPlumbingManifold.MirrorPorts
        App.AW.CommitTransaction()
    End Sub
    Protected Sub StartRotate()
        Dim vList As New VectorCollection
        ' Rotation candidates are the manifold's current vector plus the snap vectors for the
        ' configured angle increment. The operation is anchored at the last mouse-down point.
        vList.Add(mPlumbingManifold.Vector.Clone)
        vList.Add(SnapCalculator.CreateSnapVectors(App.AW.Settings.SnapSettings.AngleSnapIncrement))
        App.AW.MainForm.StartDrawingOperation(New RotateEntitySingleClickOperation(mPlumbingManifold, App.AW.CurrentDrawingViewport.LastMouseDownPoint, vList, True))
    End Sub
    Public Overrides Sub Translate(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal SnapResult As Belderio.CAD.Application.Snap.SnapResult)
        ' The deltas are applied to the real entity's point, so they count from the drag start.
        ' For example, delta (10,0,0) on a manifold at (5,5) puts the clone at (15,5).
        Dim newPoint As PointG = mPlumbingManifold.Point.Clone
        newPoint.Translate(deltaX, deltaY, deltaZ)
        mPlumbingManifoldEditor.Point = newPoint

    End Sub

    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Dim entList As New EntityList2D()
        ' The clone is given the current document before it renders itself for the preview.
        mPlumbingManifoldEditor.Document = App.AW.CurrentDocument
        mPlumbingManifoldEditor.DoRender2D(entList, EntityRenderingContext.Normal)
        Dim dragObjects As New DragObjectsCollection
        dragObjects.Add(entList)
        ' A blue wireframe bounding rectangle is drawn around the preview.
        dragObjects.Add(mPlumbingManifoldEditor.BoundingRectangle, RenderMode.Wireframe, Drawing.Color.Blue)
        dragObjects.UseOverlay = False
        Return dragObjects
    End Function

    Public Overrides Function GetGripPointSnap(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG) As Belderio.CAD.Application.Snap.SnapResult
        Return Nothing

    End Function

    Public Overrides Function GetTranslateSnap(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal dragPoint As Belderio.CAD.Geometry.PointG) As Belderio.CAD.Application.Snap.SnapResult
        ' Each call rebuilds the clone from the real entity, moves it and reapplies mAngle. All of
        ' its connector points are then snapped together against the gathered targets.
        mPlumbingManifoldEditor = mPlumbingManifold.Clone
        mPlumbingManifoldEditor.Point.Translate(deltaX, deltaY, deltaZ)
        mPlumbingManifoldEditor.Rotation = mAngle
        Return SnapCalculator.SnapMultiplePoints(mSnapData, mPlumbingManifoldEditor.Connectors.AllPoints)
    End Function

    Public Overrides Sub Render(ByVal renderer As Belderio.CAD.ViewRenderer)
        MyBase.Render(renderer)

        ' Only a manifold already in a document is highlighted, with its lines redrawn as a green
        ' pen of width 5; a new manifold has nothing to highlight.
        If mPlumbingManifold.Document IsNot Nothing Then
            renderer.SetPen(Drawing.Color.Green, 5)
            Dim entList As New EntityList2D()
            mPlumbingManifold.DoRender2D(entList, EntityRenderingContext.Normal)
            entList = entList.FilterToLinesOnly
            Dim eR As New EntityRenderer(renderer)
            entList.Render2D(eR, 0, 0, 1, 1, 0)

        End If
    End Sub

End Class
