Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Runs a drawing control's operations and editor: it receives the control's mouse and keys and
    ''' hands them to the running operation, or, with none, to the current editor (drag, popup,
    ''' Delete); an operation may run another on top of it, which hands back when done. It draws the
    ''' editor and the operation over the drawing and keeps the workspace's drawing scale current.
    ''' </summary>
    Public Class DrawingViewportController
        Implements IViewInputHandler, IOperationHost

#Region "Fields"
        Private ReadOnly m_Viewer As CADViewer2
        Private m_Operation As DrawingOperationBase
        Private ReadOnly m_SuspendedOperations As New Stack(Of DrawingOperationBase)
        Private m_Editor As EntityEditor
        Private m_LastMouseDownPoint As New PointG(0, 0)
        Private m_EditedSelection As New List(Of Object)
#End Region

        ''' <summary>Raised with the running operation's instruction (empty when none).</summary>
        Public Event InstructionChanged(ByVal sender As Object, ByVal text As String)

        ''' <summary>Raised when the editor has followed a changed selection.</summary>
        Public Event SelectionFollowed(ByVal sender As Object, ByVal e As EventArgs)

        ''' <summary>Takes over viewer's input and paints over it.</summary>
        Public Sub New(ByVal viewer As CADViewer2)
            m_Viewer = viewer
            viewer.InputHandler = Me
            AddHandler viewer.AfterRender, AddressOf Viewer_AfterRender
        End Sub

#Region "Viewport"
        ''' <summary>The drawing point of the last mouse press.</summary>
        Public ReadOnly Property LastMouseDownPoint As PointG
            Get
                Return m_LastMouseDownPoint
            End Get
        End Property

        ''' <summary>The length in drawing units of pixels screen pixels at the present zoom.</summary>
        Public Function LengthInWorld(ByVal pixels As Double) As Double
            Return pixels / m_Viewer.Zoom
        End Function

        Private Sub UpdateWorkspaceScale()
            App.AW.WorldUnitsPerPixel = LengthInWorld(1)
            Dim r = m_Viewer.ClientRectangle
            Dim p1 = m_Viewer.ScreenToWorld(r.Left, r.Bottom)
            Dim p2 = m_Viewer.ScreenToWorld(r.Right, r.Top)
            App.AW.VisibleWorldRectangle = RectangleF.FromLTRB(p1.X, p1.Y, p2.X, p2.Y)
            If App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.CurrentDrawing IsNot Nothing Then App.AW.CurrentDocument.CurrentDrawing.LastViewport = App.AW.VisibleWorldRectangle
        End Sub

        Private Sub Viewer_AfterRender(ByVal sender As Object, ByVal e As ViewRenderEventArgs)
            UpdateWorkspaceScale()
            FollowSelection()
            If App.AW.CurrentDocument IsNot Nothing Then EntitySelection.RenderSelection(e.Renderer, App.AW.CurrentDocument.SelectedObjects)
            If m_Editor IsNot Nothing Then m_Editor.Render(e.Renderer)
            If m_Operation IsNot Nothing Then
                m_Operation.Paint(e.Renderer)
                m_Operation.RenderOverlay(e.Renderer)
            End If
        End Sub

        ''' <summary>Ticks the running operation, or the editor when none runs.</summary>
        Public Sub Pulse()
            If m_Operation IsNot Nothing Then
                m_Operation.Pulse()
            ElseIf m_Editor IsNot Nothing Then
                m_Editor.Pulse()
            End If
        End Sub
#End Region

#Region "Operations"
        ''' <summary>The operation running, or Nothing.</summary>
        Public ReadOnly Property CurrentOperation As DrawingOperationBase
            Get
                Return m_Operation
            End Get
        End Property

        ''' <summary>The editor of the selected entity, or Nothing.</summary>
        Public ReadOnly Property CurrentEditor As EntityEditor
            Get
                Return m_Editor
            End Get
        End Property

        ''' <summary>Cancels the running operations and starts operation.</summary>
        Public Sub StartDrawingOperation(ByVal operation As DrawingOperationBase) Implements IOperationHost.StartDrawingOperation
            CancelDrawingOperation()
            Run(operation)
        End Sub

        ''' <summary>Starts operation on top of the running one, which resumes when operation is done.</summary>
        Public Sub StartSubDrawingOperation(ByVal operation As DrawingOperationBase) Implements IOperationHost.StartSubDrawingOperation
            If m_Operation IsNot Nothing Then
                Detach(m_Operation)
                m_SuspendedOperations.Push(m_Operation)
                m_Operation = Nothing
            End If
            Run(operation)
        End Sub

        ''' <summary>Cancels the running operation and those it suspended.</summary>
        Public Sub CancelDrawingOperation() Implements IOperationHost.CancelDrawingOperation
            While m_SuspendedOperations.Count > 0
                m_SuspendedOperations.Pop().Cancel()
            End While
            If m_Operation IsNot Nothing Then m_Operation.Cancel()
            m_Operation = Nothing
        End Sub

        ''' <summary>Makes editor the current one (Nothing for none); the status bar shows its text.</summary>
        Public Sub StartEntityEditor(ByVal editor As EntityEditor) Implements IOperationHost.StartEntityEditor
            m_Editor = editor
            App.AW.UpdateStatusBarText(If(editor Is Nothing, "", editor.StatusBarText))
            m_EditedSelection = If(App.AW.CurrentDocument IsNot Nothing, App.AW.CurrentDocument.SelectedObjects.Cast(Of Object)().ToList(), New List(Of Object))
            m_Viewer.Invalidate()
        End Sub

        Private Sub Run(ByVal operation As DrawingOperationBase)
            m_Operation = operation
            operation.Workspace = m_Viewer
            Attach(operation)
            operation.Start()
            Dim tool = operation.ToolWindow()
            If tool IsNot Nothing Then App.AW.MainForm?.ShowPropertiesSideBar(tool)
            m_Viewer.Invalidate()
        End Sub

        Private Sub Attach(ByVal operation As DrawingOperationBase)
            AddHandler operation.Done, AddressOf Operation_Done
            AddHandler operation.NewOperation, AddressOf Operation_NewOperation
            AddHandler operation.Instruction, AddressOf Operation_Instruction
        End Sub

        Private Sub Detach(ByVal operation As DrawingOperationBase)
            RemoveHandler operation.Done, AddressOf Operation_Done
            RemoveHandler operation.NewOperation, AddressOf Operation_NewOperation
            RemoveHandler operation.Instruction, AddressOf Operation_Instruction
        End Sub

        Private Sub Operation_Done(ByVal sender As Object, ByVal e As EventArgs)
            Dim operation = CType(sender, DrawingOperationBase)
            Detach(operation)
            If operation IsNot m_Operation Then Exit Sub
            m_Operation = Nothing
            RaiseEvent InstructionChanged(Me, "")
            If operation.ToolWindow() IsNot Nothing Then App.AW.MainForm?.ShowPropertiesSideBar(DirectCast(Nothing, Control))
            ' A suspended operation takes over again.
            If m_SuspendedOperations.Count > 0 Then
                m_Operation = m_SuspendedOperations.Pop()
                Attach(m_Operation)
            End If
            m_Viewer.Invalidate()
        End Sub

        Private Sub Operation_NewOperation(ByVal sender As Object, ByVal operation As DrawingOperationBase)
            StartSubDrawingOperation(operation)
        End Sub

        Private Sub Operation_Instruction(ByVal sender As Object, ByVal text As String)
            RaiseEvent InstructionChanged(Me, text)
        End Sub
#End Region

#Region "Input"
        Private Sub Input_MouseDown(ByVal button As MouseButtons, ByVal xScreen As Long, ByVal yScreen As Long, ByVal xWorld As Double, ByVal yWorld As Double) Implements IViewInputHandler.MouseDown
            m_LastMouseDownPoint = New PointG(xWorld, yWorld)
            App.AW.LastMouseDownPoint = m_LastMouseDownPoint
            If m_Operation IsNot Nothing Then
                If button = MouseButtons.Right Then
                    App.AW.ShowPopup(m_Operation.PopupItems(), Control.MousePosition)
                Else
                    m_Operation.MouseDown(button, xScreen, yScreen, xWorld, yWorld)
                End If
            ElseIf button = MouseButtons.Right AndAlso App.AW.CurrentDocument IsNot Nothing Then
                ' The editor's popup, then the step's commands for the selection.
                Dim items = If(m_Editor IsNot Nothing, m_Editor.PopupItems(), New MenuItemCollection)
                Dim view = ShowingView()
                If view IsNot Nothing Then
                    Dim stepItems = view.ContextMenuItems(App.AW.CurrentDocument.SelectedObjects)
                    If items.Count > 0 AndAlso stepItems.Count > 0 Then items.AddSeparator()
                    For Each item In stepItems.ToList()
                        ' What the editor's popup has already (its own Delete, its label item) the step's leaves out.
                        Dim command = TryCast(item, CommandMenuItem)?.Command
                        If command IsNot Nothing AndAlso items.OfType(Of CommandMenuItem)().Any(Function(i) i.Command.Text = command.Text OrElse (TypeOf command Is DrawingDeleteCommand AndAlso (TypeOf i.Command Is DrawingDeleteCommand OrElse TypeOf i.Command Is DeleteEntityCommand))) Then Continue For
                        items.Add(item)
                    Next
                End If
                If items.Count > 0 Then App.AW.ShowPopup(items, Control.MousePosition)
            ElseIf button = MouseButtons.Left AndAlso App.AW.CurrentDocument IsNot Nothing Then
                Dim selection = App.AW.CurrentDocument.SelectedObjects
                Dim picked = PickAt(m_LastMouseDownPoint)
                If m_Editor IsNot Nothing AndAlso (m_Editor.GripPointAtPoint(m_LastMouseDownPoint) IsNot Nothing OrElse (Control.ModifierKeys = Keys.None AndAlso EntitySelection.IsSelected(selection, picked))) Then
                    ' Pressing on the edited entity or its handle starts dragging it.
                    StartSubDrawingOperation(New DragEntityBase(m_Editor, m_LastMouseDownPoint))
                Else
                    ' Shift or Ctrl adds to the selection; a click on nothing clears it.
                    If (Control.ModifierKeys And (Keys.Shift Or Keys.Control)) = Keys.None Then selection.Clear()
                    If picked IsNot Nothing AndAlso Not EntitySelection.IsSelected(selection, picked) Then
                        Dim view = ShowingView()
                        Dim pick As New EntityCollection From {picked}
                        If view IsNot Nothing Then pick = view.PostProcessEntitySelection(pick)
                        selection.AddRange(pick)
                    End If
                    FollowSelection()
                End If
            End If
        End Sub

        ' The step showing this drawing, or Nothing.
        Private Function ShowingView() As DrawingViewBase
            Dim view = TryCast(App.AW.MainForm?.CurrentView, DrawingViewBase)
            If view IsNot Nothing AndAlso view.CADTool Is m_Viewer Then Return view
            Return Nothing
        End Function

        ' The entity of the current floorplan under point, as the showing step draws it.
        Private Function PickAt(ByVal point As PointG) As CADEntity
            Dim view = ShowingView()
            Return EntitySelection.PickEntity(App.AW.CurrentDocument.CurrentFloorplan, point, Snap.SnapCalculator.CurrentWorldSnapSize(), If(view IsNot Nothing, view.ActiveRenderingViews, Nothing))
        End Function

        ''' <summary>
        ''' Keeps the editor on the selection: deleted entities leave it, and a changed selection
        ''' (or any, when renew: the entities changed under their editor) starts the editor of the
        ''' new one (none for none); the window's menus follow.
        ''' </summary>
        Public Sub FollowSelection(Optional ByVal renew As Boolean = False)
            If App.AW.CurrentDocument Is Nothing OrElse m_Operation IsNot Nothing Then Exit Sub
            Dim selection = App.AW.CurrentDocument.SelectedObjects
            For Each gone In selection.Cast(Of CADEntity)().Where(Function(e) If(TryCast(e, CircuitVector)?.Circuit, e).ParentDrawing Is Nothing).ToList()
                selection.Remove(gone)
            Next
            If Not renew AndAlso selection.Cast(Of Object)().SequenceEqual(m_EditedSelection) Then Exit Sub
            StartEntityEditor(EntitySelection.CreateEditor(selection))
            App.AW.MainForm?.UpdateUI()
            RaiseEvent SelectionFollowed(Me, EventArgs.Empty)
        End Sub

        Private Sub Input_MouseMove(ByVal button As MouseButtons, ByVal xScreen As Long, ByVal yScreen As Long, ByVal xWorld As Double, ByVal yWorld As Double) Implements IViewInputHandler.MouseMove
            If m_Operation IsNot Nothing Then m_Operation.MouseMove(button, xScreen, yScreen, xWorld, yWorld)
        End Sub

        Private Sub Input_MouseUp(ByVal button As MouseButtons, ByVal xScreen As Long, ByVal yScreen As Long, ByVal xWorld As Double, ByVal yWorld As Double) Implements IViewInputHandler.MouseUp
            If m_Operation IsNot Nothing Then m_Operation.MouseUp(button, xScreen, yScreen, xWorld, yWorld)
        End Sub

        Private Sub Input_KeyDown(ByVal keyCode As Keys, ByVal shift As Integer) Implements IViewInputHandler.KeyDown
            If m_Operation IsNot Nothing Then
                m_Operation.KeyDown(keyCode, shift)
            ElseIf m_Editor IsNot Nothing AndAlso m_Editor.HandleKeyDown(keyCode, shift) Then
                m_Viewer.Invalidate()
            Else
                ShowingView()?.KeyDown(keyCode, shift)
            End If
        End Sub
#End Region

    End Class

End Namespace
