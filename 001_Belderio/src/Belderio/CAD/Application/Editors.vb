Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application.Snap

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A handle of an edited entity the user drags (an end point, a middle, a corner): a point with
    ''' the handle's ID and the object it belongs to.
    ''' </summary>
    Public Class GripPoint
        Inherits PointG

        Private ReadOnly m_ID As String
        Private ReadOnly m_OwnerObject As Object

        Public Sub New(ByVal point As PointG, ByVal id As String, Optional ByVal ownerObject As Object = Nothing)
            MyBase.New(point.X, point.Y, point.Z)
            m_ID = id
            m_OwnerObject = ownerObject
        End Sub

        ''' <summary>Which handle it is ("P1", "P2", "M", "CENTER" ...).</summary>
        Public ReadOnly Property ID As String
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>The object the handle belongs to, when not the edited entity itself.</summary>
        Public ReadOnly Property OwnerObject As Object
            Get
                Return m_OwnerObject
            End Get
        End Property
    End Class

    ''' <summary>The handles of an editor.</summary>
    Public Class EditorThingCollection
        Inherits System.Collections.ObjectModel.Collection(Of GripPoint)
    End Class

    ''' <summary>
    ''' Edits an entity in the drawing: draws it with its handles, moves it or one handle while
    ''' dragged (on a copy), applies the edit, deletes it, and gives its popup and tooltip.
    ''' </summary>
    Public MustInherit Class EntityEditor

#Region "Fields"
        ''' <summary>The handle being dragged, or Nothing when the whole entity is.</summary>
        Protected m_GripPoint As GripPoint
        Private m_IsDragging As Boolean
        Private m_DragStart As PointG
        Private m_PointerLocation As PointG
        Private m_MakeCopy As Boolean
#End Region

#Region "State"
        ''' <summary>True between StartDrag and EndDrag.</summary>
        Public ReadOnly Property IsDragging As Boolean
            Get
                Return m_IsDragging
            End Get
        End Property

        ''' <summary>Where the drag started.</summary>
        Public ReadOnly Property DragStart As PointG
            Get
                Return m_DragStart
            End Get
        End Property

        ''' <summary>Where the pointer is during the drag.</summary>
        Public Property PointerLocation As PointG
            Get
                Return m_PointerLocation
            End Get
            Set(ByVal value As PointG)
                m_PointerLocation = value
            End Set
        End Property

        ''' <summary>True when the drag copies the entity instead of moving it (Ctrl held).</summary>
        Public Property MakeCopy As Boolean
            Get
                Return m_MakeCopy
            End Get
            Set(ByVal value As Boolean)
                m_MakeCopy = value
            End Set
        End Property

        ''' <summary>The handle being dragged, or Nothing.</summary>
        Public ReadOnly Property DraggedGripPoint As GripPoint
            Get
                Return m_GripPoint
            End Get
        End Property
#End Region

#Region "Handles and drag"
        ''' <summary>The handles; none unless overridden.</summary>
        Public Overridable ReadOnly Property GripPoints As EditorThingCollection
            Get
                Return New EditorThingCollection
            End Get
        End Property

        ''' <summary>The handle within the snap aperture of point (the nearest), or Nothing.</summary>
        Public Function GripPointAtPoint(ByVal point As PointG) As GripPoint
            If point Is Nothing Then Return Nothing
            Dim best As GripPoint = Nothing
            Dim bestDistance = SnapCalculator.CurrentWorldSnapSize()
            For Each g In GripPoints
                Dim d = g.DistancePointToPoint(point)
                If d < bestDistance Then
                    best = g
                    bestDistance = d
                End If
            Next
            Return best
        End Function

        ''' <summary>Starts a drag at startpoint: of the handle there, else of the whole entity.</summary>
        Public Overridable Sub StartDrag(ByVal startpoint As PointG)
            m_IsDragging = True
            m_DragStart = startpoint
            m_PointerLocation = startpoint
            m_GripPoint = GripPointAtPoint(startpoint)
        End Sub

        ''' <summary>
        ''' Follows the pointer at point: the dragged handle moves there, or the entity by the
        ''' distance from the drag start; both snapped.
        ''' </summary>
        Public Sub Drag(ByVal point As PointG)
            m_PointerLocation = point
            ' A drag started with no point is a new entity's, made at the origin: it moves by the
            ' pointer's own coordinates, so it lands where the pointer is.
            If m_DragStart Is Nothing Then m_DragStart = New PointG(0, 0)
            If m_GripPoint IsNot Nothing Then
                MoveGripPoint(m_GripPoint, m_DragStart, point, GetGripPointSnap(m_GripPoint, m_DragStart, point))
            Else
                TranslateWithSnap(point.X - m_DragStart.X, point.Y - m_DragStart.Y, 0, point)
            End If
        End Sub

        ''' <summary>Ends the drag; the edit is applied when valid.</summary>
        Public Sub EndDrag()
            If Not m_IsDragging Then Exit Sub
            m_IsDragging = False
            If IsEditValid Then Apply()
            m_GripPoint = Nothing
        End Sub

        ''' <summary>Ends the drag leaving the entity as it was.</summary>
        Public Sub CancelDrag()
            m_IsDragging = False
            m_GripPoint = Nothing
        End Sub

        ''' <summary>The snap of the entity moved by the deltas while dragged at dragPoint.</summary>
        Public Overridable Function GetTranslateSnap(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal dragPoint As PointG) As SnapResult
            Return SnapCalculator.SnapPoint(GetSnapData(), dragPoint)
        End Function

        ''' <summary>The snap of gripPoint dragged from startPoint to newPoint.</summary>
        Public Overridable Function GetGripPointSnap(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG) As SnapResult
            Return SnapCalculator.SnapPoint(GetSnapData(), newPoint)
        End Function

        ''' <summary>What the edited entity snaps to; nothing unless overridden.</summary>
        Protected Overridable Function GetSnapData() As SnapData
            Return New SnapData
        End Function

        ''' <summary>Moves the edited copy by the deltas (or as snapResult says).</summary>
        Public Overridable Sub Translate(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal snapResult As SnapResult)
        End Sub

        ''' <summary>
        ''' Moves the edited copy by the deltas, snapped: the snap's offset is added when within the
        ''' aperture.
        ''' </summary>
        Public Overridable Sub TranslateWithSnap(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal dragPoint As PointG)
            Dim snap = GetTranslateSnap(deltaX, deltaY, deltaZ, dragPoint)
            If snap IsNot Nothing AndAlso snap.IsSnapped AndAlso snap.SnapOffset.Length < SnapCalculator.CurrentWorldSnapSize() Then
                Translate(deltaX + snap.SnapOffset.DeltaX, deltaY + snap.SnapOffset.DeltaY, deltaZ, snap)
            Else
                Translate(deltaX, deltaY, deltaZ, Nothing)
            End If
        End Sub

        ''' <summary>Moves gripPoint of the edited copy to newPoint.</summary>
        Public Overridable Sub MoveGripPoint(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG, ByVal snapResult As SnapResult)
        End Sub

        ''' <summary>Turns the edited copy by angleDegrees about basePoint.</summary>
        Public Overridable Sub Rotate(ByVal basePoint As PointG, ByVal angleDegrees As Double)
        End Sub

        ''' <summary>The shapes drawn while dragging; none unless overridden.</summary>
        Public Overridable Function GetDragEntities() As DragObjectsCollection
            Return New DragObjectsCollection
        End Function
#End Region

#Region "Apply and delete"
        ''' <summary>False keeps the edit from being applied.</summary>
        Public Overridable ReadOnly Property IsEditValid As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>Writes the edit into the document.</summary>
        Public Overridable Sub Apply()
        End Sub

        ''' <summary>Deletes the edited entity.</summary>
        Public Overridable Sub Delete()
        End Sub

        ''' <summary>
        ''' Handles a key while the editor is current: Delete deletes the entity in one undo step.
        ''' True when the key was used.
        ''' </summary>
        Public Overridable Function HandleKeyDown(ByVal keyCode As Keys, ByVal shift As Integer) As Boolean
            If keyCode = Keys.Delete AndAlso App.AW.CurrentDocument IsNot Nothing Then
                App.AW.BeginTransaction("Delete")
                Delete()
                App.AW.CommitTransaction()
                Return True
            End If
            Return False
        End Function
#End Region

#Region "Drawing, popup and texts"
        ''' <summary>Draws the handles (small squares).</summary>
        Public Overridable Sub Render(ByVal renderer As ViewRenderer)
            Dim half = App.AW.LengthInWorld(3)
            renderer.SetPen(Color.Blue, 1)
            renderer.SetFillColor(Color.White)
            For Each g In GripPoints
                Dim square = g.SurroundingSquare(half)
                renderer.FillPolygon(square)
                renderer.DrawPolygon(square)
            Next
        End Sub

        ''' <summary>Draws in the 3D view.</summary>
        Public Overridable Sub Render3D()
        End Sub

        ''' <summary>Called on a timer while the editor is current.</summary>
        Public Overridable Sub Pulse()
        End Sub

        ''' <summary>The tooltip shown over the entity, or Nothing.</summary>
        Public Overridable ReadOnly Property ToolTipData As Belderio.UI.ToolTipData
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The status bar text while the editor is current.</summary>
        Public Overridable ReadOnly Property StatusBarText As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>The text of the properties item of the popup.</summary>
        Protected Overridable ReadOnly Property PropertiesCaption As String
            Get
                Return "Properties..."
            End Get
        End Property

        ''' <summary>Shows the selected entities' properties (their property control for one).</summary>
        Protected Overridable Sub ShowPropertiesDialog()
            ShowPropertiesDialog(App.AW.SelectedEntities)
        End Sub

        ''' <summary>The properties item of the popup; none where the editor's caption is empty.</summary>
        Protected Overridable Function CreatePropertiesMenuItem() As MenuItemBase
            If String.IsNullOrEmpty(PropertiesCaption) Then Return Nothing
            Return New CommandMenuItem(New ButtonCommand(PropertiesCaption, Nothing, AddressOf ShowPropertiesDialog))
        End Function

        ''' <summary>The popup of the entity: empty; editors add their own items (Delete where they offer it, else the step's).</summary>
        Protected Overridable Function CreatePopup() As MenuItemCollection
            Return New MenuItemCollection
        End Function

        ''' <summary>The popup with the properties item last.</summary>
        Public Function PopupItems() As MenuItemCollection
            RecordPopupMenuPoint()
            Dim items = CreatePopup()
            Dim properties = CreatePropertiesMenuItem()
            If properties IsNot Nothing Then
                items.AddSeparator()
                items.Add(properties)
            End If
            Return items
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Edits several entities at once: the drag moves them all and Apply writes the move into each.
    ''' </summary>
    Public Class CompositeEntityEditor
        Inherits EntityEditor

        ''' <summary>The entities edited.</summary>
        Protected m_entities As EntityCollection
        Private m_DeltaX, m_DeltaY As Double

        Public Sub New(ByVal entities As EntityCollection)
            m_entities = entities
        End Sub

        Public Overrides Sub Translate(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal snapResult As SnapResult)
            m_DeltaX = deltaX
            m_DeltaY = deltaY
        End Sub

        ''' <summary>Moves every entity by the dragged distance (within the caller's transaction).</summary>
        Public Overrides Sub Apply()
            If m_DeltaX = 0 AndAlso m_DeltaY = 0 Then Exit Sub
            For Each entity As CADEntity In m_entities
                entity.OpenForWrite()
                entity.Translate(m_DeltaX, m_DeltaY)
            Next
            m_DeltaX = 0
            m_DeltaY = 0
        End Sub

        Public Overrides Sub Delete()
            For Each entity As CADEntity In m_entities.ToList()
                entity.Delete()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Edits an entity shaped by a polygon (its Polygon property): corners are handles; the drag
    ''' changes a copy of the polygon (m_dragpolygon) and Apply writes it back through OnApply.
    ''' </summary>
    Public Class PolygonObjectEditor
        Inherits EntityEditor

        Private ReadOnly m_Entity As CADEntity
        ''' <summary>The polygon as dragged.</summary>
        Protected m_dragpolygon As Polygon
        Private m_StartPolygon As Polygon

        ''' <summary>entity must have a Polygon property.</summary>
        Public Sub New(ByVal entity As CADEntity)
            m_Entity = entity
            m_dragpolygon = EntityPolygon.Clone()
        End Sub

        ''' <summary>The entity edited.</summary>
        Public ReadOnly Property Entity As CADEntity
            Get
                Return m_Entity
            End Get
        End Property

        Private Property EntityPolygon As Polygon
            Get
                Return CObj(m_Entity).Polygon
            End Get
            Set(ByVal value As Polygon)
                CObj(m_Entity).Polygon = value
            End Set
        End Property

        Public Overrides ReadOnly Property GripPoints As EditorThingCollection
            Get
                Dim result As New EditorThingCollection
                For i = 0 To m_dragpolygon.Points.Count - 1
                    result.Add(New GripPoint(m_dragpolygon.Points(i), i.ToString()))
                Next
                Return result
            End Get
        End Property

        Public Overrides Sub StartDrag(ByVal startpoint As PointG)
            m_StartPolygon = EntityPolygon.Clone()
            m_dragpolygon = m_StartPolygon.Clone()
            MyBase.StartDrag(startpoint)
        End Sub

        Protected Overrides Function GetSnapData() As SnapData
            Dim data As New SnapData
            If App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.CurrentFloorplan IsNot Nothing Then
                For Each e As CADEntity In App.AW.CurrentDocument.CurrentFloorplan.Entities
                    If e Is m_Entity Then Continue For
                    Dim poly = TryCast(CallByNameSafe(e, "Polygon"), Polygon)
                    If poly IsNot Nothing Then
                        data.SnapPoints.AddPoints(poly.Points)
                        data.SnapVectors.Add(poly.EdgeVectors)
                    End If
                Next
            End If
            Return data
        End Function

        Private Shared Function CallByNameSafe(ByVal o As Object, ByVal name As String) As Object
            Dim p = o.GetType().GetProperty(name)
            If p Is Nothing Then Return Nothing
            Return p.GetValue(o, Nothing)
        End Function

        Public Overrides Sub Translate(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal snapResult As SnapResult)
            If m_StartPolygon Is Nothing Then m_StartPolygon = EntityPolygon.Clone()
            m_dragpolygon = m_StartPolygon.Clone()
            m_dragpolygon.Points.Translate(deltaX, deltaY)
        End Sub

        Public Overrides Sub MoveGripPoint(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG, ByVal snapResult As SnapResult)
            If m_StartPolygon Is Nothing Then m_StartPolygon = EntityPolygon.Clone()
            m_dragpolygon = m_StartPolygon.Clone()
            Dim target = If(snapResult IsNot Nothing AndAlso snapResult.IsSnapped, snapResult.SnappedLocation, newPoint)
            Dim index = CInt(gripPoint.ID)
            If index >= 0 AndAlso index < m_dragpolygon.Points.Count Then m_dragpolygon.Points(index).SetEqualTo(target)
        End Sub

        Public Overrides Function GetDragEntities() As DragObjectsCollection
            Dim result As New DragObjectsCollection
            result.AddVectors(m_dragpolygon.EdgeVectors, 2, Color.Black)
            Return result
        End Function

        ''' <summary>
        ''' Writes the dragged polygon into the entity, within the caller's transaction or, with
        ''' none open, in one of its own named after the entity ("Edit Room").
        ''' </summary>
        Public Overrides Sub Apply()
            Dim doc = App.AW.CurrentDocument
            Dim own = doc IsNot Nothing AndAlso Not doc.UndoManager.InTransaction
            If own Then App.AW.BeginTransaction("Edit " & m_Entity.GetType().Name)
            Dim oldPolygon = EntityPolygon.Clone()
            OnApply(oldPolygon, m_dragpolygon.Clone())
            m_StartPolygon = Nothing
            If own Then App.AW.CommitTransaction()
        End Sub

        ''' <summary>Sets the entity's polygon to newPolygon.</summary>
        Protected Overridable Sub OnApply(ByVal oldPolygon As Polygon, ByVal newPolygon As Polygon)
            m_Entity.OpenForWrite()
            EntityPolygon = newPolygon
        End Sub

        Public Overrides Sub Delete()
            m_Entity.Delete()
        End Sub

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            renderer.SetPen(Color.Blue, 2)
            renderer.DrawPolygon(m_dragpolygon)
            MyBase.Render(renderer)
        End Sub
    End Class

    ''' <summary>
    ''' The operation that drags an editor's entity: it follows the mouse from startPoint (or, with
    ''' none, from the origin where a new entity is made, so a click places it at the pointer) and
    ''' applies the edit when the button is released.
    ''' </summary>
    Public Class DragEntityBase
        Inherits DrawingOperationBase

        Private ReadOnly m_Editor As EntityEditor
        Private ReadOnly m_StartPoint As PointG

        Public Sub New(ByVal editor As EntityEditor, ByVal startPoint As PointG)
            m_Editor = editor
            m_StartPoint = startPoint
        End Sub

        ''' <summary>The editor dragged.</summary>
        Public ReadOnly Property Editor As EntityEditor
            Get
                Return m_Editor
            End Get
        End Property

        Public Overrides Sub Start()
            MyBase.Start()
            If m_StartPoint IsNot Nothing Then m_Editor.StartDrag(m_StartPoint)
        End Sub

        Public Overrides Sub MouseMove(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double)
            Dim p As New PointG(wx, wy)
            If Not m_Editor.IsDragging Then m_Editor.StartDrag(m_StartPoint)
            m_Editor.MakeCopy = (Control.ModifierKeys And Keys.Control) = Keys.Control
            m_Editor.Drag(p)
            RefreshWorkspace()
        End Sub

        ''' <summary>Releasing the button applies the edit and ends the drag.</summary>
        Public Overrides Sub MouseUp(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double)
            If button <> MouseButtons.Left Then Exit Sub
            ' A click on a placed entity that did not move it is no edit.
            If m_StartPoint IsNot Nothing AndAlso m_StartPoint.DistancePointToPoint(New PointG(wx, wy)) < App.AW.LengthInWorld(2) Then
                m_Editor.CancelDrag()
                RaiseEventDone()
                Exit Sub
            End If
            If Not m_Editor.IsDragging Then m_Editor.StartDrag(m_StartPoint)
            m_Editor.Drag(New PointG(wx, wy))
            m_Editor.EndDrag()
            RaiseEventDone()
        End Sub

        Public Overrides Sub Paint(ByVal renderer As ViewRenderer)
            Dim shapes = m_Editor.GetDragEntities()
            If shapes IsNot Nothing Then shapes.Render(renderer)
        End Sub
    End Class

End Namespace
