Imports DevComponents.DotNetBar

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' An entry of a menu, tool bar or popup that builds its own DotNetBar item (a button that
    ''' runs a command, a sub menu, a text box ...).
    ''' </summary>
    Public MustInherit Class MenuItemBase
        Implements IDisposable

        Private m_Disposed As Boolean

        ''' <summary>The item shown for this entry.</summary>
        Public MustOverride ReadOnly Property Control As BaseItem

        ''' <summary>Releases the item shown for this entry.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Entries that hold items or controls override this to release them and then call the base.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            m_Disposed = True
        End Sub

        ''' <summary>True once Dispose has run.</summary>
        Public ReadOnly Property IsDisposed As Boolean
            Get
                Return m_Disposed
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A button that runs a command. It is enabled only while the command can run, and its click
    ''' runs the command again only if it still can.
    ''' </summary>
    Public Class CommandMenuItem
        Inherits MenuItemBase

        Private ReadOnly m_Command As ICommand
        Private WithEvents m_Button As ButtonItem

        Public Sub New(ByVal command As ICommand)
            m_Command = command
        End Sub

        ''' <summary>The command the button runs.</summary>
        Public ReadOnly Property Command As ICommand
            Get
                Return m_Command
            End Get
        End Property

        Public Overrides ReadOnly Property Control As BaseItem
            Get
                If m_Button Is Nothing Then
                    m_Button = New ButtonItem
                    m_Button.Text = m_Command.Text
                    m_Button.Tooltip = m_Command.ToolTipText
                    m_Button.Image = m_Command.SmallImage
                    If m_Command.Shortcut <> eShortcut.None Then m_Button.Shortcuts.Add(m_Command.Shortcut)
                End If
                m_Button.Enabled = m_Command.CanExecute()
                Return m_Button
            End Get
        End Property

        Private Sub m_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_Button.Click
            If m_Command.CanExecute() Then m_Command.Execute()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso m_Button IsNot Nothing Then
                m_Button.Dispose()
                m_Button = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' A line between two groups of entries: the entry after it starts a new group.
    ''' </summary>
    Public Class SeparatorMenuItem
        Inherits MenuItemBase

        ''' <summary>A separator shows no item of its own.</summary>
        Public Overrides ReadOnly Property Control As BaseItem
            Get
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A sub menu: a button with text that opens its own entries.
    ''' </summary>
    Public Class PopUpMenu
        Inherits MenuItemBase

        Private ReadOnly m_Text As String
        Private ReadOnly m_SubMenuItems As New MenuItemCollection
        Private m_Button As ButtonItem

        Public Sub New(ByVal text As String)
            m_Text = text
        End Sub

        ''' <summary>The entries the sub menu opens.</summary>
        Public ReadOnly Property SubMenuItems As MenuItemCollection
            Get
                Return m_SubMenuItems
            End Get
        End Property

        Public Overrides ReadOnly Property Control As BaseItem
            Get
                If m_Button Is Nothing Then
                    m_Button = New ButtonItem
                    m_Button.Text = m_Text
                    m_Button.SubItems.AddRange(m_SubMenuItems.CreateItems())
                End If
                Return m_Button
            End Get
        End Property

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                For Each item As MenuItemBase In m_SubMenuItems
                    item.Dispose()
                Next
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' The entries of a menu or popup, in order. A command added is shown as a button that runs it.
    ''' </summary>
    Public Class MenuItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of MenuItemBase)

        ''' <summary>Adds a button running command.</summary>
        Public Overloads Sub Add(ByVal command As ICommand)
            MyBase.Add(New CommandMenuItem(command))
        End Sub

        ''' <summary>Inserts a button running command at index.</summary>
        Public Overloads Sub Insert(ByVal index As Integer, ByVal command As ICommand)
            MyBase.Insert(index, New CommandMenuItem(command))
        End Sub

        ''' <summary>Adds a separator.</summary>
        Public Sub AddSeparator()
            MyBase.Add(New SeparatorMenuItem)
        End Sub

        ''' <summary>Adds every entry of items, in order.</summary>
        Public Sub AddRange(ByVal items As IEnumerable(Of MenuItemBase))
            If items Is Nothing Then Exit Sub
            For Each item As MenuItemBase In items.ToList()
                MyBase.Add(item)
            Next
        End Sub

        ''' <summary>Adds a button for each command of commands.</summary>
        Public Sub AddRange(ByVal commands As CommandCollection)
            For Each command As ICommand In commands
                Me.Add(command)
            Next
        End Sub

        ''' <summary>
        ''' The items to show: a separator starts a group on the item after it; separators at the
        ''' start, at the end or after another separator show nothing. A command or sub menu showing
        ''' the text of one before it (the popup of another entity or step adds it again) is left
        ''' out, so each shows once; a box's text is its value, and boxes all show.
        ''' </summary>
        Public Function CreateItems() As BaseItem()
            Dim result As New List(Of BaseItem)
            Dim newGroup As Boolean = False
            For Each entry As MenuItemBase In Me
                If TypeOf entry Is SeparatorMenuItem Then
                    newGroup = result.Count > 0
                    Continue For
                End If
                Dim item As BaseItem = entry.Control
                If item Is Nothing Then Continue For
                If TypeOf item Is ButtonItem AndAlso Not String.IsNullOrEmpty(item.Text) AndAlso result.Any(Function(shown) shown.Text = item.Text) Then Continue For
                item.BeginGroup = newGroup
                newGroup = False
                result.Add(item)
            Next
            Return result.ToArray()
        End Function
    End Class

    ''' <summary>
    ''' A place of the main window where steps and add-ons put their commands: a menu (its sub
    ''' items) or a tool bar (its items).
    ''' </summary>
    Public Class MenuSite

#Region "Fields"
        Private ReadOnly m_Items As SubItemsCollection
        Private ReadOnly m_Named As New Dictionary(Of String, MenuItemBase)
        Private ReadOnly m_Commands As New Dictionary(Of ICommand, BaseItem)
        Private ReadOnly m_InsertBefore As BaseItem
#End Region

        ''' <summary>A site showing its entries in items.</summary>
        Public Sub New(ByVal items As SubItemsCollection)
            m_Items = items
        End Sub

        ''' <summary>A site showing its commands in items, before the item insertBefore.</summary>
        Public Sub New(ByVal items As SubItemsCollection, ByVal insertBefore As BaseItem)
            m_Items = items
            m_InsertBefore = insertBefore
        End Sub

        ''' <summary>The items shown at the site.</summary>
        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return m_Items
            End Get
        End Property

        ''' <summary>
        ''' Adds a button running command; a command already there is not added twice, nor one of its
        ''' kind under its text (a step that adds its base step's commands again shows them once).
        ''' </summary>
        Public Sub AddCommand(ByVal command As ICommand)
            If m_Commands.Keys.Any(Function(c) c Is command OrElse (c.GetType() Is command.GetType() AndAlso c.Text = command.Text)) Then Exit Sub
            Dim item As BaseItem = New CommandMenuItem(command).Control
            m_Commands.Add(command, item)
            If m_InsertBefore IsNot Nothing Then m_Items.Insert(m_Items.IndexOf(m_InsertBefore), item) Else m_Items.Add(item)
        End Sub

        ''' <summary>Adds a button for each command.</summary>
        Public Sub AddCommands(ByVal commands As CommandCollection)
            For Each command As ICommand In commands
                AddCommand(command)
            Next
        End Sub

        ''' <summary>Removes the button of command, if the site shows it.</summary>
        Public Sub RemoveCommand(ByVal command As ICommand)
            Dim item As BaseItem = Nothing
            If m_Commands.TryGetValue(command, item) Then
                m_Items.Remove(item)
                m_Commands.Remove(command)
                item.Dispose()
            End If
        End Sub

        ''' <summary>Removes the buttons of commands.</summary>
        Public Sub RemoveCommands(ByVal commands As CommandCollection)
            For Each command As ICommand In commands
                RemoveCommand(command)
            Next
        End Sub

        ''' <summary>Asks each command shown here whether it can run now and enables its button so.</summary>
        Public Sub RefreshCommands()
            For Each pair In m_Commands
                pair.Value.Enabled = pair.Key.CanExecute()
            Next
        End Sub

        ''' <summary>
        ''' Adds entry under name. An entry already under that name is removed and disposed first,
        ''' so a step shown twice does not show its entry twice.
        ''' </summary>
        Public Sub AddItem(ByVal entry As MenuItemBase, ByVal name As String)
            RemoveItemAndDispose(name)
            m_Named.Add(name, entry)
            Dim item As BaseItem = entry.Control
            If item IsNot Nothing Then m_Items.Add(item)
        End Sub

        ''' <summary>Removes the entry added under name, leaving it undisposed; returns it or Nothing.</summary>
        Public Function RemoveItem(ByVal name As String) As MenuItemBase
            Dim entry As MenuItemBase = Nothing
            If Not m_Named.TryGetValue(name, entry) Then Return Nothing
            m_Named.Remove(name)
            Dim item As BaseItem = entry.Control
            If item IsNot Nothing AndAlso m_Items.Contains(item) Then m_Items.Remove(item)
            Return entry
        End Function

        ''' <summary>Removes and disposes the entry added under name, if any.</summary>
        Public Sub RemoveItemAndDispose(ByVal name As String)
            Dim entry As MenuItemBase = RemoveItem(name)
            If entry IsNot Nothing Then entry.Dispose()
        End Sub

        ''' <summary>True when an entry is shown under name.</summary>
        Public Function ContainsItem(ByVal name As String) As Boolean
            Return m_Named.ContainsKey(name)
        End Function
    End Class

    ''' <summary>
    ''' The sites of the main window commands are added to.
    ''' </summary>
    Public Class MenuSites
        Private ReadOnly m_ToolBar As MenuSite
        Private ReadOnly m_ToolsMenu As MenuSite
        Private ReadOnly m_EditMenu As MenuSite
        Private ReadOnly m_AdvancedMenu As MenuSite
        Private ReadOnly m_FileMenu As MenuSite
        Private ReadOnly m_TestingMenu As MenuSite

        Public Sub New(ByVal toolBar As MenuSite, ByVal toolsMenu As MenuSite, ByVal editMenu As MenuSite, ByVal advancedMenu As MenuSite)
            m_ToolBar = toolBar
            m_ToolsMenu = toolsMenu
            m_EditMenu = editMenu
            m_AdvancedMenu = advancedMenu
        End Sub

        ''' <summary>The sites with the File menu and the Testing menu too.</summary>
        Public Sub New(ByVal toolBar As MenuSite, ByVal toolsMenu As MenuSite, ByVal editMenu As MenuSite, ByVal advancedMenu As MenuSite, ByVal fileMenu As MenuSite, ByVal testingMenu As MenuSite)
            Me.New(toolBar, toolsMenu, editMenu, advancedMenu)
            m_FileMenu = fileMenu
            m_TestingMenu = testingMenu
        End Sub

        ''' <summary>The File menu (its commands go before Export).</summary>
        Public ReadOnly Property FileMenu As MenuSite
            Get
                Return m_FileMenu
            End Get
        End Property

        ''' <summary>The Testing menu: the test commands of prototype mode.</summary>
        Public ReadOnly Property TestingMenu As MenuSite
            Get
                Return m_TestingMenu
            End Get
        End Property

        ''' <summary>The main tool bar.</summary>
        Public ReadOnly Property ToolBar As MenuSite
            Get
                Return m_ToolBar
            End Get
        End Property

        ''' <summary>The Tools menu.</summary>
        Public ReadOnly Property ToolsMenu As MenuSite
            Get
                Return m_ToolsMenu
            End Get
        End Property

        ''' <summary>The Edit menu.</summary>
        Public ReadOnly Property EditMenu As MenuSite
            Get
                Return m_EditMenu
            End Get
        End Property

        ''' <summary>The Advanced sub menu of the Edit menu.</summary>
        Public ReadOnly Property AdvancedMenu As MenuSite
            Get
                Return m_AdvancedMenu
            End Get
        End Property

        ''' <summary>Brings the buttons of every site up to date with their commands (RefreshCommands).</summary>
        Public Sub RefreshCommands()
            For Each site In {m_ToolBar, m_ToolsMenu, m_EditMenu, m_AdvancedMenu, m_FileMenu, m_TestingMenu}
                If site IsNot Nothing Then site.RefreshCommands()
            Next
        End Sub
    End Class

    Partial Public Class Desktop
        ''' <summary>A menu that opens asks its commands whether they can run now.</summary>
        Private Sub CommandMenu_PopupOpen(ByVal sender As Object, ByVal e As EventArgs) Handles EditMenu.PopupOpen, AdvancedButton.PopupOpen, ToolsMenuButton.PopupOpen, FileMenu.PopupOpen, TestingMenu.PopupOpen
            m_MenuSites.RefreshCommands()
        End Sub
    End Class

End Namespace
