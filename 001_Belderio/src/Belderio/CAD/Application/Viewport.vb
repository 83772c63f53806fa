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
#End Region

        ''' <summary>Raised with the running operation's instruction (empty when none).</summary>
        Public Event InstructionChanged(ByVal sender As Object, ByVal text As String)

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

        ''' <summary>Makes editor the current one (Nothing for none).</summary>
        Public Sub StartEntityEditor(ByVal editor As EntityEditor) Implements IOperationHost.StartEntityEditor
            m_Editor = editor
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
            ElseIf m_Editor IsNot Nothing Then
                If button = MouseButtons.Right Then
                    App.AW.ShowPopup(m_Editor.PopupItems(), Control.MousePosition)
                ElseIf button = MouseButtons.Left Then
                    ' Pressing on the edited entity starts dragging it (or its handle).
                    StartSubDrawingOperation(New DragEntityBase(m_Editor, m_LastMouseDownPoint))
                End If
            ElseIf button = MouseButtons.Right AndAlso App.AW.CurrentDocument IsNot Nothing Then
                ' With neither, the step showing this drawing offers its commands for the selection.
                Dim view = TryCast(App.AW.MainForm?.CurrentView, DrawingViewBase)
                If view IsNot Nothing AndAlso view.CADTool Is m_Viewer Then view.ShowContextMenu(App.AW.CurrentDocument.SelectedObjects, Control.MousePosition)
            End If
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
            ElseIf m_Editor IsNot Nothing Then
                If m_Editor.HandleKeyDown(keyCode, shift) Then m_Viewer.Invalidate()
            End If
        End Sub
#End Region

    End Class

End Namespace
