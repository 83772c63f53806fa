Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application.Snap

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A view that runs drawing operations and editors (the drawing viewport).
    ''' </summary>
    Public Interface IOperationHost
        ''' <summary>Cancels the running operations and starts operation.</summary>
        Sub StartDrawingOperation(ByVal operation As DrawingOperationBase)
        ''' <summary>Starts operation on top of the running one, which resumes when it is done.</summary>
        Sub StartSubDrawingOperation(ByVal operation As DrawingOperationBase)
        ''' <summary>Cancels the running operations.</summary>
        Sub CancelDrawingOperation()
        ''' <summary>Makes editor the current one.</summary>
        Sub StartEntityEditor(ByVal editor As EntityEditor)
    End Interface

    ''' <summary>
    ''' A job done in the drawing with the mouse (pick a point, draw a polyline ...). The drawing
    ''' view hands it the mouse and keys while it runs and draws what it paints over the drawing;
    ''' it ends by raising Done. Escape or Cancel end it without a result.
    ''' </summary>
    Public MustInherit Class DrawingOperationBase
        Implements IViewInputHandler

#Region "Fields"
        ''' <summary>The control showing the drawing the operation runs in.</summary>
        Protected m_Workspace As CADViewer2
        Private m_Running As Boolean
#End Region

#Region "Events"
        ''' <summary>Raised when the operation has ended, finished or cancelled.</summary>
        Public Event Done As EventHandler
        ''' <summary>Raised when the operation hands over to another operation.</summary>
        Public Event NewOperation(ByVal sender As Object, ByVal operation As DrawingOperationBase)
        ''' <summary>Raised when the operation tells the user what to do next.</summary>
        Public Event Instruction(ByVal sender As Object, ByVal text As String)
#End Region

        ''' <summary>The name of the operation (undo step, status bar).</summary>
        Public Overridable ReadOnly Property OperationText As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>The control showing the drawing; redrawn when the operation's shapes change.</summary>
        Public Property Workspace As CADViewer2
            Get
                Return m_Workspace
            End Get
            Set(ByVal value As CADViewer2)
                m_Workspace = value
            End Set
        End Property

        ''' <summary>True from Start until the operation ends.</summary>
        Public ReadOnly Property IsRunning As Boolean
            Get
                Return m_Running
            End Get
        End Property

        ''' <summary>Called when the operation begins.</summary>
        Public Overridable Sub Start()
            m_Running = True
        End Sub

        ''' <summary>Ends the operation without a result.</summary>
        Public Overridable Sub Cancel()
            RaiseEventDone()
        End Sub

        ''' <summary>Ends the operation (once).</summary>
        Protected Sub RaiseEventDone()
            If Not m_Running Then Exit Sub
            m_Running = False
            RaiseEvent Done(Me, EventArgs.Empty)
            RefreshWorkspace()
        End Sub

        ''' <summary>Hands over to operation.</summary>
        Protected Sub RaiseEventNewOperation(ByVal operation As DrawingOperationBase)
            RaiseEvent NewOperation(Me, operation)
        End Sub

        ''' <summary>Tells the user text.</summary>
        Protected Sub RaiseEventInstruction(ByVal text As String)
            RaiseEvent Instruction(Me, text)
        End Sub

        ''' <summary>Redraws the drawing.</summary>
        Protected Sub RefreshWorkspace()
            If m_Workspace IsNot Nothing Then m_Workspace.Invalidate()
        End Sub

        ''' <summary>Draws the operation's shapes over the drawing.</summary>
        Public Overridable Sub Paint(ByVal renderer As ViewRenderer)
        End Sub

        ''' <summary>Draws the operation's shapes in the 3D view.</summary>
        Public Overridable Sub Paint3D()
        End Sub

        ''' <summary>Draws over everything else, after Paint.</summary>
        Public Overridable Sub RenderOverlay(ByVal renderer As ViewRenderer)
        End Sub

        ''' <summary>A control shown beside the drawing while the operation runs, or Nothing.</summary>
        Public Overridable Function ToolWindow() As Control
            Return Nothing
        End Function

        ''' <summary>Called on a timer while the operation runs (blinking shapes).</summary>
        Public Overridable Sub Pulse()
        End Sub

        ''' <summary>The popup shown on a right click; Cancel unless overridden.</summary>
        Protected Overridable Function GetPopupItems() As MenuItemCollection
            Dim items As New MenuItemCollection
            items.Add(New ButtonCommand("Cancel", Nothing, AddressOf Cancel))
            Return items
        End Function

        ''' <summary>The popup of the operation, as a right click shows it.</summary>
        Public Function PopupItems() As MenuItemCollection
            Return GetPopupItems()
        End Function

        Public Overridable Sub MouseDown(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double) Implements IViewInputHandler.MouseDown
        End Sub

        Public Overridable Sub MouseMove(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double) Implements IViewInputHandler.MouseMove
        End Sub

        Public Overridable Sub MouseUp(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double) Implements IViewInputHandler.MouseUp
        End Sub

        ''' <summary>Escape cancels the operation.</summary>
        Public Overridable Sub KeyDown(ByVal key As Keys, ByVal modifiers As Integer) Implements IViewInputHandler.KeyDown
            If key = Keys.Escape Then Cancel()
        End Sub
    End Class

    ''' <summary>
    ''' An operation that picks one point: the point snaps to what SetupSnap gathers, the shapes of
    ''' GetDragObjects follow the mouse, and a left click on a point ValidatePoint accepts calls
    ''' Finish and ends the operation.
    ''' </summary>
    Public MustInherit Class PickSinglePointOperation
        Inherits DrawingOperationBase

        ''' <summary>What the point snaps to.</summary>
        Protected m_SnapData As New SnapData
        ''' <summary>The shapes following the mouse.</summary>
        Protected m_DragObjects As New DragObjectsCollection
        Private m_SelectedPoint As PointG
        Private m_Pointer As PointG

        ''' <summary>The point picked.</summary>
        Public ReadOnly Property SelectedPoint As PointG
            Get
                Return m_SelectedPoint
            End Get
        End Property

        ''' <summary>Where the snapped pointer is now.</summary>
        Public ReadOnly Property PointerLocation As PointG
            Get
                Return m_Pointer
            End Get
        End Property

        Public Overrides Sub Start()
            MyBase.Start()
            m_SnapData = New SnapData
            SetupSnap()
        End Sub

        ''' <summary>Gathers what the point snaps to into m_SnapData.</summary>
        Protected Overridable Sub SetupSnap()
        End Sub

        ''' <summary>False refuses point.</summary>
        Protected Overridable Function ValidatePoint(ByVal point As PointG) As Boolean
            Return True
        End Function

        ''' <summary>Does the operation's work with the picked point.</summary>
        Protected Overridable Sub Finish()
        End Sub

        ''' <summary>The point raw snaps to.</summary>
        Protected Overridable Function SnapPoint(ByVal raw As PointG) As SnapResult
            Return SnapCalculator.SnapPoint(m_SnapData, raw)
        End Function

        ''' <summary>The shapes drawn with the pointer at point; none unless overridden.</summary>
        Protected Overridable Function GetDragObjects(ByVal point As PointG, ByVal snap As SnapResult) As DragObjectsCollection
            Return New DragObjectsCollection
        End Function

        ''' <summary>Builds the shapes for the pointer again and redraws.</summary>
        Protected Sub RefreshDrag()
            If m_Pointer Is Nothing Then Exit Sub
            m_DragObjects = GetDragObjects(m_Pointer, SnapPoint(m_Pointer))
            RefreshWorkspace()
        End Sub

        Public Overrides Sub MouseMove(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double)
            Dim snap = SnapPoint(New PointG(wx, wy))
            m_Pointer = snap.SnappedLocation
            m_DragObjects = If(GetDragObjects(m_Pointer, snap), New DragObjectsCollection)
            RefreshWorkspace()
        End Sub

        Public Overrides Sub MouseDown(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double)
            If button <> MouseButtons.Left Then Exit Sub
            Dim p = SnapPoint(New PointG(wx, wy)).SnappedLocation
            If Not ValidatePoint(p) Then Exit Sub
            PickPoint(p)
        End Sub

        ''' <summary>Takes p as the picked point.</summary>
        Protected Overridable Sub PickPoint(ByVal p As PointG)
            m_SelectedPoint = p
            Finish()
            RaiseEventDone()
        End Sub

        Public Overrides Sub Paint(ByVal renderer As ViewRenderer)
            If m_DragObjects IsNot Nothing Then m_DragObjects.Render(renderer)
        End Sub
    End Class

    ''' <summary>
    ''' An operation that picks two points: after each point OnPointAdded is called; after the
    ''' second OnFinish (which calls Finish) ends it. CurrentVector runs from the first point to the
    ''' pointer.
    ''' </summary>
    Public MustInherit Class PickTwoPointOperation
        Inherits PickSinglePointOperation

        Private ReadOnly m_SelectedPoints As New PointCollection

        ''' <summary>The points picked so far.</summary>
        Public ReadOnly Property SelectedPoints As PointCollection
            Get
                Return m_SelectedPoints
            End Get
        End Property

        ''' <summary>From the first point to the pointer; Nothing before the first point.</summary>
        Public ReadOnly Property CurrentVector As Vector
            Get
                If m_SelectedPoints.Count = 0 OrElse PointerLocation Is Nothing Then Return Nothing
                Return New Vector(m_SelectedPoints(0).Clone(), PointerLocation.Clone())
            End Get
        End Property

        Public Overrides Sub Start()
            m_SelectedPoints.Clear()
            MyBase.Start()
        End Sub

        ''' <summary>Called after each point is added.</summary>
        Public Overridable Sub OnPointAdded(ByVal point As PointG)
        End Sub

        ''' <summary>Called with both points: runs Finish and ends the operation.</summary>
        Protected Overridable Sub OnFinish()
            Finish()
            RaiseEventDone()
        End Sub

        Protected Overrides Sub PickPoint(ByVal p As PointG)
            m_SelectedPoints.Add(p)
            OnPointAdded(p)
            If Not IsRunning Then Exit Sub
            If m_SelectedPoints.Count >= 2 Then
                OnFinish()
            Else
                RefreshDrag()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' An operation that draws a polyline: each accepted click adds a point; a click on a
    ''' termination point, a double point, Enter or Finish in the popup ends it and calls Finish;
    ''' Backspace takes the last point back.
    ''' </summary>
    Public MustInherit Class DrawPolyline
        Inherits DrawingOperationBase

#Region "Fields"
        ''' <summary>What the points snap to.</summary>
        Protected m_SnapData As New SnapData
        ''' <summary>The points drawn so far.</summary>
        Protected m_DefinedPoints As New PointCollection
        ''' <summary>The shapes following the mouse.</summary>
        Protected m_DragObjects As New DragObjectsCollection
        Private m_Pointer As PointG
#End Region

        ''' <summary>True lets the polyline cross itself.</summary>
        Public Property AllowOverlap As Boolean

        ''' <summary>Where the snapped pointer is now.</summary>
        Public ReadOnly Property PointerLocation As PointG
            Get
                Return m_Pointer
            End Get
        End Property

        ''' <summary>From the last point to the pointer; Nothing before the first point.</summary>
        Public ReadOnly Property CurrentVector As Vector
            Get
                If m_DefinedPoints.Count = 0 OrElse m_Pointer Is Nothing Then Return Nothing
                Return New Vector(m_DefinedPoints.LastPoint.Clone(), m_Pointer.Clone())
            End Get
        End Property

        ''' <summary>Starts with the points already set (an operation made with its start point keeps it).</summary>
        Public Overrides Sub Start()
            MyBase.Start()
            m_SnapData = New SnapData
            SetupSnap()
        End Sub

        ''' <summary>Gathers what the points snap to into m_SnapData (again after each point).</summary>
        Protected Overridable Sub SetupSnap()
        End Sub

        ''' <summary>False refuses point.</summary>
        Protected Overridable Function ValidatePoint(ByVal point As PointG) As Boolean
            If AllowOverlap OrElse m_DefinedPoints.Count < 2 Then Return True
            ' The new leg may not cross the legs drawn before (it may touch the last one).
            Dim leg As New Vector(m_DefinedPoints.LastPoint, point)
            Dim legs = m_DefinedPoints.SequentialVectorization()
            For i = 0 To legs.Count - 2
                If leg.IntersectPoint(legs(i), False) IsNot Nothing Then Return False
            Next
            Return True
        End Function

        ''' <summary>True when point ends the drawing.</summary>
        Protected Overridable Function IsTerminationPoint(ByVal point As PointG) As Boolean
            Return m_SnapData.TerminationPoints.Includes(point)
        End Function

        ''' <summary>Called after each point is added.</summary>
        Public Overridable Sub OnPointAdded(ByVal point As PointG)
        End Sub

        ''' <summary>Does the operation's work with the points drawn.</summary>
        Protected Overridable Sub Finish()
        End Sub

        ''' <summary>The point raw snaps to: from the last point once there is one.</summary>
        Protected Overridable Function SnapPoint(ByVal raw As PointG) As SnapResult
            If m_DefinedPoints.Count > 0 Then Return SnapCalculator.SnapPolylineDraw(m_SnapData, m_DefinedPoints.LastPoint, raw)
            Return SnapCalculator.SnapPoint(m_SnapData, raw)
        End Function

        ''' <summary>The shapes drawn with the pointer at point: the legs and the leg to the pointer.</summary>
        Protected Overridable Function GetDragObjects(ByVal point As PointG, ByVal snap As SnapResult) As DragObjectsCollection
            Dim result As New DragObjectsCollection
            result.AddVectors(m_DefinedPoints.SequentialVectorization(), 1, Color.Black)
            If m_DefinedPoints.Count > 0 Then result.AddVector(New Vector(m_DefinedPoints.LastPoint.Clone(), point.Clone()), 1, Color.Gray)
            Return result
        End Function

        ''' <summary>Builds the shapes for the pointer again and redraws.</summary>
        Protected Sub RefreshDrag()
            If m_Pointer Is Nothing Then Exit Sub
            m_DragObjects = GetDragObjects(m_Pointer, SnapPoint(m_Pointer))
            RefreshWorkspace()
        End Sub

        ''' <summary>Ends the drawing: Finish with the points, then Done.</summary>
        Public Sub FinishDrawing()
            If Not IsRunning Then Exit Sub
            Finish()
            RaiseEventDone()
        End Sub

        ''' <summary>Takes the last point back.</summary>
        Public Sub RemoveLastPoint()
            If m_DefinedPoints.Count = 0 Then Exit Sub
            m_DefinedPoints.RemoveLast()
            m_SnapData = New SnapData
            SetupSnap()
            RefreshDrag()
        End Sub

        ''' <summary>Adds p (when accepted); a termination point or a point twice ends the drawing.</summary>
        Public Sub AddPoint(ByVal p As PointG)
            If m_DefinedPoints.Count > 0 AndAlso m_DefinedPoints.LastPoint.IsEqualTo(p) Then
                If m_DefinedPoints.Count > 1 Then FinishDrawing()
                Exit Sub
            End If
            If Not ValidatePoint(p) Then Exit Sub
            Dim terminates = m_DefinedPoints.Count > 0 AndAlso IsTerminationPoint(p)
            m_DefinedPoints.Add(p)
            OnPointAdded(p)
            If Not IsRunning Then Exit Sub
            If terminates Then
                FinishDrawing()
            Else
                m_SnapData = New SnapData
                SetupSnap()
                RefreshDrag()
            End If
        End Sub

        Public Overrides Sub MouseMove(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double)
            Dim snap = SnapPoint(New PointG(wx, wy))
            m_Pointer = snap.SnappedLocation
            m_DragObjects = If(GetDragObjects(m_Pointer, snap), New DragObjectsCollection)
            RefreshWorkspace()
        End Sub

        Public Overrides Sub MouseDown(ByVal button As MouseButtons, ByVal x As Long, ByVal y As Long, ByVal wx As Double, ByVal wy As Double)
            If button = MouseButtons.Left Then AddPoint(SnapPoint(New PointG(wx, wy)).SnappedLocation)
        End Sub

        Public Overrides Sub KeyDown(ByVal key As Keys, ByVal modifiers As Integer)
            Select Case key
                Case Keys.Enter
                    If m_DefinedPoints.Count > 1 Then FinishDrawing()
                Case Keys.Back
                    RemoveLastPoint()
                Case Else
                    MyBase.KeyDown(key, modifiers)
            End Select
        End Sub

        ''' <summary>Finish and Undo Last Point (when there are points), then Cancel.</summary>
        Protected Overrides Function GetPopupItems() As MenuItemCollection
            Dim items As New MenuItemCollection
            If m_DefinedPoints.Count > 1 Then items.Add(New ButtonCommand("Finish", Nothing, AddressOf FinishDrawing))
            If m_DefinedPoints.Count > 0 Then items.Add(New ButtonCommand("Undo Last Point", Nothing, AddressOf RemoveLastPoint))
            items.AddSeparator()
            items.AddRange(MyBase.GetPopupItems())
            Return items
        End Function

        Public Overrides Sub Paint(ByVal renderer As ViewRenderer)
            If m_DragObjects IsNot Nothing Then m_DragObjects.Render(renderer)
        End Sub
    End Class

    ''' <summary>
    ''' Draws a closed polygon: like a polyline, ended by a click on the first point (which is a
    ''' termination point). InitAutoCompleteVectors gathers guide lines the corners snap to.
    ''' </summary>
    Public MustInherit Class DrawPolygon
        Inherits DrawPolyline

        ''' <summary>The polygon drawn (its points, without the closing one).</summary>
        Public ReadOnly Property DefinedPolygon As Polygon
            Get
                Dim pts = m_DefinedPoints.Clone()
                If pts.Count > 1 AndAlso pts.FirstPoint.IsEqualTo(pts.LastPoint) Then pts.RemoveLast()
                Return New Polygon(pts)
            End Get
        End Property

        ''' <summary>Adds guide lines to m_SnapData; none unless overridden.</summary>
        Protected Overridable Sub InitAutoCompleteVectors()
        End Sub

        Protected Overrides Sub SetupSnap()
            If m_DefinedPoints.Count > 2 Then m_SnapData.TerminationPoints.Add(m_DefinedPoints.FirstPoint.Clone())
            InitAutoCompleteVectors()
        End Sub

        ''' <summary>A polygon ends only on its first point or by Finish.</summary>
        Protected Overrides Function IsTerminationPoint(ByVal point As PointG) As Boolean
            Return m_DefinedPoints.Count > 2 AndAlso m_DefinedPoints.FirstPoint.IsEqualTo(point)
        End Function
    End Class

End Namespace
