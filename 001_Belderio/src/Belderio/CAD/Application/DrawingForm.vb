Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Library

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The drawing viewport: the drawing control with the floorplan tabs, error list and side bars.
    ''' Its controller hands the drawing control's mouse and keys to the running operation or the
    ''' current editor and draws them over the drawing.
    ''' </summary>
    Partial Public Class DrawingForm
        Implements IOperationHost

#Region "Designer fields"
        Private components As System.ComponentModel.IContainer
        Friend WithEvents DotNetBarManager1 As DevComponents.DotNetBar.DotNetBarManager
        Friend WithEvents DockSite4 As DevComponents.DotNetBar.DockSite
        Friend WithEvents ErrorsBar As DevComponents.DotNetBar.Bar
        Friend WithEvents PanelDockContainer2 As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents ErrorListView As DevComponents.DotNetBar.Controls.ListViewEx
        Friend WithEvents ErrorNameColumnHeader As System.Windows.Forms.ColumnHeader
        Friend WithEvents NameColumnHeader As System.Windows.Forms.ColumnHeader
        Friend WithEvents FloorplanColumnHeader As System.Windows.Forms.ColumnHeader
        Friend WithEvents DescriptionColumnHeader As System.Windows.Forms.ColumnHeader
        Friend WithEvents ErrorImageList As System.Windows.Forms.ImageList
        Friend WithEvents DockContainerItem2 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSite9 As DevComponents.DotNetBar.DockSite
        Friend WithEvents Bar4 As DevComponents.DotNetBar.Bar
        Friend WithEvents PanelDockContainer4 As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents InstructionPanel As DevComponents.DotNetBar.PanelEx
        Friend WithEvents WarningPanel As DevComponents.DotNetBar.PanelEx
        Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
        Friend WithEvents FloorplanTabStrip As DevComponents.DotNetBar.TabStrip
        Friend WithEvents TabItem1 As DevComponents.DotNetBar.TabItem
        Friend WithEvents TabItem2 As DevComponents.DotNetBar.TabItem
        Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
        Friend WithEvents CADTool As Belderio.CAD.Application.CADViewer2
        Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
        Friend WithEvents DockContainerItem4 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSiteLeft As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
        Friend WithEvents View3DBar As DevComponents.DotNetBar.Bar
        Friend WithEvents PanelDockContainer3 As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents GlView1 As Belderio.OpenGL.OpenGLViewer
        Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
        Friend WithEvents Button2 As System.Windows.Forms.Button
        Friend WithEvents DockContainerItem3 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents CADSettingsBar As DevComponents.DotNetBar.Bar
        Friend WithEvents CADSettingsDockContainer As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents CadSettings1 As Belderio.CAD.Application.CADSettings
        Friend WithEvents DockContainerItem1 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents PropertiesBar As DevComponents.DotNetBar.Bar
        Friend WithEvents PropertiesDockContainer As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents DockContainerItem5 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite3 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockContainerItem6 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem6 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
        Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
        Friend WithEvents BaseItemTooltip As DevComponents.DotNetBar.SuperTooltip
        Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
        Friend WithEvents BalloonTip1 As DevComponents.DotNetBar.BalloonTip
        Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
        Friend WithEvents Tooltip As DevComponents.DotNetBar.SuperTooltip
        Friend WithEvents Timer1 As System.Windows.Forms.Timer
        Friend WithEvents NorthIndicatorControl1 As Belderio.CAD.Application.NorthIndicatorControl
#End Region

#Region "Fields"
        Private m_Controller As DrawingViewportController
        Private m_Workspace As ApplicationWorkspaceClass
        ' The Properties bar's control, its entity, whether a value was typed or picked in it since
        ' the last commit, and whether that commit is running.
        Private m_BarControl As IEntityPropertyControl
        Private m_BarEntities As EntityCollection
        Private m_BarEdited As Boolean
        Private m_CommittingBar As Boolean
#End Region

#Region "Construction"
        Public Sub New()
            InitializeComponent()
            m_Controller = New DrawingViewportController(Me.CADTool)
            AddHandler m_Controller.InstructionChanged, AddressOf Controller_InstructionChanged
            AddHandler m_Controller.SelectionFollowed, AddressOf Controller_SelectionFollowed
            m_Workspace = App.AW
            AddHandler m_Workspace.DesignErrorsChanged, AddressOf Workspace_DesignErrorsChanged
            AddHandler m_Workspace.DocumentTransactionComplete, AddressOf Workspace_DocumentTransactionComplete
            RefreshErrorList()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso m_Workspace IsNot Nothing Then RemoveHandler m_Workspace.DesignErrorsChanged, AddressOf Workspace_DesignErrorsChanged
                If disposing AndAlso m_Workspace IsNot Nothing Then RemoveHandler m_Workspace.DocumentTransactionComplete, AddressOf Workspace_DocumentTransactionComplete
                If disposing AndAlso components IsNot Nothing Then components.Dispose()
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub
#End Region

#Region "Viewport"
        ''' <summary>Runs the operations and editors of this viewport.</summary>
        Public ReadOnly Property Controller As DrawingViewportController
            Get
                Return m_Controller
            End Get
        End Property

        ''' <summary>The drawing point of the last mouse press.</summary>
        Public ReadOnly Property LastMouseDownPoint As PointG
            Get
                Return m_Controller.LastMouseDownPoint
            End Get
        End Property

        ''' <summary>The length in drawing units of pixels screen pixels at the present zoom.</summary>
        Public Function LenghtInWorld(ByVal pixels As Double) As Double
            Return m_Controller.LengthInWorld(pixels)
        End Function

        ''' <summary>The drawing point under the pixel x, y of the drawing control.</summary>
        Public Function ScreenToWorld(ByVal x As Double, ByVal y As Double) As PointG
            Return New PointG(Me.CADTool.ScreenToWorld(x, y))
        End Function

        ''' <summary>Redraws the drawing.</summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
            Me.CADTool.Invalidate()
        End Sub

        ' The drawing control fills the panel left of its vertical scroll bar and above the floor
        ' plan tabs (both kept at the panel's edges by their anchors). In a panel narrower than the
        ' designer's (the Properties bar shown) the horizontal bar keeps the 72 px the designer leaves it and the
        ' tabs (298 px there) the rest.
        Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Panel1.Resize
            Me.CADTool.SetBounds(0, 0, Math.Max(0, Me.VScrollBar1.Left), Math.Max(0, Me.FloorplanTabStrip.Top))
            Me.FloorplanTabStrip.Width = Math.Max(0, Math.Min(298, Me.CADTool.Width - 72))
            Me.HScrollBar1.SetBounds(Me.FloorplanTabStrip.Right, Me.HScrollBar1.Top, Me.CADTool.Width - Me.FloorplanTabStrip.Right, Me.HScrollBar1.Height)
        End Sub

        ' The scroll bars run, in pixels of the drawing control, over the drawing's extents (as Zoom
        ' Extents takes them) and the view, their thumbs being the view and an arrow a tenth of it (the
        ' bars' default 10 to 1): each paint sets them, and a scroll pans the view as a middle button
        ' drag does (the vertical bar downwards, the drawing's y up).
        Private Sub CADTool_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles CADTool.Paint
            Dim corner = Me.CADTool.ScreenToWorld(0, 0)
            Dim far = Me.CADTool.ScreenToWorld(Me.CADTool.ClientSize.Width, Me.CADTool.ClientSize.Height)
            Dim extents = RectangleF.FromLTRB(corner.X, far.Y, far.X, corner.Y)
            For Each drawn In {Me.CADTool.Entities.BoundingRectangle, Me.CADTool.BackgroundExtents()}
                If Not drawn.IsEmpty Then extents = RectangleF.Union(extents, drawn)
            Next
            Dim z = Me.CADTool.Zoom
            SetScrollBar(Me.HScrollBar1, extents.Left * z, extents.Right * z, corner.X * z, Me.CADTool.ClientSize.Width)
            SetScrollBar(Me.VScrollBar1, -extents.Bottom * z, -extents.Top * z, -corner.Y * z, Me.CADTool.ClientSize.Height)
        End Sub

        Private Shared Sub SetScrollBar(ByVal bar As ScrollBar, ByVal first As Double, ByVal last As Double, ByVal view As Double, ByVal length As Integer)
            Dim at = CInt(Math.Round(view)), page = Math.Max(1, length)
            bar.Minimum = at - CInt(Math.Round(view - first))
            bar.Maximum = at + Math.Max(page, CInt(Math.Round(last - view))) - 1
            bar.LargeChange = page
            bar.SmallChange = Math.Max(1, page \ 10)
            bar.Value = at
        End Sub

        Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles HScrollBar1.Scroll
            Me.CADTool.Pan(Me.CADTool.ScreenToWorld(0, 0).X * Me.CADTool.Zoom - e.NewValue, 0)
        End Sub

        Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles VScrollBar1.Scroll
            Me.CADTool.Pan(0, -Me.CADTool.ScreenToWorld(0, 0).Y * Me.CADTool.Zoom - e.NewValue)
        End Sub

        Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
            m_Controller.Pulse()
        End Sub

        Private Sub Controller_InstructionChanged(ByVal sender As Object, ByVal text As String)
            Me.InstructionPanel.Text = text
            Me.InstructionPanel.Visible = Not String.IsNullOrEmpty(text)
        End Sub

        ' The Properties bar shows the property control of the one entity selected, under the
        ' control's title; it hides for no selection, several, or an entity with no such control.
        ' Under the bar's own commit its new control waits until the input is handled (a click into
        ' another box of the bar): Workspace_DocumentTransactionComplete brings it.
        Private Sub Controller_SelectionFollowed(ByVal sender As Object, ByVal e As EventArgs)
            If m_CommittingBar Then Exit Sub
            ' The box of the bar the focus went to (a click or Tab took the entry) has it in the new control too.
            Dim focusPath As New List(Of Integer)
            Dim inFocus As Control = Me.PropertiesDockContainer
            Do While inFocus IsNot Nothing AndAlso Not inFocus.Focused AndAlso inFocus.ContainsFocus
                inFocus = inFocus.Controls.Cast(Of Control)().FirstOrDefault(Function(c) c.ContainsFocus)
                If inFocus IsNot Nothing Then focusPath.Add(inFocus.Parent.Controls.IndexOf(inFocus))
            Loop
            For Each old In Me.PropertiesDockContainer.Controls.Cast(Of Control)().ToList()
                old.Dispose()
            Next
            m_BarControl = Nothing
            m_BarEdited = False
            Dim selection = App.AW.SelectedEntities
            Dim shown As IEntityPropertyControl = Nothing
            ' A control that can't be filled from the entity (Edit > Properties... shows why) leaves
            ' the bar hidden rather than stopping the click that selected it.
            Try
                If selection.Count = 1 Then shown = App.AW.GetEntityPropertiesControl(selection(0))
            Catch ex As Exception
                shown = Nothing
            End Try
            Dim control = TryCast(shown, Control)
            If control IsNot Nothing Then
                control.Dock = DockStyle.Fill
                Me.PropertiesDockContainer.Controls.Add(control)
                Me.PropertiesBar.Text = shown.Title
                m_BarControl = shown
                m_BarEntities = New EntityCollection From {selection(0)}
                WatchBarEdits(control)
                inFocus = Me.PropertiesDockContainer
                For Each index In focusPath
                    If index < inFocus.Controls.Count Then inFocus = inFocus.Controls(index)
                Next
                If focusPath.Count > 0 Then inFocus.Focus()
            End If
            Me.PropertiesBar.Visible = control IsNot Nothing
            ' Its dock site, beside the 3D view's, shows with either.
            Me.DockSite2.Visible = m_Shows3D OrElse control IsNot Nothing
        End Sub

        ' A committed change (Edit > Properties..., an editor's) shows again in the Properties bar,
        ' while its one entity is still drawn (a deleted one leaves the bar when the selection follows;
        ' a picked circuit segment is drawn with its circuit): the bar gets a new control, as the
        ' room's fills its bindings only once. The new control comes once the input that made the
        ' change is handled, not under a control of the bar still handling it (a value typed there).
        Private Sub Workspace_DocumentTransactionComplete(ByVal sender As Object, ByVal e As EventArgs)
            Dim selection = App.AW.SelectedEntities
            If selection.Count <> 1 Then Exit Sub
            Dim entity = selection(0)
            If If(entity.ParentEntity, entity).ParentDrawing Is Nothing Then Exit Sub
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New Action(Sub() If Not Me.IsDisposed Then Controller_SelectionFollowed(Me, EventArgs.Empty)))
            Else
                Controller_SelectionFollowed(Me, EventArgs.Empty)
            End If
        End Sub

        ' A value typed or picked in the bar's control is committed as the Properties dialog's OK
        ' commits it, once the entry is taken (Enter, leaving the box, or a mouse pick in a list): one undo step named by the
        ' control's title. Property grids commit their own edits.
        Private Sub WatchBarEdits(ByVal parent As Control)
            For Each c As Control In parent.Controls
                If TypeOf c Is PropertyGrid Then Continue For
                If TypeOf c Is Belderio.UI.MeasureValueControl Then
                    ' A box's own entry (Enter, or leaving it) writes the value: that is the edit taken.
                    If Not TypeOf c Is Belderio.UI.MeasureLabel Then AddHandler DirectCast(c, Belderio.UI.MeasureValueControl).ValueChanged, AddressOf BarEntry_Taken
                    Continue For
                End If
                If TypeOf c Is TextBoxBase OrElse TypeOf c Is ComboBox Then AddHandler c.TextChanged, AddressOf BarValue_Changed
                ' A pick in a drop-down list leaves its text as it was under Mono: the pick is the edit,
                ' and one picked with the mouse is the entry taken (a box made active by Mono without
                ' the focus gets no Enter or leaving).
                If TypeOf c Is ComboBox Then AddHandler DirectCast(c, ComboBox).SelectedIndexChanged, AddressOf BarValue_Changed
                If TypeOf c Is ComboBox Then AddHandler DirectCast(c, ComboBox).SelectionChangeCommitted, AddressOf BarEntry_Taken
                If TypeOf c Is CheckBox Then AddHandler DirectCast(c, CheckBox).CheckedChanged, AddressOf BarValue_Changed
                If TypeOf c Is RadioButton Then AddHandler DirectCast(c, RadioButton).CheckedChanged, AddressOf BarValue_Changed
                If TypeOf c Is NumericUpDown Then AddHandler DirectCast(c, NumericUpDown).ValueChanged, AddressOf BarValue_Changed
                AddHandler c.Validated, AddressOf BarControl_Validated
                AddHandler c.KeyDown, AddressOf BarControl_KeyDown
                WatchBarEdits(c)
            Next
        End Sub

        Private Sub BarValue_Changed(ByVal sender As Object, ByVal e As EventArgs)
            If Not m_CommittingBar Then m_BarEdited = True
        End Sub

        Private Sub BarEntry_Taken(ByVal sender As Object, ByVal e As EventArgs)
            If m_CommittingBar Then Exit Sub
            m_BarEdited = True
            CommitBarEdit()
        End Sub

        Private Sub BarControl_Validated(ByVal sender As Object, ByVal e As EventArgs)
            CommitBarEdit()
        End Sub

        ' Enter takes the entry: the box's bindings are written, as leaving it writes them, and the edit committed.
        Private Sub BarControl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter OrElse Not m_BarEdited Then Exit Sub
            For Each binding As Binding In DirectCast(sender, Control).DataBindings
                binding.WriteValue()
            Next
            CommitBarEdit()
        End Sub

        Private Sub CommitBarEdit()
            If Not m_BarEdited OrElse m_BarControl Is Nothing OrElse m_CommittingBar OrElse App.AW.CurrentDocument Is Nothing Then Exit Sub
            m_BarEdited = False
            m_CommittingBar = True
            Try
                App.AW.BeginTransaction(m_BarControl.Title)
                For Each entity As CADEntity In m_BarEntities
                    entity.OpenForWrite()
                Next
                m_BarControl.DoUpdate()
                App.AW.CommitTransaction()
            Finally
                m_CommittingBar = False
            End Try
        End Sub
#End Region

#Region "Operations"
        ''' <summary>The operation running, or Nothing.</summary>
        Public ReadOnly Property CurrentOperation As DrawingOperationBase
            Get
                Return m_Controller.CurrentOperation
            End Get
        End Property

        ''' <summary>The editor of the selected entity, or Nothing.</summary>
        Public ReadOnly Property CurrentEditor As EntityEditor
            Get
                Return m_Controller.CurrentEditor
            End Get
        End Property

        Public Sub StartDrawingOperation(ByVal operation As DrawingOperationBase) Implements IOperationHost.StartDrawingOperation
            m_Controller.StartDrawingOperation(operation)
        End Sub

        Public Sub StartSubDrawingOperation(ByVal operation As DrawingOperationBase) Implements IOperationHost.StartSubDrawingOperation
            m_Controller.StartSubDrawingOperation(operation)
        End Sub

        Public Sub CancelDrawingOperation() Implements IOperationHost.CancelDrawingOperation
            m_Controller.CancelDrawingOperation()
        End Sub

        Public Sub StartEntityEditor(ByVal editor As EntityEditor) Implements IOperationHost.StartEntityEditor
            m_Controller.StartEntityEditor(editor)
        End Sub
#End Region

#Region "Error list"
        Private m_ShowsPlan As Boolean = True
        Private m_Shows3D As Boolean = True
        Private m_SplitWidth As Integer

        ''' <summary>
        ''' Shows the plan (the drawing with its tabs and scroll bars), the 3D view, or both side by
        ''' side (as the viewport first shows): the 3D view fills the viewport when it shows alone,
        ''' and beside the plan takes the width it had there. The Properties bar, in the 3D view's dock
        ''' site, shows with each.
        ''' </summary>
        Public Sub ShowPanes(ByVal plan As Boolean, ByVal view3D As Boolean)
            If m_ShowsPlan AndAlso m_Shows3D Then m_SplitWidth = DockSite2.Width
            m_ShowsPlan = plan
            m_Shows3D = view3D
            DockSite9.Visible = plan
            View3DBar.Visible = view3D
            DockSite2.Visible = view3D OrElse m_BarControl IsNot Nothing
            ' The width before the dock: under Mono a new dock puts back the site's set bounds without
            ' its window, and the same width set then would not reach the window, whose size comes back.
            If plan Then DockSite2.Width = m_SplitWidth
            DockSite2.Dock = If(plan, DockStyle.Right, DockStyle.Fill)
            ' The filling site is docked last, in what the others leave.
            If plan Then DockSite9.BringToFront() Else DockSite2.BringToFront()
        End Sub

        ''' <summary>Whether the plan shows.</summary>
        Public ReadOnly Property ShowsPlan As Boolean
            Get
                Return m_ShowsPlan
            End Get
        End Property

        ''' <summary>Whether the 3D view shows.</summary>
        Public ReadOnly Property Shows3D As Boolean
            Get
                Return m_Shows3D
            End Get
        End Property

        ''' <summary>
        ''' Fills the Errors/Warnings list with a row per design error of the workspace: the icon of
        ''' its severity with its name, the name of the entity it concerns, that entity's floorplan and
        ''' the description; the error's tooltip text shows when the pointer rests on the row.
        ''' </summary>
        Public Sub RefreshErrorList()
            Me.ErrorListView.BeginUpdate()
            Try
                Me.ErrorListView.Items.Clear()
                For Each designError As DesignError In m_Workspace.DesignErrors
                    Dim entity = TryCast(designError.Entity, CADObjectBase)
                    Dim floorplan = TryCast(designError.Entity, CADEntity)?.Floorplan
                    Dim row As New ListViewItem(designError.Name, SeverityImageKey(designError.Severity))
                    row.SubItems.Add(If(entity?.Name, ""))
                    row.SubItems.Add(If(floorplan?.Name, ""))
                    row.SubItems.Add(designError.Description)
                    row.ToolTipText = designError.ToolTipText
                    row.Tag = designError
                    Me.ErrorListView.Items.Add(row)
                Next
            Finally
                Me.ErrorListView.EndUpdate()
            End Try
        End Sub

        ''' <summary>The key of the error list's image for severity: Error from Error up, Warning from Warning up, else Information.</summary>
        Private Shared Function SeverityImageKey(ByVal severity As ErrorSeverity) As String
            If severity >= ErrorSeverity.Error Then Return "Error"
            If severity >= ErrorSeverity.Warning Then Return "Warning"
            Return "Information"
        End Function

        ' Validation may run off the drawing's thread; the list is filled on its own.
        Private Sub Workspace_DesignErrorsChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Me.IsDisposed Then Exit Sub
            If Me.ErrorListView.InvokeRequired Then
                Me.ErrorListView.BeginInvoke(New MethodInvoker(AddressOf RefreshErrorList))
            Else
                RefreshErrorList()
            End If
        End Sub

        ''' <summary>The menu entries of the row's error: one per solution, each running it (advice only shows, disabled).</summary>
        Friend Function ErrorSolutionItems(ByVal row As ListViewItem) As MenuItemCollection
            Dim items As New MenuItemCollection
            Dim designError = TryCast(row?.Tag, DesignError)
            If designError Is Nothing Then Return items
            For Each solution As IDesignErrorSolution In designError.GetSolutions()
                items.Add(New DesignErrorSolutionCommand(solution))
            Next
            Return items
        End Function

        ' A right click on a row selects it and offers its error's solutions.
        Private Sub ErrorListView_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ErrorListView.MouseUp
            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim row = Me.ErrorListView.GetItemAt(e.X, e.Y)
            If row Is Nothing Then Exit Sub
            row.Selected = True
            Dim items = ErrorSolutionItems(row)
            If items.Count > 0 Then App.AW.ShowPopup(items, Me.ErrorListView.PointToScreen(e.Location))
        End Sub

        ' A double click on a row goes to its error: the entity's floorplan becomes current, the
        ' entity is selected and the drawing is centred on the error's location.
        Private Sub ErrorListView_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ErrorListView.MouseDoubleClick
            Dim row = Me.ErrorListView.GetItemAt(e.X, e.Y)
            If row IsNot Nothing Then GoToError(TryCast(row.Tag, DesignError))
        End Sub

        ''' <summary>Shows where designError lies: its entity's floorplan, the entity selected, the drawing centred on its location.</summary>
        Friend Sub GoToError(ByVal designError As DesignError)
            If designError Is Nothing OrElse App.AW.CurrentDocument Is Nothing Then Exit Sub
            Dim entity = TryCast(designError.Entity, CADEntity)
            If entity?.Floorplan IsNot Nothing AndAlso App.AW.CurrentDocument.Floorplans.Contains(entity.Floorplan) Then
                App.AW.CurrentDocument.CurrentFloorplan = entity.Floorplan
                App.AW.SelectedEntities.Clear()
                App.AW.SelectedEntities.Add(entity)
            End If
            Dim location = designError.Location
            If location IsNot Nothing Then Me.CADTool.Center = New PointF(CSng(location.X), CSng(location.Y))
            Dim view = TryCast(Me, IViewInterface)
            If view IsNot Nothing Then view.RefreshView() Else Me.Refresh()
        End Sub

        ''' <summary>A design error's solution as a menu command; running it validates the design again.</summary>
        Private Class DesignErrorSolutionCommand
            Inherits CommandBase

            Private ReadOnly m_Solution As IDesignErrorSolution

            Public Sub New(ByVal solution As IDesignErrorSolution)
                m_Solution = solution
            End Sub

            Public Overrides ReadOnly Property Text As String
                Get
                    Return m_Solution.Name
                End Get
            End Property

            Public Overrides ReadOnly Property ToolTipText As String
                Get
                    Return m_Solution.Description
                End Get
            End Property

            Public Overrides Function CanExecute() As Boolean
                Return m_Solution.IsExecutable
            End Function

            Public Overrides Sub Execute()
                m_Solution.Execute()
                App.AW.DetailedValidateDocument()
            End Sub
        End Class
#End Region

    End Class

End Namespace
