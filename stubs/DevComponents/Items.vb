' Stands in for DevComponents DotNetBar (no registry serves it): the items that bars, menus and item
' panels hold. Each item keeps its sub items and shows itself as WinForms ToolStrip items (a menu
' item, a button, a label ...) in the control that hosts it; clicks and popups raise its events.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    ''' <summary>A control that shows items (bar, item panel, explorer bar, context menu bar).</summary>
    Public Interface IItemHost
        ''' <summary>Called when the items shown changed.</summary>
        Sub ItemsChanged()
        ''' <summary>Called when an item shown by the host was clicked.</summary>
        Sub ItemClicked(item As BaseItem)
    End Interface

    ''' <summary>Arguments of the PopupOpen event.</summary>
    Public Class PopupOpenEventArgs
        Inherits EventArgs
        ''' <summary>Set to True to keep the popup closed.</summary>
        Public Property Cancel As Boolean
    End Class

    ''' <summary>Delegate of the PopupOpen event.</summary>
    Public Delegate Sub DotNetBarPopupEventHandler(sender As Object, e As PopupOpenEventArgs)

    ''' <summary>Keyboard shortcuts of an item.</summary>
    Public Class ShortcutsCollection
        Inherits CollectionBase

        ''' <summary>Adds a shortcut.</summary>
        Public Function Add(key As eShortcut) As Integer
            Return List.Add(key)
        End Function

        ''' <summary>The shortcut at an index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As eShortcut
            Get
                Return CType(List(index), eShortcut)
            End Get
        End Property

        ''' <summary>True when the collection holds the shortcut.</summary>
        Public Function Contains(key As eShortcut) As Boolean
            Return List.Contains(key)
        End Function
    End Class

    ''' <summary>The sub items of an item, or the items of a host control.</summary>
    Public Class SubItemsCollection
        Inherits CollectionBase

        Private ReadOnly m_OwnerItem As BaseItem
        Private ReadOnly m_OwnerHost As IItemHost

        ''' <summary>Sub items of an item.</summary>
        Public Sub New(owner As BaseItem)
            m_OwnerItem = owner
        End Sub

        ''' <summary>Items of a host control.</summary>
        Public Sub New(host As IItemHost)
            m_OwnerHost = host
        End Sub

        ''' <summary>Adds an item.</summary>
        Public Function Add(item As BaseItem) As Integer
            Return List.Add(item)
        End Function

        ''' <summary>Adds items in order.</summary>
        Public Sub AddRange(items As BaseItem())
            For Each i In items
                List.Add(i)
            Next
        End Sub

        ''' <summary>Inserts an item at an index.</summary>
        Public Sub Insert(index As Integer, item As BaseItem)
            List.Insert(index, item)
        End Sub

        ''' <summary>Removes an item.</summary>
        Public Sub Remove(item As BaseItem)
            If List.Contains(item) Then List.Remove(item)
        End Sub

        ''' <summary>True when the item is held.</summary>
        Public Function Contains(item As BaseItem) As Boolean
            Return List.Contains(item)
        End Function

        ''' <summary>True when an item of that name is held.</summary>
        Public Function Contains(name As String) As Boolean
            Return IndexOf(name) >= 0
        End Function

        ''' <summary>Index of an item, -1 if absent.</summary>
        Public Function IndexOf(item As BaseItem) As Integer
            Return List.IndexOf(item)
        End Function

        ''' <summary>Index of the item with a name, -1 if absent.</summary>
        Public Function IndexOf(name As String) As Integer
            For i = 0 To List.Count - 1
                If CType(List(i), BaseItem).Name = name Then Return i
            Next
            Return -1
        End Function

        ''' <summary>The item at an index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As BaseItem
            Get
                Return CType(List(index), BaseItem)
            End Get
        End Property

        ''' <summary>The item with a name, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As BaseItem
            Get
                Dim i = IndexOf(name)
                Return If(i < 0, Nothing, CType(List(i), BaseItem))
            End Get
        End Property

        ''' <summary>The items as an array.</summary>
        Public Function ToArray() As BaseItem()
            Return InnerList.Cast(Of BaseItem)().ToArray()
        End Function

        Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)
            Dim item = CType(value, BaseItem)
            item.m_Parent = m_OwnerItem
            item.m_Host = If(m_OwnerHost, If(m_OwnerItem IsNot Nothing, m_OwnerItem.m_Host, Nothing))
            Changed()
        End Sub

        Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)
            Dim item = CType(value, BaseItem)
            item.m_Parent = Nothing
            item.m_Host = Nothing
            Changed()
        End Sub

        Protected Overrides Sub OnClear()
            For Each item As BaseItem In InnerList
                item.m_Parent = Nothing
                item.m_Host = Nothing
            Next
        End Sub

        Protected Overrides Sub OnClearComplete()
            Changed()
        End Sub

        Private Sub Changed()
            If m_OwnerItem IsNot Nothing Then
                m_OwnerItem.SubItemsChanged()
            ElseIf m_OwnerHost IsNot Nothing Then
                m_OwnerHost.ItemsChanged()
            End If
        End Sub
    End Class

    ''' <summary>Base of every item: text, visibility, sub items, click.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class BaseItem
        Inherits Component

#Region "Fields"
        Friend m_Parent As BaseItem
        Friend m_Host As IItemHost
        Private m_Text As String = ""
        Private m_Visible As Boolean = True
        Private m_Enabled As Boolean = True
        Private m_Tooltip As String = ""
        Private ReadOnly m_SubItems As SubItemsCollection
        ''' <summary>ToolStrip items that show this item now.</summary>
        Protected ReadOnly m_Views As New List(Of ToolStripItem)
        Private ReadOnly m_Separators As New List(Of ToolStripSeparator)
        ''' <summary>The context menu Popup shows, while it is open.</summary>
        Private m_Menu As PopupMenuStrip
#End Region

        ''' <summary>Raised when the item is clicked.</summary>
        Public Event Click As EventHandler
        ''' <summary>Raised before the sub items pop up.</summary>
        Public Event PopupOpen As DotNetBarPopupEventHandler
        ''' <summary>Raised after the popup closed.</summary>
        Public Event PopupClose As EventHandler
        ''' <summary>Raised when the item is expanded or collapsed.</summary>
        Public Event ExpandChange As EventHandler

        Public Sub New()
            m_SubItems = New SubItemsCollection(Me)
        End Sub

        Public Property Name As String = ""
        Public Property GlobalName As String = ""
        Public Property Tag As Object
        Public Property BeginGroup As Boolean
        Public Property Stretch As Boolean
        Public Property ItemAlignment As eItemAlignment
        Public Property Style As eDotNetBarStyle
        Public Property AutoExpandOnClick As Boolean
        Public Property Category As String = ""
        Public Property Description As String = ""
        Public Property ThemeAware As Boolean
        Public Property ClickAutoRepeat As Boolean
        Public Property CanCustomize As Boolean = True
        Public Property Command As Command
        Public Property CommandParameter As Object
        Public Property Shortcuts As New ShortcutsCollection
        Public Property KeyTips As String = ""

        ''' <summary>Text shown by the item.</summary>
        Public Overridable Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = If(value, "")
                UpdateViews()
            End Set
        End Property

        ''' <summary>Whether the item is shown.</summary>
        Public Overridable Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                Dim changed = value <> m_Visible
                m_Visible = value
                UpdateViews()
                ' Mono's ToolStrip leaves an item that comes back from its overflow at its place there
                ' (over the first item) until the next layout: the strips lay out once more.
                If changed Then
                    For Each v In m_Views
                        If v.Owner IsNot Nothing Then v.Owner.PerformLayout()
                    Next
                End If
            End Set
        End Property

        ''' <summary>Whether the item reacts to the user.</summary>
        Public Overridable Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value
                UpdateViews()
            End Set
        End Property

        ''' <summary>Tooltip text.</summary>
        Public Property Tooltip As String
            Get
                Return m_Tooltip
            End Get
            Set(value As String)
                m_Tooltip = If(value, "")
                UpdateViews()
            End Set
        End Property

        ''' <summary>The sub items.</summary>
        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return m_SubItems
            End Get
        End Property

        ''' <summary>The item that holds this one.</summary>
        Public ReadOnly Property Parent As BaseItem
            Get
                Return m_Parent
            End Get
        End Property

        ''' <summary>The control that shows the item, or Nothing.</summary>
        Public ReadOnly Property ContainerControl As Object
            Get
                Dim p As BaseItem = Me
                Do While p.m_Parent IsNot Nothing
                    p = p.m_Parent
                Loop
                Return p.m_Host
            End Get
        End Property

        ''' <summary>True while a ToolStrip item shows it.</summary>
        Public ReadOnly Property Displayed As Boolean
            Get
                Return m_Views.Any(Function(v) v.Visible)
            End Get
        End Property

        ''' <summary>True while its popup is open.</summary>
        Public Property Expanded As Boolean
            Get
                Return m_Views.OfType(Of ToolStripDropDownItem).Any(Function(v) v.HasDropDownItems AndAlso v.DropDown.Visible)
            End Get
            Set(value As Boolean)
                For Each v In m_Views.OfType(Of ToolStripDropDownItem)()
                    If value Then v.ShowDropDown() Else v.HideDropDown()
                Next
                RaiseEvent ExpandChange(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Screen bounds of the first view shown, empty when none.</summary>
        Public ReadOnly Property DisplayRectangle As Rectangle
            Get
                For Each v In m_Views
                    If v.Visible Then Return v.Bounds
                Next
                Return Rectangle.Empty
            End Get
        End Property

        ''' <summary>Takes views off a ToolStrip collection: the items stop updating them, and they are disposed
        ''' (with their drop-downs, which a disposed item leaves open under Mono) except control hosts,
        ''' whose controls live on with their items.</summary>
        Friend Shared Sub ReleaseViews(items As ToolStripItemCollection)
            For Each v In items.Cast(Of ToolStripItem)().ToList()
                Dim dropDownItem = TryCast(v, ToolStripDropDownItem)
                If dropDownItem IsNot Nothing AndAlso dropDownItem.HasDropDownItems Then
                    ReleaseViews(dropDownItem.DropDownItems)
                    dropDownItem.DropDown.Dispose()
                End If
                Dim b = TryCast(v.Tag, BaseItem)
                If b IsNot Nothing Then b.m_Views.Remove(v)
                items.Remove(v)
                If TypeOf v Is ToolStripControlHost Then
                    Dim c = CType(v, ToolStripControlHost).Control
                    If c IsNot Nothing AndAlso c.Parent IsNot Nothing Then c.Parent.Controls.Remove(c)
                Else
                    v.Dispose()
                End If
            Next
        End Sub

        ''' <summary>The control that shows the item's top-level parent.</summary>
        Friend ReadOnly Property Host As IItemHost
            Get
                Return TryCast(ContainerControl, IItemHost)
            End Get
        End Property

        ''' <summary>Raises Click as if the user clicked the item.</summary>
        Public Overridable Sub RaiseClick()
            OnClick()
        End Sub

        ''' <summary>Raises Click and tells the host control.</summary>
        Protected Overridable Sub OnClick()
            RaiseEvent Click(Me, EventArgs.Empty)
            If Command IsNot Nothing Then Command.Execute(Me)
            Dim host = TryCast(ContainerControl, IItemHost)
            If host IsNot Nothing Then host.ItemClicked(Me)
        End Sub

        ''' <summary>Raises PopupOpen; returns False when a handler cancels it.</summary>
        Protected Friend Function OnPopupOpen() As Boolean
            Dim e As New PopupOpenEventArgs
            RaiseEvent PopupOpen(Me, e)
            Return Not e.Cancel
        End Function

        ''' <summary>Raises PopupClose.</summary>
        Protected Friend Sub OnPopupClose()
            RaiseEvent PopupClose(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Shows the item again after changes.</summary>
        Public Overridable Sub Refresh()
            SubItemsChanged()
            UpdateViews()
        End Sub

        ''' <summary>Closes every open popup of the item.</summary>
        Public Sub ClosePopup()
            For Each v In m_Views.OfType(Of ToolStripDropDownItem)()
                v.HideDropDown()
            Next
            If m_Menu IsNot Nothing Then m_Menu.Dismiss()
        End Sub

        ''' <summary>Shows the sub items as a context menu at a screen point.</summary>
        Public Sub Popup(x As Integer, y As Integer)
            Popup(New Point(x, y))
        End Sub

        ''' <summary>Shows the sub items as a context menu at a screen point.</summary>
        Public Overridable Sub Popup(p As Point)
            If Not OnPopupOpen() Then Return
            Dim menu As New PopupMenuStrip
            m_Menu = menu
            FillDropDown(menu.Items)
            AddHandler menu.Closed, Sub(s, e)
                                        If m_Menu Is menu Then m_Menu = Nothing
                                        OnPopupClose()
                                        Dim m = CType(s, ContextMenuStrip)
                                        m.BeginInvoke(New MethodInvoker(Sub()
                                                                            ReleaseViews(m.Items)
                                                                            m.Dispose()
                                                                        End Sub))
                                    End Sub
            If menu.Items.Count > 0 Then menu.Show(p) Else menu.Dispose()
        End Sub

        ''' <summary>Shows the sub items as a context menu at a point of a control.</summary>
        Public Sub PopupMenu(p As Point)
            Popup(p)
        End Sub

        ''' <summary>Shows the sub items as a context menu at a point of a control.</summary>
        Public Sub PopupMenu(x As Integer, y As Integer)
            Popup(x, y)
        End Sub

        ''' <summary>The ToolStrip items that show this item (one for most items).</summary>
        Public Overridable Function CreateViews(inMenu As Boolean) As List(Of ToolStripItem)
            Dim v = CreateView(inMenu)
            m_Views.Add(v)
            AddHandler v.Disposed, Sub() m_Views.Remove(v)
            ApplyTo(v)
            Return New List(Of ToolStripItem) From {v}
        End Function

        ''' <summary>Creates one ToolStrip item for this item.</summary>
        Protected Overridable Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim v As ToolStripItem
            If inMenu OrElse SubItems.Count > 0 Then
                Dim mi As New ToolStripMenuItem
                HookDropDown(mi)
                v = mi
            Else
                v = New ToolStripButton
            End If
            AddHandler v.Click, Sub() If SubItems.Count = 0 OrElse Not inMenu Then OnClick()
            Return v
        End Function

        ''' <summary>Fills a drop-down from the sub items when it opens, raising PopupOpen first.</summary>
        Protected Sub HookDropDown(v As ToolStripDropDownItem)
            RefillDropDown(v)
            AddHandler v.DropDownOpening, Sub()
                                              OnPopupOpen()
                                              RefillDropDown(v)
                                          End Sub
            AddHandler v.DropDownClosed, Sub() OnPopupClose()
        End Sub

        ''' <summary>Shows the sub items in v's drop-down again; an item with none gets no drop-down (each is a window).</summary>
        Private Sub RefillDropDown(v As ToolStripDropDownItem)
            If v.HasDropDownItems Then ReleaseViews(v.DropDownItems)
            If SubItems.Count > 0 Then FillDropDown(v.DropDownItems)
        End Sub

        ''' <summary>Adds views of the visible sub items, with separators before groups.</summary>
        Protected Friend Sub FillDropDown(items As ToolStripItemCollection)
            For Each si As BaseItem In SubItems
                If si.BeginGroup AndAlso items.Count > 0 Then items.Add(si.MakeSeparator())
                For Each v In si.CreateViews(True)
                    items.Add(v)
                Next
            Next
        End Sub

        ''' <summary>Called when the sub items changed: views that show them are refilled.</summary>
        Protected Friend Overridable Sub SubItemsChanged()
            For Each v In m_Views.OfType(Of ToolStripDropDownItem)().ToList()
                RefillDropDown(v)
            Next
            ' A top-level item shown as a plain button needs a drop-down now: its host shows it again.
            If m_Parent Is Nothing AndAlso m_Host IsNot Nothing AndAlso (m_Views.Count = 0 OrElse m_Views.Any(Function(v) Not TypeOf v Is ToolStripDropDownItem)) Then m_Host.ItemsChanged()
        End Sub

        ''' <summary>A separator shown before this item (BeginGroup); it is shown while the item is.</summary>
        Friend Function MakeSeparator() As ToolStripSeparator
            Dim sep As New ToolStripSeparator With {.Visible = Visible}
            m_Separators.Add(sep)
            AddHandler sep.Disposed, Sub() m_Separators.Remove(sep)
            Return sep
        End Function

        ''' <summary>Copies the item's state onto its views.</summary>
        Protected Sub UpdateViews()
            For Each v In m_Views
                ApplyTo(v)
            Next
            For Each sep In m_Separators
                sep.Visible = Visible
            Next
        End Sub

        ''' <summary>Copies the item's state onto one view.</summary>
        Protected Overridable Sub ApplyTo(v As ToolStripItem)
            v.Text = Markup.PlainText(Text)
            v.Name = Name
            v.Visible = Visible
            v.Enabled = Enabled
            v.ToolTipText = Tooltip
            v.Tag = Me
        End Sub

        ''' <summary>Makes a copy of the item with its sub items.</summary>
        Public Overridable Function Copy() As BaseItem
            Dim c = CType(Activator.CreateInstance(Me.GetType()), BaseItem)
            c.SubItems.Clear()
            c.Name = Name : c.Text = Text : c.Visible = Visible : c.Enabled = Enabled : c.Tooltip = Tooltip
            c.Tag = Tag : c.BeginGroup = BeginGroup : c.GlobalName = GlobalName
            CopyTo(c)
            For Each si As BaseItem In SubItems
                c.SubItems.Add(si.Copy())
            Next
            Return c
        End Function

        ''' <summary>Makes a copy of the item with its sub items.</summary>
        Public Function Clone() As BaseItem
            Return Copy()
        End Function

        ''' <summary>Copies what a kind of item adds onto a copy.</summary>
        Protected Overridable Sub CopyTo(c As BaseItem)
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Enum eExplorerBarStockStyle
        SystemColors
        Custom
    End Enum

    Public Enum eItemAlignment
        Near
        Center
        Far
    End Enum

    ''' <summary>A button or menu item with image, check state and sub items.</summary>
    Public Class ButtonItem
        Inherits BaseItem

        Private m_Checked As Boolean
        Private m_Image As Image

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Sub New(name As String, text As String)
            Me.Name = name
            Me.Text = text
        End Sub

        Public Property ButtonStyle As eButtonStyle
        Public Property ImagePosition As eImagePosition
        Public Property ImageFixedSize As Size
        Public Property ImageListSizeSelection As eButtonImageListSelection
        Public Property ImagePaddingHorizontal As Integer
        Public Property ImagePaddingVertical As Integer
        Public Property ImageSmall As Image
        Public Property Icon As Icon
        Public Property PopupSide As ePopupSide
        Public Property AutoCheckOnClick As Boolean
        Public Property OptionGroup As String = ""
        Public Property FontUnderline As Boolean
        Public Property FontBold As Boolean
        Public Property HotFontBold As Boolean
        Public Property ColorTable As eButtonColor
        Public Property SplitButton As Boolean
        Public Property ShowSubItems As Boolean = True
        Public Property AutoCollapseOnClick As Boolean = True

        ''' <summary>Raised when a mouse button is released over the item.</summary>
        Public Event MouseUp As MouseEventHandler

        Protected Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim v = MyBase.CreateView(inMenu)
            AddHandler v.MouseUp, Sub(s, e) RaiseEvent MouseUp(Me, e)
            Return v
        End Function

        ''' <summary>Raised when Checked changes.</summary>
        Public Event CheckedChanged As EventHandler

        ''' <summary>Image shown with the text.</summary>
        Public Property Image As Image
            Get
                Return m_Image
            End Get
            Set(value As Image)
                m_Image = value
                UpdateViews()
            End Set
        End Property

        ''' <summary>Check state; checking an item of an option group unchecks the others of its group.</summary>
        Public Property Checked As Boolean
            Get
                Return m_Checked
            End Get
            Set(value As Boolean)
                If value = m_Checked Then Return
                m_Checked = value
                If value AndAlso OptionGroup <> "" Then
                    Dim siblings As IEnumerable = If(Parent IsNot Nothing, CType(Parent.SubItems, IEnumerable), If(TypeOf m_Host Is ItemHostControl, CType(CType(m_Host, ItemHostControl).Items, IEnumerable), Nothing))
                    If siblings IsNot Nothing Then
                        For Each o In siblings
                            Dim b = TryCast(o, ButtonItem)
                            If b IsNot Nothing AndAlso b IsNot Me AndAlso b.OptionGroup = OptionGroup Then b.Checked = False
                        Next
                    End If
                End If
                UpdateViews()
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub CopyTo(c As BaseItem)
            Dim b = CType(c, ButtonItem)
            b.Image = Image : b.ButtonStyle = ButtonStyle : b.Checked = Checked : b.OptionGroup = OptionGroup : b.AutoCheckOnClick = AutoCheckOnClick
        End Sub

        Protected Overrides Sub OnClick()
            If AutoCheckOnClick Then Checked = If(OptionGroup <> "", True, Not Checked)
            MyBase.OnClick()
        End Sub

        Protected Overrides Sub ApplyTo(v As ToolStripItem)
            MyBase.ApplyTo(v)
            v.Image = If(m_Image, If(ImageSmall, If(Icon IsNot Nothing, Icon.ToBitmap(), Nothing)))
            v.DisplayStyle = If(ButtonStyle = eButtonStyle.ImageAndText OrElse TypeOf v Is ToolStripMenuItem OrElse v.Image Is Nothing, ToolStripItemDisplayStyle.ImageAndText, ToolStripItemDisplayStyle.Image)
            If ButtonStyle = eButtonStyle.TextOnlyAlways Then v.DisplayStyle = ToolStripItemDisplayStyle.Text
            If ImagePosition = eImagePosition.Top Then v.TextImageRelation = TextImageRelation.ImageAboveText
            If TypeOf v Is ToolStripMenuItem Then CType(v, ToolStripMenuItem).Checked = m_Checked
            If TypeOf v Is ToolStripButton Then CType(v, ToolStripButton).Checked = m_Checked
            If TypeOf v Is ToolStripMenuItem AndAlso Shortcuts.Count > 0 Then
                Try
                    CType(v, ToolStripMenuItem).ShortcutKeyDisplayString = New KeysConverter().ConvertToString(CType(Shortcuts(0), Keys))
                Catch ex As Exception
                End Try
            End If
        End Sub
    End Class

    ''' <summary>Text (and image) shown in a bar or menu.</summary>
    Public Class LabelItem
        Inherits BaseItem

        Public Sub New()
        End Sub

        Public Sub New(name As String, text As String)
            Me.Name = name
            Me.Text = text
        End Sub

        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property BorderSide As eBorderSide
        Public Property BorderType As eBorderType
        Public Property SingleLineColor As Color = Color.Empty
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property WordWrap As Boolean
        Public Property Image As Image
        Public Property TextAlignment As StringAlignment
        Public Property TextLineAlignment As StringAlignment = StringAlignment.Center
        Public Property ImagePosition As eImagePosition
        Public Property Width As Integer
        Public Property Height As Integer

        ''' <summary>Raised when the item's text holds a link and it is clicked.</summary>
        Public Event MarkupLinkClick As MarkupLinkClickEventHandler

        Protected Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim l As New ToolStripLabel
            AddHandler l.Click, Sub()
                                    OnClick()
                                    Dim links = Markup.Links(Text)
                                    If links.Count > 0 Then RaiseEvent MarkupLinkClick(Me, New MarkupLinkClickEventArgs(links(0).Name, links(0).HRef))
                                End Sub
            Return l
        End Function

        Protected Overrides Sub ApplyTo(v As ToolStripItem)
            MyBase.ApplyTo(v)
            ' A label shows "&" itself (a ToolStrip item would take it as a mnemonic).
            v.Text = Markup.PlainText(Text).Replace("&", "&&")
            If Not BackColor.IsEmpty Then v.BackColor = BackColor
            If Not ForeColor.IsEmpty Then v.ForeColor = ForeColor
            If Font IsNot Nothing Then v.Font = Font
            v.Image = Image
            v.Padding = New Padding(PaddingLeft, PaddingTop, PaddingRight, PaddingBottom)
            If Markup.Links(Text).Count > 0 Then CType(v, ToolStripLabel).IsLink = True
            If ImagePosition = eImagePosition.Top Then v.TextImageRelation = TextImageRelation.ImageAboveText
            If Width > 0 OrElse Height > 0 Then
                v.AutoSize = False
                v.Size = New Size(If(Width > 0, Width, v.Width), If(Height > 0, Height, v.Height))
            End If
        End Sub
    End Class

    ''' <summary>Groups items in a row or column; its sub items are shown in its place.</summary>
    Public Class ItemContainer
        Inherits BaseItem

        Public Property LayoutOrientation As eOrientation
        Public Property BackgroundStyle As New ElementStyle
        Public Property MinimumSize As Size

        ''' <summary>Same as LayoutOrientation.</summary>
        Public Property Orientation As eOrientation
            Get
                Return LayoutOrientation
            End Get
            Set(value As eOrientation)
                LayoutOrientation = value
            End Set
        End Property

        Protected Overrides Sub CopyTo(c As BaseItem)
            CType(c, ItemContainer).LayoutOrientation = LayoutOrientation
        End Sub
        Public Property MultiLine As Boolean
        Public Property ItemSpacing As Integer
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment
        Public Property ResizeItemsToFit As Boolean

        Public Overrides Function CreateViews(inMenu As Boolean) As List(Of ToolStripItem)
            Dim result As New List(Of ToolStripItem)
            If Not Visible Then Return result
            For Each si As BaseItem In SubItems
                If si.BeginGroup AndAlso result.Count > 0 Then result.Add(si.MakeSeparator())
                result.AddRange(si.CreateViews(inMenu))
            Next
            Return result
        End Function

        Protected Friend Overrides Sub SubItemsChanged()
            If Host IsNot Nothing Then Host.ItemsChanged()
        End Sub
    End Class

    ''' <summary>A gallery: a container of items, shown in its place.</summary>
    Public Class GalleryContainer
        Inherits ItemContainer
        Public Property EnableGalleryPopup As Boolean = True
        Public Property GalleryGroups As New List(Of GalleryGroup)
    End Class

    ''' <summary>A named group of gallery items.</summary>
    Public Class GalleryGroup
        Inherits Component
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property DisplayOrder As Integer
    End Class

    ''' <summary>The context menu of BaseItem.Popup.</summary>
    Friend Class PopupMenuStrip
        Inherits ContextMenuStrip

        ''' <summary>Closes the menu as Escape does. Mono's Close leaves the keyboard with the menu, whose
        ''' message loop then hands the next key to it, disposed by then.</summary>
        Friend Sub Dismiss()
            If Not ProcessDialogKey(Keys.Escape) Then Close()
        End Sub

        ''' <summary>The control that had the keyboard when the menu opened.</summary>
        Private m_Focused As Control

        ''' <summary>Notes the control that has the keyboard before the menu opens.</summary>
        Protected Overrides Sub OnOpening(e As CancelEventArgs)
            m_Focused = FocusedControl(System.Windows.Forms.Application.OpenForms.Cast(Of Control)())
            MyBase.OnOpening(e)
        End Sub

        ''' <summary>Gives the keyboard back to the control that had it when the menu opened, as a popup does,
        ''' when no window has it (a box of the menu took it): Mono leaves it with the box, disposed with the
        ''' menu, so that no key reached the window.</summary>
        Protected Overrides Sub OnClosed(e As ToolStripDropDownClosedEventArgs)
            If m_Focused IsNot Nothing AndAlso Not m_Focused.IsDisposed AndAlso FocusedControl(System.Windows.Forms.Application.OpenForms.Cast(Of Control)()) Is Nothing Then m_Focused.Focus()
            MyBase.OnClosed(e)
        End Sub

        ''' <summary>The control shown among controls, or inside one, that has the keyboard, or Nothing.</summary>
        Private Shared Function FocusedControl(controls As IEnumerable(Of Control)) As Control
            Dim c = controls.FirstOrDefault(Function(x) x.Visible AndAlso x.ContainsFocus)
            If c Is Nothing OrElse c.Focused Then Return c
            Return If(FocusedControl(c.Controls.Cast(Of Control)()), c)
        End Function
    End Class

    ''' <summary>A ToolStrip host of an item's control. Its finalizer leaves the control alone: Mono's disposes
    ''' it there, off the UI thread, also at Exit; the control is its item's, disposed by its owner.</summary>
    Friend Class ControlHost
        Inherits ToolStripControlHost

        Private ReadOnly m_Size As Size

        Public Sub New(c As Control)
            MyBase.New(c)
            ' A control that sizes itself to its content (a list grown by its items) is shown as tall as
            ' that content, as a container sizes it: nothing else lays it out here.
            If c.AutoSize Then c.Height = c.PreferredSize.Height
            m_Size = c.Size
        End Sub

        ''' <summary>Mono fits the control into the item, so a strip not laid out yet (a palette put on a new tab)
        ''' shrinks it to nothing, its size from then on, and X leaves an empty window unmapped: the control
        ''' takes back the size it was hosted with.</summary>
        Protected Overrides Sub OnBoundsChanged()
            MyBase.OnBoundsChanged()
            If (Control.Width = 0 OrElse Control.Height = 0) AndAlso m_Size.Width > 0 AndAlso m_Size.Height > 0 Then Control.Size = m_Size
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>Hosts a WinForms control among items.</summary>
    Public Class ControlContainerItem
        Inherits BaseItem

        Public Property Control As Control
        Public Property AllowItemResize As Boolean
        Public Property MenuVisibility As eMenuVisibility
        Public Property AutoExpand As Boolean

        Protected Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            If Control Is Nothing Then Return New ToolStripLabel
            If Control.Parent IsNot Nothing Then Control.Parent.Controls.Remove(Control)
            Return New ControlHost(Control)
        End Function

        Protected Overrides Sub ApplyTo(v As ToolStripItem)
            v.Visible = Visible
            v.Enabled = Enabled
            v.Tag = Me
            v.Name = Name
        End Sub
    End Class

    ''' <summary>A text box among items.</summary>
    Public Class TextBoxItem
        Inherits BaseItem

        Private m_TextBox As New TextBox

        ''' <summary>Raised on a key press in the box.</summary>
        Public Event KeyDown As KeyEventHandler
        ''' <summary>Raised when the text is edited.</summary>
        Public Event InputTextChanged As EventHandler

        Public Sub New()
            AddHandler m_TextBox.KeyDown, Sub(s, e) RaiseEvent KeyDown(Me, e)
            AddHandler m_TextBox.TextChanged, Sub(s, e)
                                                  If MyBase.Text <> m_TextBox.Text Then MyBase.Text = m_TextBox.Text
                                                  RaiseEvent InputTextChanged(Me, e)
                                              End Sub
        End Sub

        Public Property TextBoxWidth As Integer = 64
        Public Property Caption As String = ""
        Public Property AlwaysShowCaption As Boolean
        Public Property WatermarkText As String = ""

        ''' <summary>The WinForms text box.</summary>
        Public ReadOnly Property TextBox As TextBox
            Get
                Return m_TextBox
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                Return m_TextBox.Text
            End Get
            Set(value As String)
                m_TextBox.Text = If(value, "")
                MyBase.Text = m_TextBox.Text
            End Set
        End Property

        Protected Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            m_TextBox.Width = TextBoxWidth
            Return ComboBoxItem.HostBox(m_TextBox, If(inMenu, Caption, ""))
        End Function

        Protected Overrides Sub ApplyTo(v As ToolStripItem)
            v.Visible = Visible
            v.Enabled = Enabled
            v.Tag = Me
        End Sub
    End Class

    ''' <summary>A combo box among items.</summary>
    Public Class ComboBoxItem
        Inherits BaseItem

        Private ReadOnly m_Combo As New Controls.ComboBoxEx

        ''' <summary>Raised when the selected item changes.</summary>
        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            AddHandler m_Combo.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, e)
        End Sub

        Public Property AlwaysShowCaption As Boolean
        Public Property Caption As String = ""
        Public Property ItemHeight As Integer
        Public Property PreventEnterBeep As Boolean

        ''' <summary>Width of the combo box.</summary>
        Public Property ComboWidth As Integer
            Get
                Return m_Combo.Width
            End Get
            Set(value As Integer)
                m_Combo.Width = value
            End Set
        End Property

        ''' <summary>Text in the combo box.</summary>
        Public Property ControlText As String
            Get
                Return m_Combo.Text
            End Get
            Set(value As String)
                m_Combo.Text = value
            End Set
        End Property

        ''' <summary>Text in the combo box: what is typed or picked there.</summary>
        Public Overrides Property Text As String
            Get
                Return m_Combo.Text
            End Get
            Set(value As String)
                m_Combo.Text = If(value, "")
            End Set
        End Property

        ''' <summary>The WinForms combo box.</summary>
        Public ReadOnly Property ComboBoxEx As Controls.ComboBoxEx
            Get
                Return m_Combo
            End Get
        End Property

        ''' <summary>The entries.</summary>
        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return m_Combo.Items
            End Get
        End Property

        Public Property DropDownStyle As ComboBoxStyle
            Get
                Return m_Combo.DropDownStyle
            End Get
            Set(value As ComboBoxStyle)
                m_Combo.DropDownStyle = value
            End Set
        End Property

        Public Property DropDownHeight As Integer
            Get
                Return m_Combo.DropDownHeight
            End Get
            Set(value As Integer)
                m_Combo.DropDownHeight = value
            End Set
        End Property

        Public Property DropDownWidth As Integer
            Get
                Return m_Combo.DropDownWidth
            End Get
            Set(value As Integer)
                m_Combo.DropDownWidth = value
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return m_Combo.SelectedIndex
            End Get
            Set(value As Integer)
                m_Combo.SelectedIndex = value
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return m_Combo.SelectedItem
            End Get
            Set(value As Object)
                m_Combo.SelectedItem = value
            End Set
        End Property

        Protected Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Return HostBox(m_Combo, If(inMenu, Caption, ""))
        End Function

        ''' <summary>Hosts a box, with a caption on its left where one is given (a box on a menu
        ''' shows its caption).</summary>
        Friend Shared Function HostBox(box As Control, caption As String) As ToolStripControlHost
            If box.Parent IsNot Nothing Then box.Parent.Controls.Remove(box)
            If String.IsNullOrEmpty(caption) Then Return New ControlHost(box)
            Dim label As New Label With {.Text = caption, .TextAlign = ContentAlignment.MiddleLeft}
            Dim row As New Panel
            row.Controls.Add(label)
            row.Controls.Add(box)
            ' Sized again in the font of the menu that takes it.
            Dim fit = Sub()
                          label.Size = New Size(TextRenderer.MeasureText(caption, row.Font).Width + 2, box.Height)
                          box.Location = New Point(label.Width, 0)
                          row.Size = New Size(label.Width + box.Width, box.Height)
                      End Sub
            fit()
            AddHandler row.FontChanged, Sub() fit()
            Return New ControlHost(row)
        End Function

        Protected Overrides Sub ApplyTo(v As ToolStripItem)
            v.Visible = Visible
            v.Enabled = Enabled
            v.Tag = Me
        End Sub
    End Class

    ''' <summary>Something that takes the colour of a clicked ColorItem.</summary>
    Public Interface IColorPicker
        ''' <summary>Takes a colour the user picked.</summary>
        Sub ColorPicked(c As Color)
        ''' <summary>Asks for any colour with the colour dialog.</summary>
        Sub PickMoreColors()
    End Interface

    ''' <summary>A colour swatch of a colour picker's palette; clicking it picks its colour.</summary>
    Public Class ColorItem
        Inherits BaseItem

        Private m_Color As Color = Color.Black

        Public Sub New()
        End Sub

        Public Sub New(name As String, color As Color)
            Me.Name = name
            m_Color = color
            Text = color.Name
        End Sub

        ''' <summary>The colour of the swatch.</summary>
        Public Property Color As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                m_Color = value
                Text = If(value.IsNamedColor, value.Name, "#" & (value.ToArgb() And &HFFFFFF).ToString("X6"))
            End Set
        End Property

        Protected Overrides Sub OnClick()
            MyBase.OnClick()
            Dim p = Parent
            Do While p IsNot Nothing AndAlso Not TypeOf p Is IColorPicker
                p = p.Parent
            Loop
            If p IsNot Nothing Then CType(p, IColorPicker).ColorPicked(m_Color)
        End Sub

        Protected Overrides Sub ApplyTo(v As ToolStripItem)
            MyBase.ApplyTo(v)
            Dim swatch As New Bitmap(16, 16)
            Using g = Graphics.FromImage(swatch), b As New SolidBrush(m_Color)
                g.FillRectangle(b, 1, 1, 14, 14)
                g.DrawRectangle(Pens.Gray, 1, 1, 13, 13)
            End Using
            v.Image = swatch
        End Sub

        Protected Overrides Sub CopyTo(c As BaseItem)
            CType(c, ColorItem).Color = m_Color
        End Sub

        ''' <summary>The palette a colour picker starts with: a header, a row of standard colours and "More Colors...".</summary>
        Friend Shared Sub FillPalette(items As SubItemsCollection, picker As IColorPicker)
            items.Add(New LabelItem("StandardColorsLabel", "Standard Colors"))
            Dim row As New ItemContainer With {.Name = "StandardColors", .LayoutOrientation = eOrientation.Horizontal}
            For Each c In {Color.DarkRed, Color.Red, Color.Orange, Color.Yellow, Color.LightGreen, Color.Green, Color.LightBlue, Color.Blue, Color.DarkBlue, Color.Purple}
                row.SubItems.Add(New ColorItem(c.Name, c))
            Next
            items.Add(row)
            Dim more As New ButtonItem("MoreColors", "More Colors...") With {.BeginGroup = True}
            AddHandler more.Click, Sub() picker.PickMoreColors()
            items.Add(more)
        End Sub
    End Class

    ''' <summary>A menu item whose drop-down is a colour palette; picking a colour sets SelectedColor.</summary>
    Public Class ColorPickerDropDown
        Inherits ButtonItem
        Implements IColorPicker

        Private m_SelectedColor As Color = Color.Empty

        ''' <summary>Raised when the user picked a colour.</summary>
        Public Event SelectedColorChanged As EventHandler

        Public Sub New()
            ColorItem.FillPalette(SubItems, Me)
        End Sub

        Public Property DisplayThemeColors As Boolean = True
        Public Property DisplayStandardColors As Boolean = True
        Public Property SelectedColorImageRectangle As Rectangle

        ''' <summary>The colour picked last.</summary>
        Public Property SelectedColor As Color
            Get
                Return m_SelectedColor
            End Get
            Set(value As Color)
                If value = m_SelectedColor Then Return
                m_SelectedColor = value
                RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub ColorPicked(c As Color) Implements IColorPicker.ColorPicked
            SelectedColor = c
        End Sub

        Public Sub PickMoreColors() Implements IColorPicker.PickMoreColors
            Using d As New ColorDialog With {.Color = If(m_SelectedColor.IsEmpty, Color.Black, m_SelectedColor), .FullOpen = True}
                If d.ShowDialog() = DialogResult.OK Then SelectedColor = d.Color
            End Using
        End Sub
    End Class

    ''' <summary>An item of a dock container bar that shows a control.</summary>
    Public Class DockContainerItem
        Inherits BaseItem

        Private m_Control As Control

        Public Sub New()
        End Sub

        Public Sub New(name As String, text As String)
            Me.Name = name
            Me.Text = text
        End Sub

        Public Property Image As Image
        Public Property MinimumSize As Size
        Public Property DefaultFloatingSize As Size

        ''' <summary>The control shown when the item is selected.</summary>
        Public Property Control As Control
            Get
                Return m_Control
            End Get
            Set(value As Control)
                m_Control = value
                If Host IsNot Nothing Then Host.ItemsChanged()
            End Set
        End Property

        Public Overrides Property Visible As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(value As Boolean)
                MyBase.Visible = value
                If m_Control IsNot Nothing Then m_Control.Visible = value
                If Host IsNot Nothing Then Host.ItemsChanged()
            End Set
        End Property
    End Class

    ''' <summary>A tab of a TabStrip.</summary>
    Public Class TabItem
        Inherits BaseItem

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public Property AttachedControl As Control
        Public Property Image As Image
    End Class

    ''' <summary>A collapsible group of an ExplorerBar.</summary>
    Public Class ExplorerBarGroupItem
        Inherits BaseItem

        Private m_Expanded As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(name As String, text As String)
            Me.Name = name
            Me.Text = text
        End Sub

        Public Property AutoExpand As Boolean
        Public Property StockStyle As eExplorerBarStockStyle
        Public Property BackStyle As New ElementStyle
        Public Property TitleStyle As New ElementStyle
        Public Property TitleHotStyle As New ElementStyle
        Public Property ExpandBackColor As Color
        Public Property ExpandBorderColor As Color
        Public Property ExpandForeColor As Color
        Public Property ExpandHotBackColor As Color
        Public Property ExpandHotBorderColor As Color
        Public Property ExpandButtonVisible As Boolean = True
        Public Property Cursor As Cursor
        Public Property Image As Image

        ''' <summary>Whether the group shows its items.</summary>
        Public Shadows Property Expanded As Boolean
            Get
                Return m_Expanded
            End Get
            Set(value As Boolean)
                m_Expanded = value
                If Host IsNot Nothing Then Host.ItemsChanged()
            End Set
        End Property

        Public Overrides Function CreateViews(inMenu As Boolean) As List(Of ToolStripItem)
            Dim result As New List(Of ToolStripItem)
            If Not Visible Then Return result
            Dim title As New ToolStripButton(Markup.PlainText(Text)) With {.Tag = Me, .Font = New Font(SystemFonts.MenuFont, FontStyle.Bold)}
            AddHandler title.Click, Sub()
                                        OnClick()
                                        Expanded = Not Expanded
                                    End Sub
            result.Add(title)
            If m_Expanded Then
                For Each si As BaseItem In SubItems
                    result.AddRange(si.CreateViews(False))
                Next
            End If
            result.Add(New ToolStripSeparator)
            Return result
        End Function

        Protected Friend Overrides Sub SubItemsChanged()
            If Host IsNot Nothing Then Host.ItemsChanged()
        End Sub
    End Class

    ''' <summary>A command that items and task dialog check boxes run.</summary>
    Public Class Command
        Inherits Component

        ''' <summary>Raised when the command runs; sender is what ran it.</summary>
        Public Event Executed As EventHandler

        Public Property Text As String = ""
        Public Property Checked As Boolean
        Public Property Enabled As Boolean = True
        Public Property Name As String = ""

        ''' <summary>Runs the command.</summary>
        Public Sub Execute(source As Object)
            RaiseEvent Executed(source, EventArgs.Empty)
        End Sub
    End Class

End Namespace
