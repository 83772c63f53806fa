' Stands in for DevComponents DotNetBar (no registry serves it): bars, dock sites, the bar manager,
' item panels, explorer bars, tab strips and context menu bars. Items are shown on a WinForms
' ToolStrip (a MenuStrip for menu bars); dock container bars show the control of their selected item.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    ''' <summary>A panel that shows its items on a ToolStrip and raises ItemClick.</summary>
    <ToolboxItem(False)>
    Public Class ItemHostControl
        Inherits Panel
        Implements IItemHost, ISupportInitialize, IMessageFilter

#Region "Fields"
        Private ReadOnly m_Items As SubItemsCollection
        Private m_Strip As ToolStrip
        Private m_Initializing As Integer
        Private m_LayoutOrientation As eOrientation = eOrientation.Horizontal
        Private m_EnabledChanging As Boolean
#End Region

        ''' <summary>Raised when an item shown here is clicked; sender is the item.</summary>
        Public Event ItemClick As EventHandler

        Public Sub New()
            m_Items = New SubItemsCollection(Me)
        End Sub

        Public Property Style As eDotNetBarStyle
        Public Property LicenseKey As String = ""
        Public Property AntiAlias As Boolean
        Public Property BackgroundStyle As New ElementStyle
        Public Property ColorScheme As New ColorScheme
        Public Property FadeEffect As Boolean
        Public Property ItemSpacing As Integer
        Public Property MultiLine As Boolean
        Public Property ResizeItemsToFit As Boolean
        Public Property FitButtonsToContainerWidth As Boolean
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property ShowToolTips As Boolean = True

        ''' <summary>The items shown.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return m_Items
            End Get
        End Property

        ''' <summary>Whether items are laid out in a row or a column.</summary>
        Public Property LayoutOrientation As eOrientation
            Get
                Return m_LayoutOrientation
            End Get
            Set(value As eOrientation)
                m_LayoutOrientation = value
                ItemsChanged()
            End Set
        End Property

        ''' <summary>The ToolStrip that shows the items, Nothing while none is needed.</summary>
        Protected ReadOnly Property Strip As ToolStrip
            Get
                Return m_Strip
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = Math.Max(0, m_Initializing - 1)
            ItemsChanged()
        End Sub

        ''' <summary>Shows the items again.</summary>
        Public Sub RecalcLayout()
            ItemsChanged()
        End Sub

        ''' <summary>Shows the items again.</summary>
        Public Overrides Sub Refresh()
            If Not m_EnabledChanging Then ItemsChanged()
            MyBase.Refresh()
        End Sub

        ' Mono repaints a control whose Enabled changes through Refresh, also when a modal window
        ' disables the form: that repaint leaves the items as they are, so a drop-down open under the
        ' modal window is not disposed while Mono goes back to it when the window closes.
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            m_EnabledChanging = True
            Try
                MyBase.OnEnabledChanged(e)
            Finally
                m_EnabledChanging = False
            End Try
        End Sub

        ''' <summary>Whether the items are shown on a ToolStrip.</summary>
        Protected Overridable ReadOnly Property ShowsStrip As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>Creates the ToolStrip.</summary>
        Protected Overridable Function CreateStrip() As ToolStrip
            Return New ToolStrip
        End Function

        ''' <summary>Items to put on the strip.</summary>
        Protected Overridable Function ItemsForStrip() As IEnumerable(Of BaseItem)
            Return m_Items.Cast(Of BaseItem)()
        End Function

        ''' <summary>Shows the items again on the strip.</summary>
        Public Overridable Sub ItemsChanged() Implements IItemHost.ItemsChanged
            If m_Initializing > 0 Then Return
            If Not ShowsStrip Then
                If m_Strip IsNot Nothing Then
                    Controls.Remove(m_Strip)
                    m_Strip = Nothing
                End If
                OnItemsShown()
                Return
            End If
            If m_Strip Is Nothing Then
                m_Strip = CreateStrip()
                m_Strip.GripStyle = ToolStripGripStyle.Hidden
                m_Strip.Dock = DockStyle.Fill
                m_Strip.CanOverflow = True
                m_Strip.BackColor = Color.Transparent
                ' The items are drawn in the bar's font (a ToolStrip takes the larger menu font instead).
                m_Strip.Font = Font
                Controls.Add(m_Strip)
                m_Strip.SendToBack()
            End If
            m_Strip.ShowItemToolTips = ShowToolTips
            m_Strip.LayoutStyle = If(m_LayoutOrientation = eOrientation.Vertical, ToolStripLayoutStyle.VerticalStackWithOverflow, If(MultiLine, ToolStripLayoutStyle.Flow, ToolStripLayoutStyle.HorizontalStackWithOverflow))
            ' A column of items in a panel that scrolls shows every item on a strip as tall as they
            ' need, and no shorter than the panel, which scrolls it: a strip that shrank to fewer items
            ' moved the controls anchored in it (a supply's panel came back narrower, shifted right).
            Dim scrolls = AutoScroll AndAlso m_LayoutOrientation = eOrientation.Vertical
            m_Strip.Dock = If(scrolls, DockStyle.Top, DockStyle.Fill)
            m_Strip.AutoSize = False
            m_Strip.CanOverflow = Not scrolls
            m_Strip.SuspendLayout()
            BaseItem.ReleaseViews(m_Strip.Items)
            For Each item In ItemsForStrip()
                If item.BeginGroup AndAlso m_Strip.Items.Count > 0 Then m_Strip.Items.Add(item.MakeSeparator())
                For Each v In item.CreateViews(False)
                    If m_LayoutOrientation = eOrientation.Vertical AndAlso TypeOf v Is ToolStripButton Then
                        v.AutoSize = False
                        v.Width = Math.Max(20, Width - 4)
                        v.Height = Math.Max(24, TextRenderer.MeasureText(v.Text, v.Font).Height + 8)
                        v.TextAlign = ContentAlignment.MiddleLeft
                        v.ImageAlign = ContentAlignment.MiddleLeft
                    End If
                    If item.ItemAlignment = eItemAlignment.Far Then v.Alignment = ToolStripItemAlignment.Right
                    m_Strip.Items.Add(v)
                Next
            Next
            m_Strip.ResumeLayout()
            If scrolls Then FitScrollingStrip()
            OnItemsShown()
        End Sub

        ' The strip of a scrolling column: as tall as its items, no shorter than the column.
        Private Sub FitScrollingStrip()
            m_Strip.Height = Math.Max(ClientSize.Height, m_Strip.PreferredSize.Height)
        End Sub

        ' Mono gives the mouse wheel to the focused control: a scrolling column takes the wheel turned over it.
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            Application.AddMessageFilter(Me)
        End Sub

        Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
            Application.RemoveMessageFilter(Me)
            MyBase.OnHandleDestroyed(e)
        End Sub

        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Const WM_MOUSEWHEEL = &H20A
            If m.Msg <> WM_MOUSEWHEEL OrElse Not VerticalScroll.Visible OrElse FindForm() Is Nothing OrElse Not CanFocus OrElse Not RectangleToScreen(ClientRectangle).Contains(MousePosition) Then Return False
            ' Lines a notch as the system scrolls them (the high word of WParam is the wheel's turn, 120 a notch).
            AutoScrollPosition = New Point(-AutoScrollPosition.X, -AutoScrollPosition.Y - (CInt(m.WParam.ToInt64()) >> 16) * SystemInformation.MouseWheelScrollLines * Font.Height \ 120)
            Return True
        End Function

        ''' <summary>Called after the items were shown again.</summary>
        Protected Overridable Sub OnItemsShown()
        End Sub

        ''' <summary>Raises ItemClick for an item.</summary>
        Public Overridable Sub ItemClicked(item As BaseItem) Implements IItemHost.ItemClicked
            RaiseEvent ItemClick(item, EventArgs.Empty)
        End Sub

        ''' <summary>The item with a name, searched through the sub items too.</summary>
        Public Function GetItem(name As String) As BaseItem
            Return FindItem(m_Items.Cast(Of BaseItem)(), name)
        End Function

        Friend Shared Function FindItem(items As IEnumerable(Of BaseItem), name As String) As BaseItem
            For Each i In items
                If i.Name = name OrElse (i.GlobalName <> "" AndAlso i.GlobalName = name) Then Return i
                Dim f = FindItem(i.SubItems.Cast(Of BaseItem)(), name)
                If f IsNot Nothing Then Return f
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            BackgroundStyle.Paint(e.Graphics, ClientRectangle)
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            If m_Strip IsNot Nothing Then m_Strip.Font = Font
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            If m_Strip IsNot Nothing AndAlso AutoScroll AndAlso m_LayoutOrientation = eOrientation.Vertical Then FitScrollingStrip()
            If m_Strip IsNot Nothing AndAlso m_LayoutOrientation = eOrientation.Vertical Then
                For Each v As ToolStripItem In m_Strip.Items
                    If Not v.AutoSize Then v.Width = Math.Max(20, Width - 4)
                Next
            End If
        End Sub
    End Class

    ''' <summary>A panel that lists items (buttons, labels, containers) in a row or column.</summary>
    Public Class ItemPanel
        Inherits ItemHostControl

        ''' <summary>The item with the keyboard focus or last clicked.</summary>
        Public Property SelectedItem As BaseItem
        Public Property ThemeAware As Boolean

        ''' <summary>Alignment of the row of items: Right puts them at the far side.</summary>
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment

        ''' <summary>The checked buttons, searched through containers too.</summary>
        Public ReadOnly Property SelectedItems As List(Of BaseItem)
            Get
                Dim result As New List(Of BaseItem)
                CollectChecked(Items.Cast(Of BaseItem)(), result)
                Return result
            End Get
        End Property

        Private Shared Sub CollectChecked(items As IEnumerable(Of BaseItem), result As List(Of BaseItem))
            For Each i In items
                If TypeOf i Is ButtonItem AndAlso CType(i, ButtonItem).Checked Then result.Add(i)
                CollectChecked(i.SubItems.Cast(Of BaseItem)(), result)
            Next
        End Sub

        Protected Overrides Sub OnItemsShown()
            If Strip Is Nothing OrElse HorizontalItemAlignment <> eHorizontalItemsAlignment.Right OrElse LayoutOrientation = eOrientation.Vertical Then Return
            Dim views = Strip.Items.Cast(Of ToolStripItem)().Reverse().ToList()
            For Each v In views
                v.Alignment = ToolStripItemAlignment.Right
            Next
            Strip.Items.Clear()
            Strip.Items.AddRange(views.ToArray())
        End Sub

        Public Overrides Sub ItemClicked(item As BaseItem)
            SelectedItem = item
            MyBase.ItemClicked(item)
        End Sub
    End Class

    ''' <summary>A bar: toolbar, menu bar, status bar or dock window that shows the control of its selected DockContainerItem.</summary>
    Public Class Bar
        Inherits ItemHostControl

#Region "Fields"
        Private m_LayoutType As eLayoutType = eLayoutType.Toolbar
        Private m_MenuBar As Boolean
        Private m_SelectedDockTab As Integer
        Private m_Tabs As ToolStrip
#End Region

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        ''' <summary>Raised when the selected dock tab changes.</summary>
        Public Event DockTabChange As EventHandler

        Public Property AutoCreateCaptionMenu As Boolean = True
        Public Property AutoSyncBarCaption As Boolean
        Public Property AutoHide As Boolean
        Public Property BarType As eBarType
        Public Property CanAutoHide As Boolean = True
        Public Property CanCustomize As Boolean = True
        Public Property CanDockBottom As Boolean = True
        Public Property CanDockDocument As Boolean
        Public Property CanDockLeft As Boolean = True
        Public Property CanDockRight As Boolean = True
        Public Property CanDockTab As Boolean = True
        Public Property CanDockTop As Boolean = True
        Public Property CanHide As Boolean
        Public Property CanReorderTabs As Boolean = True
        Public Property CanUndock As Boolean = True
        Public Property CloseSingleTab As Boolean
        Public Property DockLine As Integer
        Public Property DockOffset As Integer
        Public Property DockSide As eDockSide
        Public Property DockTabAlignment As eTabStripAlignment = eTabStripAlignment.Bottom
        Public Property GrabHandleStyle As eGrabHandleStyle
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property SaveLayoutChanges As Boolean = True
        Public Property Stretch As Boolean
        Public Property TabNavigation As Boolean
        Public Property WrapItemsDock As Boolean
        Public Property WrapItemsFloat As Boolean
        Public Property Owner As Object

        ''' <summary>Whether the bar shows its items as a menu bar.</summary>
        Public Property MenuBar As Boolean
            Get
                Return m_MenuBar
            End Get
            Set(value As Boolean)
                If value = m_MenuBar Then Return
                m_MenuBar = value
                ResetStrip()
            End Set
        End Property

        ''' <summary>Toolbar items, or dock container items that show controls.</summary>
        Public Property LayoutType As eLayoutType
            Get
                Return m_LayoutType
            End Get
            Set(value As eLayoutType)
                m_LayoutType = value
                ItemsChanged()
            End Set
        End Property

        ''' <summary>Index of the dock container item shown.</summary>
        Public Property SelectedDockTab As Integer
            Get
                Return m_SelectedDockTab
            End Get
            Set(value As Integer)
                m_SelectedDockTab = value
                ItemsChanged()
                RaiseEvent DockTabChange(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The dock container item shown.</summary>
        Public Property SelectedDockContainerItem As DockContainerItem
            Get
                Dim docks = DockItems()
                If docks.Count = 0 Then Return Nothing
                Return docks(Math.Max(0, Math.Min(m_SelectedDockTab, docks.Count - 1)))
            End Get
            Set(value As DockContainerItem)
                Dim i = DockItems().IndexOf(value)
                If i >= 0 Then SelectedDockTab = i
            End Set
        End Property

        ''' <summary>Shows the bar's items again.</summary>
        Public Sub RecalcSize()
            ItemsChanged()
        End Sub

        Private Function DockItems() As List(Of DockContainerItem)
            Return Items.OfType(Of DockContainerItem)().Where(Function(d) d.Visible).ToList()
        End Function

        Private Sub ResetStrip()
            If Strip IsNot Nothing Then Controls.Remove(Strip)
            ItemsChanged()
        End Sub

        Protected Overrides ReadOnly Property ShowsStrip As Boolean
            Get
                Return m_LayoutType <> eLayoutType.DockContainer
            End Get
        End Property

        Protected Overrides Function CreateStrip() As ToolStrip
            If m_MenuBar OrElse BarType = eBarType.MenuBar Then Return New MenuStrip
            Return New ToolStrip
        End Function

        Public Overrides Sub ItemsChanged()
            If Strip IsNot Nothing AndAlso (TypeOf Strip Is MenuStrip) <> (m_MenuBar OrElse BarType = eBarType.MenuBar) Then
                Dim s = Strip
                Controls.Remove(s)
            End If
            MyBase.ItemsChanged()
        End Sub

        Protected Overrides Sub OnItemsShown()
            If m_LayoutType <> eLayoutType.DockContainer Then Return
            Dim docks = DockItems()
            Dim selected = SelectedDockContainerItem
            For Each d As DockContainerItem In Items.OfType(Of DockContainerItem)()
                If d.Control Is Nothing Then Continue For
                If d.Control.Parent IsNot Me Then Controls.Add(d.Control)
                d.Control.Dock = DockStyle.Fill
                d.Control.Visible = d Is selected
            Next
            If docks.Count > 1 Then
                If m_Tabs Is Nothing Then
                    m_Tabs = New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = If(DockTabAlignment = eTabStripAlignment.Top, DockStyle.Top, DockStyle.Bottom)}
                    Controls.Add(m_Tabs)
                End If
                m_Tabs.Items.Clear()
                For i = 0 To docks.Count - 1
                    Dim index = i
                    Dim b As New ToolStripButton(docks(i).Text) With {.Checked = docks(i) Is selected, .Image = docks(i).Image}
                    AddHandler b.Click, Sub() SelectedDockTab = index
                    m_Tabs.Items.Add(b)
                Next
                m_Tabs.Visible = True
            ElseIf m_Tabs IsNot Nothing Then
                m_Tabs.Visible = False
            End If
            If selected IsNot Nothing AndAlso selected.Control IsNot Nothing Then selected.Control.BringToFront()
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If m_LayoutType = eLayoutType.DockContainer AndAlso TypeOf e.Control Is PanelDockContainer Then e.Control.Dock = DockStyle.Fill
        End Sub

        ''' <summary>Height the bar needs for its strip.</summary>
        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            If Strip IsNot Nothing Then
                Dim s = Strip.GetPreferredSize(proposedSize)
                Return New Size(s.Width + PaddingLeft + PaddingRight, Math.Max(s.Height, 22) + PaddingTop + PaddingBottom)
            End If
            Return Size
        End Function
    End Class

    ''' <summary>A panel that a dock container item shows in a bar.</summary>
    Public Class PanelDockContainer
        Inherits PanelEx
        Public Property UseCustomStyle As Boolean
        Public Property DockContainerItem As DockContainerItem
    End Class

    ''' <summary>Base of the document dock layout parts.</summary>
    Public Class DocumentBaseContainer
        Public Property LayoutBounds As Rectangle
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>A bar in the document dock layout, with its size.</summary>
    Public Class DocumentBarContainer
        Inherits DocumentBaseContainer

        Public Sub New()
        End Sub

        Public Sub New(bar As Bar, width As Integer, height As Integer)
            Me.Bar = bar
            LayoutBounds = New Rectangle(0, 0, width, height)
        End Sub

        Public Property Bar As Bar
    End Class

    ''' <summary>The document dock layout of a dock site: parts side by side or stacked.</summary>
    Public Class DocumentDockContainer
        Inherits DocumentBaseContainer

        Public Sub New()
        End Sub

        Public Sub New(documents As DocumentBaseContainer(), orientation As eOrientation)
            Me.Documents.AddRange(documents)
            Me.Orientation = orientation
        End Sub

        Public Property Orientation As eOrientation
        Public ReadOnly Property Documents As New List(Of DocumentBaseContainer)
    End Class

    ''' <summary>A docking area at a side of a form: lays out its bars in rows (toolbars) or fills (dock windows).</summary>
    Public Class DockSite
        Inherits Panel

        Public Property DocumentDockContainer As DocumentDockContainer

        ''' <summary>The bars held.</summary>
        Public ReadOnly Property Bars As List(Of Bar)
            Get
                Return Controls.OfType(Of Bar)().ToList()
            End Get
        End Property

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            AddHandler e.Control.VisibleChanged, Sub() PerformLayout()
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            Dim bars = Controls.OfType(Of Bar)().Where(Function(b) b.Visible).ToList()
            If bars.Count = 0 Then
                If Dock = DockStyle.Top OrElse Dock = DockStyle.Bottom Then
                    If Height <> 0 AndAlso Controls.Count = 0 Then Height = 0
                End If
                MyBase.OnLayout(levent)
                Return
            End If
            Dim toolbars = bars.Where(Function(b) b.LayoutType <> eLayoutType.DockContainer).ToList()
            If toolbars.Count > 0 AndAlso (Dock = DockStyle.Top OrElse Dock = DockStyle.Bottom) Then
                ' Rows by DockLine, bars of a row by DockOffset; a stretched bar takes the whole row.
                Dim y = 0
                For Each row In toolbars.OrderBy(Function(b) b.DockLine).ThenBy(Function(b) Controls.GetChildIndex(b)).GroupBy(Function(b) If(b.Stretch, -1000 - Controls.GetChildIndex(b), b.DockLine))
                    Dim x = 0, h = 0
                    For Each b In row.OrderBy(Function(bb) bb.DockOffset)
                        Dim ps = b.GetPreferredSize(New Size(Width, 0))
                        Dim w = If(b.Stretch, Width, Math.Min(ps.Width, Math.Max(0, Width - x)))
                        b.SetBounds(x, y, w, ps.Height)
                        x += w
                        h = Math.Max(h, ps.Height)
                    Next
                    y += h
                Next
                If Height <> y Then Height = y
            Else
                Dim vertical = DocumentDockContainer IsNot Nothing AndAlso DocumentDockContainer.Orientation = eOrientation.Vertical
                Dim n = bars.Count, r = ClientRectangle
                For i = 0 To n - 1
                    If vertical Then
                        bars(i).SetBounds(r.X, r.Y + r.Height * i \ n, r.Width, r.Height \ n)
                    Else
                        bars(i).SetBounds(r.X + r.Width * i \ n, r.Y, r.Width \ n, r.Height)
                    End If
                Next
            End If
            MyBase.OnLayout(levent)
        End Sub
    End Class

    ''' <summary>Manages the bars of a form: its dock sites and the keyboard shortcuts of their items.</summary>
    Public Class DotNetBarManager
        Inherits Component

        Private m_ParentForm As Form

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>Raised when an item of a managed bar is clicked by a shortcut.</summary>
        Public Event ItemClick As EventHandler

        Public Property AllowUserBarCustomize As Boolean = True
        Public Property EnableFullSizeDock As Boolean = True
        Public Property LicenseKey As String = ""
        Public Property PopupAnimation As ePopupAnimation
        Public Property ShowCustomizeContextMenu As Boolean = True
        Public Property ShowFullMenusOnHover As Boolean = True
        Public Property Style As eDotNetBarStyle
        Public Property UseGlobalColorScheme As Boolean
        Public Property ParentUserControl As UserControl
        Public Property TopDockSite As DockSite
        Public Property BottomDockSite As DockSite
        Public Property LeftDockSite As DockSite
        Public Property RightDockSite As DockSite
        Public Property FillDockSite As DockSite
        Public Property ToolbarTopDockSite As DockSite
        Public Property ToolbarBottomDockSite As DockSite
        Public Property ToolbarLeftDockSite As DockSite
        Public Property ToolbarRightDockSite As DockSite
        ''' <summary>Shortcuts dispatched to items even when a control has the focus.</summary>
        Public ReadOnly Property AutoDispatchShortcuts As New List(Of eShortcut)

        ''' <summary>The form whose keys are watched for item shortcuts.</summary>
        Public Property ParentForm As Form
            Get
                Return m_ParentForm
            End Get
            Set(value As Form)
                If m_ParentForm IsNot Nothing Then RemoveHandler m_ParentForm.KeyDown, AddressOf Form_KeyDown
                m_ParentForm = value
                If value IsNot Nothing Then
                    value.KeyPreview = True
                    AddHandler value.KeyDown, AddressOf Form_KeyDown
                End If
            End Set
        End Property

        ''' <summary>The bars of every dock site.</summary>
        Public ReadOnly Property Bars As List(Of Bar)
            Get
                Dim result As New List(Of Bar)
                For Each s In {TopDockSite, BottomDockSite, LeftDockSite, RightDockSite, FillDockSite, ToolbarTopDockSite, ToolbarBottomDockSite, ToolbarLeftDockSite, ToolbarRightDockSite}
                    If s IsNot Nothing Then result.AddRange(s.Bars.Where(Function(b) Not result.Contains(b)))
                Next
                Return result
            End Get
        End Property

        ''' <summary>The item with a name on any bar, or Nothing.</summary>
        Public Function GetItem(name As String) As BaseItem
            For Each b In Bars
                Dim i = b.GetItem(name)
                If i IsNot Nothing Then Return i
            Next
            Return Nothing
        End Function

        ''' <summary>Clicks the enabled item whose shortcut is the key pressed.</summary>
        Private Sub Form_KeyDown(sender As Object, e As KeyEventArgs)
            If e.Handled Then Return
            Dim key = CType(e.KeyData, eShortcut)
            ' A shortcut that a text box edits (copy, paste ...) is only taken over when it is dispatched automatically.
            If TypeOf m_ParentForm.ActiveControl Is TextBoxBase AndAlso Not AutoDispatchShortcuts.Contains(key) AndAlso (e.KeyData And Keys.Control) = Keys.Control Then Return
            Dim item = FindShortcut(Bars.SelectMany(Function(b) b.Items.Cast(Of BaseItem)()), key)
            If item IsNot Nothing Then
                item.RaiseClick()
                RaiseEvent ItemClick(item, EventArgs.Empty)
                e.Handled = True
            End If
        End Sub

        Private Shared Function FindShortcut(items As IEnumerable(Of BaseItem), key As eShortcut) As BaseItem
            For Each i In items
                If i.Enabled AndAlso i.Shortcuts.Contains(key) Then Return i
                Dim f = FindShortcut(i.SubItems.Cast(Of BaseItem)(), key)
                If f IsNot Nothing Then Return f
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>Holds popup items that are shown as context menus of controls; hidden itself at run time.</summary>
    Public Class ContextMenuBar
        Inherits ItemHostControl

        Private ReadOnly m_Menus As New Dictionary(Of Control, BaseItem)

        Public Property DockSide As eDockSide
        Public Property Stretch As Boolean

        Protected Overrides ReadOnly Property ShowsStrip As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>A bar that only holds context menus: never shown, from the start.</summary>
        Public Sub New()
            Visible = False
        End Sub

        Protected Overrides Sub SetVisibleCore(value As Boolean)
            MyBase.SetVisibleCore(False)
        End Sub

        ''' <summary>Shows an item's sub items as the context menu of a control (Nothing removes it).</summary>
        Public Sub SetContextMenuEx(control As Control, item As BaseItem)
            If m_Menus.ContainsKey(control) Then
                m_Menus.Remove(control)
                RemoveHandler control.MouseUp, AddressOf Control_MouseUp
            End If
            If item Is Nothing Then Return
            m_Menus(control) = item
            AddHandler control.MouseUp, AddressOf Control_MouseUp
        End Sub

        ''' <summary>The item shown as the context menu of a control, or Nothing.</summary>
        Public Function GetContextMenuEx(control As Control) As BaseItem
            Dim item As BaseItem = Nothing
            m_Menus.TryGetValue(control, item)
            Return item
        End Function

        Private Sub Control_MouseUp(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Right Then Return
            Dim c = CType(sender, Control)
            Dim item As BaseItem = Nothing
            If m_Menus.TryGetValue(c, item) Then item.Popup(c.PointToScreen(e.Location))
        End Sub
    End Class

    ''' <summary>A column of collapsible groups of items, with a scroll bar when they are taller than the bar.</summary>
    Public Class ExplorerBar
        Inherits ItemHostControl

        Public Sub New()
            AutoScroll = True
            LayoutOrientation = eOrientation.Vertical
        End Sub

        Public Property BackStyle As New ElementStyle
        Public Property GroupImages As ImageList
        Public Property Images As ImageList
        Public Property ThemeAware As Boolean

        ''' <summary>The groups.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Groups As SubItemsCollection
            Get
                Return Items
            End Get
        End Property

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            BackStyle.Paint(e.Graphics, ClientRectangle)
        End Sub
    End Class

    ''' <summary>The tabs of a TabStrip.</summary>
    Public Class TabsCollection
        Inherits CollectionBase

        Private ReadOnly m_Owner As TabStrip

        Public Sub New(owner As TabStrip)
            m_Owner = owner
        End Sub

        ''' <summary>Adds a tab.</summary>
        Public Function Add(tab As TabItem) As Integer
            Return List.Add(tab)
        End Function

        ''' <summary>The tab at an index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As TabItem
            Get
                Return CType(List(index), TabItem)
            End Get
        End Property

        ''' <summary>Removes a tab.</summary>
        Public Sub Remove(tab As TabItem)
            List.Remove(tab)
        End Sub

        ''' <summary>Index of a tab.</summary>
        Public Function IndexOf(tab As TabItem) As Integer
            Return List.IndexOf(tab)
        End Function

        Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)
            m_Owner.TabsChanged()
        End Sub

        Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)
            m_Owner.TabsChanged()
        End Sub

        Protected Overrides Sub OnClearComplete()
            m_Owner.TabsChanged()
        End Sub
    End Class

    ''' <summary>Tab strip: one button per tab; the selected tab's attached control is shown.</summary>
    Public Class TabStrip
        Inherits Control

        Private ReadOnly m_Strip As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Fill}
        Private ReadOnly m_Tabs As TabsCollection
        Private m_SelectedTab As TabItem

        ''' <summary>Raised after another tab was selected.</summary>
        Public Event SelectedTabChanged As EventHandler

        Public Sub New()
            m_Tabs = New TabsCollection(Me)
            Controls.Add(m_Strip)
            ' A double click on a tab (which its first click selected) is the strip's.
            AddHandler m_Strip.MouseDoubleClick, Sub(s, e) OnMouseDoubleClick(e)
        End Sub

        Public Property AutoHideSystemBox As Boolean
        Public Property AutoSelectAttachedControl As Boolean = True
        Public Property CanReorderTabs As Boolean
        Public Property CloseButtonOnTabsAlwaysDisplayed As Boolean
        Public Property CloseButtonVisible As Boolean
        Public Property FixedTabSize As Size
        Public Property SelectedTabFont As Font
        Public Property Style As eTabStripStyle
        Public Property TabLayoutType As eTabLayoutType
        Public Property TabAlignment As eTabStripAlignment

        ''' <summary>The tabs.</summary>
        Public ReadOnly Property Tabs As TabsCollection
            Get
                Return m_Tabs
            End Get
        End Property

        ''' <summary>The selected tab.</summary>
        Public Property SelectedTab As TabItem
            Get
                Return m_SelectedTab
            End Get
            Set(value As TabItem)
                If value Is m_SelectedTab Then Return
                m_SelectedTab = value
                TabsChanged()
                RaiseEvent SelectedTabChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Index of the selected tab.</summary>
        Public Property SelectedTabIndex As Integer
            Get
                Return m_Tabs.IndexOf(m_SelectedTab)
            End Get
            Set(value As Integer)
                SelectedTab = If(value >= 0 AndAlso value < m_Tabs.Count, m_Tabs(value), Nothing)
            End Set
        End Property

        ' The buttons are made anew (an overflow list open for a pick is closed first); the selected
        ' tab's button never goes to the overflow list, so a strip too short for all shows it.
        Friend Sub TabsChanged()
            m_Strip.OverflowButton.HideDropDown()
            m_Strip.Items.Clear()
            For Each t As TabItem In m_Tabs
                Dim tab = t
                Dim b As New ToolStripButton(t.Text) With {.Checked = t Is m_SelectedTab, .Visible = t.Visible, .Image = t.Image, .Tag = t,
                    .Overflow = If(t Is m_SelectedTab, ToolStripItemOverflow.Never, ToolStripItemOverflow.AsNeeded)}
                If t Is m_SelectedTab AndAlso SelectedTabFont IsNot Nothing Then b.Font = SelectedTabFont
                AddHandler b.Click, Sub() SelectedTab = tab
                m_Strip.Items.Add(b)
                If AutoSelectAttachedControl AndAlso t.AttachedControl IsNot Nothing Then t.AttachedControl.Visible = t Is m_SelectedTab
            Next
        End Sub
    End Class

End Namespace
