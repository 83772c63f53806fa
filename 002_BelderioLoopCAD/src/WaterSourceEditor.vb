' Edits a water source by moving a ghost copy and writing its point back to the real entity on
' Apply. The constructor clones the source into ghostGasEquipment and builds snap data from the XY
' unit vectors of every water source and from free pipe ends in the same domain. Snap queries and
' Translate/MoveGripPoint reposition only the ghost, and GetDragEntities renders it as the drag
' preview. Apply then adds a new source to the floorplan or updates an existing one inside a
' transaction. A source counts as new when its Document is Nothing.
Imports Belderio.CAD.Application

Public Class WaterSourceEditor
    Inherits Belderio.CAD.Application.EntityEditor


    Private WaterSource As CAD.Document.DrawingEntities.WaterSource
    ''' <summary>
    ''' Ghost copy that receives all drag movement; the real WaterSource changes only in Apply.
    ''' </summary>
    Private ghostGasEquipment As CAD.Document.DrawingEntities.WaterSource
    Private SnapData As New CAD.Application.Snap.SnapData

    Public Sub New(ByVal entity As CAD.Document.DrawingEntities.WaterSource)

        WaterSource = entity
        ghostGasEquipment = CType(WaterSource.Clone, CAD.Document.DrawingEntities.WaterSource)

        ' The source being edited is included here as well if it is already on the floorplan.
        For Each e As CAD.Document.DrawingEntities.WaterSource In App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(CAD.Document.DrawingEntities.WaterSource))
            SnapData.ApparentVectors.Add(e.Point.GetXYUnitVectorsAtPoint)
        Next

        For Each p As CAD.Document.DrawingEntities.Pipe In App.AW.CurrentDocument.CurrentFloorplan.GetPipes(WaterSource.Domain)
            If p.Domain = WaterSource.Domain Then
                ' Only ends whose node has degree 1, meaning no other pipe joins there, become
                ' snap points; pipes without a node at that end are skipped.
                If (Not p.StartNode Is Nothing) AndAlso p.StartNode.Degree = 1 Then
                    SnapData.SnapPoints.Add(p.Path.StartPoint)
                End If
                If (Not p.EndNode Is Nothing) AndAlso p.EndNode.Degree = 1 Then
                    SnapData.SnapPoints.Add(p.Path.EndPoint)
                End If

            End If
        Next

        SnapData.FilterToViewport = True

    End Sub

    Public Overrides ReadOnly Property GripPoints As CAD.Application.EditorThingCollection

        Get

            Dim points As New CAD.Application.EditorThingCollection

            ' A source not yet added to a document gets no grip.
            If Not WaterSource.Document Is Nothing Then
                points.Add(New CAD.Application.GripPoint(Me.WaterSource.Point, "CENTER"))
            End If

            Return points

        End Get

    End Property

    Public Overrides Sub Apply()

        ' A source with no Document is being placed for the first time, so it is added to the
        ' current floorplan rather than opened for write.
        If WaterSource.Document Is Nothing Then

            App.AW.BeginTransaction("Add Source")

            WaterSource.Point = Me.ghostGasEquipment.Point.Clone

            App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(WaterSource)
            App.AW.CommitTransaction()

            ' The view is refreshed explicitly only in the add path.
            App.AW.CurrentView.RefreshView()

        Else

            App.AW.BeginTransaction("Edit Source")
            WaterSource.OpenForWrite()

            WaterSource.Point = Me.ghostGasEquipment.Point.Clone

            App.AW.CommitTransaction()

        End If

    End Sub

    Public Overrides Sub Delete()

        WaterSource.Delete()

    End Sub

    Public Overrides Sub MoveGripPoint(gripPoint As CAD.Application.GripPoint, StartPoint As CAD.Geometry.PointG, NewPoint As CAD.Geometry.PointG, SnapResult As CAD.Application.Snap.SnapResult)

        If gripPoint.ID = "CENTER" Then

            ' The grip drag becomes a plain translation by the delta between the two points; for
            ' example, (0,0,0) to (2,3,0) translates by 2, 3, 0.
            Dim vector As New CAD.Geometry.Vector(StartPoint, NewPoint)
            Me.Translate(vector.DeltaX, vector.DeltaY, vector.DeltaZ, SnapResult)

        End If

    End Sub

    ''' <summary>
    ''' Rotation leaves both the source and the ghost unchanged.
    ''' </summary>
    Public Overrides Sub Rotate(basePoint As CAD.Geometry.PointG, angleDegrees As Double)
    End Sub

    Protected Overrides Function CreatePopup() As CAD.Application.MenuItemCollection

        Dim coll As New CAD.Application.MenuItemCollection

        coll = MyBase.CreatePopup

        ' A show or hide label command is offered according to the label's current visibility;
        ' with no label, neither is added.
        If Not Me.WaterSource.Label Is Nothing Then
            If Me.WaterSource.Label.Visible Then
                coll.Add(New CAD.Application.EntityHideLabelCommand())
            Else
                coll.Add(New CAD.Application.EntityShowLabelCommand())
            End If
        End If

        coll.Add(New CAD.Application.SeparatorMenuItem())
        coll.Add(New CAD.Application.DrawingDeleteCommand())
        coll.Add(New CAD.Application.SeparatorMenuItem)

        Return coll

    End Function

    Public Overrides Sub Translate(deltaX As Double, deltaY As Double, deltaZ As Double, SnapResult As CAD.Application.Snap.SnapResult)

        ' The offset is applied to the real source's point, not the ghost's, so each call
        ' positions the ghost at an absolute offset from the source instead of accumulating moves.
        Dim p = Me.WaterSource.Point.Clone
        p.Translate(deltaX, deltaY, deltaZ)
        Me.ghostGasEquipment.Point = p

    End Sub

    Public Overrides Function GetDragEntities() As CAD.Application.DragObjectsCollection

        Dim renderList As New CAD.Rendering.EntityList2D

        ' The ghost is given the current document only so it can render; this editor never adds it
        ' to the floorplan.
        Me.ghostGasEquipment.Document = App.AW.CurrentDocument
        Me.ghostGasEquipment.DoRender2D(renderList, CAD.Document.DrawingEntities.EntityRenderingContext.WorldCoordinates)

        Dim DragEntities As New CAD.Application.DragObjectsCollection
        DragEntities.AddFullEntities(renderList)
        DragEntities.UseOverlay = True

        Return DragEntities

    End Function

    Public Overrides Function GetGripPointSnap(gripPoint As CAD.Application.GripPoint, startPoint As CAD.Geometry.PointG, newPoint As CAD.Geometry.PointG) As CAD.Application.Snap.SnapResult

        If gripPoint.ID = "CENTER" Then
            ' Grip snapping reuses the translate snap, using the delta from startPoint to
            ' newPoint.
            Return GetTranslateSnap((newPoint.X - startPoint.X), (newPoint.Y - startPoint.Y), (newPoint.Z - startPoint.Z), startPoint)
        Else
            Return Nothing

        End If

    End Function

    Public Overrides Function GetTranslateSnap(deltaX As Double, deltaY As Double, deltaZ As Double, dragPoint As CAD.Geometry.PointG) As CAD.Application.Snap.SnapResult

        ' The ghost is re-cloned from the real source on each call, so its point becomes the
        ' source point plus this delta before that single point is snapped.
        Me.ghostGasEquipment = CType(WaterSource.Clone, CAD.Document.DrawingEntities.WaterSource)
        Me.ghostGasEquipment.Point.Translate(deltaX, deltaY, deltaZ)
        Dim result As CAD.Application.Snap.SnapResult = CAD.Application.Snap.SnapCalculator.SnapPoint(SnapData, ghostGasEquipment.Point)

        Return result

    End Function

    Public Overrides Sub Render(renderer As CAD.ViewRenderer)

        MyBase.Render(renderer)

        ' Only a placed source gets the highlight: a blue 5-wide outline around its rendered
        ' bounding rectangle, inflated by 4.
        If Not WaterSource.Document Is Nothing Then

            renderer.SetPen(Drawing.Color.Blue, 5)
            Dim renderList As New Belderio.CAD.Rendering.EntityList2D
            WaterSource.DoRender2D(renderList, CAD.Document.DrawingEntities.EntityRenderingContext.WorldCoordinates)
            Dim r As New CAD.Geometry.RectangleG(renderList.BoundingRectangle)
            renderList.AddLines(r.Polygon.InflatePolygon(4).EdgeVectors)
            Dim RenderList2D As New CAD.Application.EntityRenderer(renderer)
            renderList.Render2D(RenderList2D)

        End If

    End Sub
End Class
