' Edits one duct riser through a clone, and copies the clone's point back to the original only in
' Apply. The constructor gathers snap targets once: risers on the floors directly above and below,
' open ends and segments of ducting paths, and apparent vectors from risers on the current floor.
' During a drag, GetTranslateSnap rebuilds the clone from the original plus the offset, Translate
' sets the clone's point, and GetDragEntities previews it. Apply then adds a new riser or rewrites
' an existing one, and DefInfo fills in sizes and system type.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.UI

Public Class AirDuctRiserEditor
    Inherits EntityEditor

    ''' <summary>
    ''' The original's point at construction. DefInfo compares against it, so sizes are re-derived
    ''' only after the riser has actually moved.
    ''' </summary>
    Private m_ducRiserPriorPoint As PointG
    ''' <summary>
    ''' The riser being edited; having no Document marks it as a new riser that Apply must add.
    ''' </summary>
    Private m_origDuctRiser As DuctRiser
    ''' <summary>
    ''' Working clone that drags move, and whose point Apply, IsEditValid and DefInfo read.
    ''' </summary>
    Private m_duct As DuctRiser
    Private m_snapData As New Snap.SnapData

    Private _EntityCollectionAboveFloor As EntityCollection
    Private _EntityCollectionBelowFloor As EntityCollection
    ''' <summary>
    ''' Every riser on the current floorplan at construction, used by IsEditValid to reject a
    ''' duplicate location.
    ''' </summary>
    Private _EntityCollection As New EntityCollection

    Public Sub New(ByVal entity As DuctRiser)

        MyBase.New()

        m_origDuctRiser = entity
        m_duct = CType(m_origDuctRiser.Clone, DuctRiser)
        m_ducRiserPriorPoint = m_origDuctRiser.Point.Clone

        For Each dR As DuctRiser In App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(DuctRiser))
            m_snapData.ApparentVectors.Add(dR.Point.GetXYUnitVectorsAtPoint)
            Me._EntityCollection.Add(dR)
        Next

        ' Risers one floor away become snap points, and the same collections later feed the size
        ' lookup in DefInfo.
        _EntityCollectionBelowFloor = DefBelowFloorCollection()
        For Each ductR As DuctRiser In _EntityCollectionBelowFloor
            m_snapData.SnapPoints.Add(ductR.Point)
        Next

        _EntityCollectionAboveFloor = DefAboveFloorCollection()
        For Each ductR As DuctRiser In _EntityCollectionAboveFloor
            m_snapData.SnapPoints.Add(ductR.Point)
        Next

        For Each duct As AirDuct In App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(AirDuct))
            ' Only ducting-domain paths count. Only ends whose node has degree 1 become snap
            ' points, and null nodes are skipped.
            If duct.Domain = ConnectorSystemDomain.Ducting Then
                If duct.StartNode IsNot Nothing Then
                    If duct.StartNode.Degree = 1 Then m_snapData.SnapPoints.Add(duct.Path.StartPoint)
                End If
                If duct.EndNode IsNot Nothing Then
                    If duct.EndNode.Degree = 1 Then m_snapData.SnapPoints.Add(duct.Path.EndPoint)
                End If

                For Each vect In duct.Path.Tesselate.SequentialVectorization
                    m_snapData.SnapVectors.Add(vect)
                Next
            End If
        Next
        m_snapData.FilterToViewport = True
    End Sub

    ''' <summary>
    ''' Uses the riser's own floorplan, or the current one when the riser has none yet. Returns an
    ''' empty collection when there is no floor below.
    ''' </summary>
    Private Function DefBelowFloorCollection() As EntityCollection

        Dim lst As New EntityCollection
        Dim floor = m_origDuctRiser.Floorplan
        If floor Is Nothing Then floor = App.AW.CurrentDocument.CurrentFloorplan
        Dim entco As New EntityCollection
        If floor.FloorplanBelow IsNot Nothing Then
            lst = floor.FloorplanBelow.Entities.EntitiesByType(GetType(DuctRiser))
            For Each ductR As DuctRiser In lst
                entco.Add(ductR)
            Next
        End If
        Return entco
    End Function

    ''' <summary>
    ''' Mirrors DefBelowFloorCollection for the floorplan above; empty when there is none.
    ''' </summary>
    Private Function DefAboveFloorCollection() As EntityCollection

        Dim lst As New EntityCollection
        Dim floor = m_origDuctRiser.Floorplan
        If floor Is Nothing Then floor = App.AW.CurrentDocument.CurrentFloorplan
        Dim entco As New EntityCollection
        If floor.FloorplanAbove IsNot Nothing Then
            lst = floor.FloorplanAbove.Entities.EntitiesByType(GetType(DuctRiser))
            For Each ductR As DuctRiser In lst
                entco.Add(ductR)
            Next
        End If
        Return entco
    End Function

    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Dim pts As New EditorThingCollection
            ' A riser not yet in a document gets no grips; otherwise it gets one "CENTER" grip,
            ' which MoveGripPoint and GetGripPointSnap recognise.
            If m_origDuctRiser.Document IsNot Nothing Then
                pts.Add(New GripPointSingleOnly(Me.m_origDuctRiser.Point, "CENTER"))
            End If

            Return pts
        End Get
    End Property

    Public Overrides ReadOnly Property IsEditValid As Boolean
        Get
            'check for duplicate point
            For Each ductR As DuctRiser In Me._EntityCollection
                ' The edit is rejected when the clone sits exactly on another riser of this floor.
                ' The original itself is skipped, so an unmoved riser stays valid.
                If m_duct.Point.IsEqualTo(ductR.Point) And
                    m_origDuctRiser IsNot ductR Then
                    Return False
                End If
            Next

            Return MyBase.IsEditValid
        End Get
    End Property
    Public Overrides Sub Apply()
        ' A riser without a document is new: its point is set and it is added to the current
        ' floorplan in one transaction, then the view is refreshed.
        If Me.m_origDuctRiser.Document Is Nothing Then  'Add new DuctRiser

            App.AW.BeginTransaction("Add Riser")
            m_origDuctRiser.Point = Me.m_duct.Point.Clone
            App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(m_origDuctRiser)

            DefInfo()

            App.AW.CommitTransaction()
            App.AW.CurrentView.RefreshView()
            Return
        Else
            App.AW.BeginTransaction("Edit Riser")
            m_origDuctRiser.OpenForWrite()

            m_origDuctRiser.Point = Me.m_duct.Point.Clone

            DefInfo()

            App.AW.CommitTransaction()
            Return
        End If

    End Sub

    ''' <summary>
    ''' Runs only after a move. It first tries risers one floor away; if none shares the point, the
    ''' first ducting path at that 2D point supplies both sizes and the system type. A move onto
    ''' empty space changes nothing.
    ''' </summary>
    Private Sub DefInfo()

        'and or finds an existing duct riser at the duct riser location
        If Not Me.m_duct.Point.IsEqualTo(m_ducRiserPriorPoint) Then
            ' The above-floor collection is passed second and the below-floor one third, so
            ' below-floor risers are searched first.
            If Not SetDuctRiserInfoAtExistingDuctAboveBelowFloor(m_origDuctRiser, Me._EntityCollectionAboveFloor, Me._EntityCollectionBelowFloor) Then
                Dim pl = App.AW.CurrentDocument.CurrentFloorplan.GetPathEntities(ConnectorSystemDomain.Ducting).FindEntitiesAtPoint2D(m_duct.Point)
                If pl.Count > 0 Then
                    'grab duct size
                    Dim duct = CType(pl.Item(0), AirDuct)

                    ' A null duct size leaves the existing sizes alone, while the system type
                    ' still updates.
                    If duct.DuctSize IsNot Nothing Then
                        m_origDuctRiser.DuctSize_Up = duct.DuctSize.Clone
                        m_origDuctRiser.DuctSize_Down = duct.DuctSize.Clone
                    End If
                    m_origDuctRiser.SystemType = duct.PathSystem
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The second collection is searched first, and a riser there at the same point gives its up
    ''' size as this riser's down size. Only when none matches is the first collection searched for
    ''' an up size. Returns True for a match in either collection.
    ''' </summary>
    Private Shared Function SetDuctRiserInfoAtExistingDuctAboveBelowFloor(ductRiser As DuctRiser, ductRiserCollectionBelowFloorplan As EntityCollection, ductRiserCollectionAboveFloorplan As EntityCollection) As Boolean

        Dim yesDuctRiserBelowExists As Boolean = False
        If ductRiserCollectionAboveFloorplan IsNot Nothing Then
            For Each ductR As DuctRiser In ductRiserCollectionAboveFloorplan

                If ductR.Point.IsEqualTo(ductRiser.Point) Then
                    ductRiser.DuctSize_Down = ductR.DuctSize_Up
                    ductRiser.SystemType = ductR.SystemType
                    yesDuctRiserBelowExists = True
                    Exit For
                End If
            Next
        End If

        ' The second search runs only when the first found nothing, so the first collection wins
        ' when both hold a riser at that point. Only the first match in each collection is used.
        If Not yesDuctRiserBelowExists AndAlso ductRiserCollectionBelowFloorplan IsNot Nothing Then
            For Each ductR As DuctRiser In ductRiserCollectionBelowFloorplan
                If ductR.Point.IsEqualTo(ductRiser.Point) Then
                    ductRiser.DuctSize_Up = ductR.DuctSize_Down
                    ductRiser.SystemType = ductR.SystemType
                    yesDuctRiserBelowExists = True
                    Exit For
                End If
            Next
        End If


        Return yesDuctRiserBelowExists
    End Function


    Public Overrides Sub Delete()
        m_origDuctRiser.Delete()
    End Sub

    Public Overrides Sub MoveGripPoint(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG, SnapResult As Snap.SnapResult)
        If gripPoint.ID = "CENTER" Then
            ' The grip offset moves the whole riser; a grip moved from (0,0,0) to (3,4,0)
            ' translates it by (3,4,0).
            Dim vect As New Vector(startPoint, newPoint)
            Translate(vect.DeltaX, vect.DeltaY, vect.DeltaZ, SnapResult)
        End If
    End Sub

    Public Overrides Sub Rotate(basePoint As PointG, angleDegrees As Double)
    End Sub

    Protected Overrides Function CreatePopup() As MenuItemCollection
        Dim miCol As New MenuItemCollection
        ' The base menu replaces the new collection, so no riser-specific entries are added.
        miCol = MyBase.CreatePopup()
        Return miCol
    End Function

    ''' <summary>
    ''' The transaction opens and commits even when newSize is not a duct size, and then nothing is
    ''' written. ChangeDuctSizeDown does the same for the down size.
    ''' </summary>
    Private Sub ChangeDuctSize(newSize As Object)

        App.AW.BeginTransaction("Change Duct Size")

        If TypeOf newSize Is Duct.DuctSize Then
            m_origDuctRiser.OpenForWrite()
            m_origDuctRiser.DuctSize_Up = CType(newSize, Duct.DuctSize)
        End If

        App.AW.CommitTransaction()

    End Sub

    Private Sub ChangeDuctSizeDown(newSize As Object)

        App.AW.BeginTransaction("Change Duct Size")

        If TypeOf newSize Is Duct.DuctSize Then
            m_origDuctRiser.OpenForWrite()
            m_origDuctRiser.DuctSize_Down = CType(newSize, Duct.DuctSize)
        End If

        App.AW.CommitTransaction()

    End Sub

    Public Overrides Sub Translate(deltaX As Double, deltaY As Double, deltaZ As Double, SnapResult As Snap.SnapResult)
        ' The offset is applied to the original's point, not the clone's, so deltas measure from
        ' the drag start: two calls with (1,0,0) leave the riser 1 unit right, not 2.
        Dim point As PointG = Me.m_origDuctRiser.Point.Clone
        point.Translate(deltaX, deltaY, deltaZ)

        Me.m_duct.Point = point
    End Sub

    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Dim lst As New Rendering.EntityList2D
        ' The clone is attached to the current document before rendering, then drawn as an overlay
        ' at its dragged position.
        m_duct.Document = App.AW.CurrentDocument
        m_duct.DoRender2D(lst)

        Dim drglst As New DragObjectsCollection
        drglst.AddFullEntities(lst)
        drglst.UseOverlay = True

        Return drglst

    End Function

    Public Overrides Function GetGripPointSnap(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG) As Snap.SnapResult
        If gripPoint.ID = "CENTER" Then
            Return GetTranslateSnap(newPoint.X - startPoint.X, newPoint.Y - startPoint.Y, newPoint.Z - startPoint.Z, startPoint)
        End If
        Return Nothing
    End Function

    Public Overrides Function GetTranslateSnap(deltaX As Double, deltaY As Double, deltaZ As Double, dragPoint As PointG) As Snap.SnapResult
        ' A fresh clone is taken on each call so the offset never stacks on an earlier drag
        ' position. The snap is computed from the unsnapped, translated point.
        Me.m_duct = CType(Me.m_origDuctRiser.Clone, DuctRiser)
        Me.m_duct.Point.Translate(deltaX, deltaY, deltaZ)

        Return Snap.SnapCalculator.SnapPoint(Me.m_snapData, m_duct.Point)
    End Function

    Public Overrides Sub Render(renderer As ViewRenderer)
        MyBase.Render(renderer)
        If Me.m_origDuctRiser.Document Is Nothing Then Return

        renderer.SetPen(Color.Blue, 5)

        Dim lst As New Rendering.EntityList2D
        Me.m_origDuctRiser.DoRender2D(lst)

        ' The highlight is the riser's rendered bounding rectangle, inflated by 2 and added as
        ' edge lines to the riser's own geometry.
        Dim rect = lst.BoundingRectangle
        Dim poly = New RectangleG(rect).Polygon
        Dim inflatedPoly = GeneralFunctions.InflatePolygon(poly, 2)
        Dim rectPolyVects = inflatedPoly.EdgeVectors
        lst.AddLines(rectPolyVects)

        Dim RR2 As New EntityRenderer(renderer)
        lst.Render2D(RR2, 0, 0, 1, 1, 0)

    End Sub

End Class
