Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The project settings step: a tab for each settings tab added. Shown, it reads the settings
    ''' into every tab; left (or ApplyChanges), it checks every tab and writes them back in one undo
    ''' step. A tab that does not validate keeps the user on the step.
    ''' </summary>
    Public Class SettingsStep
        Inherits UserControl
        Implements IViewInterface

#Region "Fields"
        Private ReadOnly m_Tabs As New SettingsTabCollection
        Private ReadOnly m_TabControl As New TabControl
        Private ReadOnly m_ID As String
        Private ReadOnly m_Title As String
        Private m_RefreshPending As Boolean
        Private m_Applying As Boolean
        Private m_ReadStates As Dictionary(Of ISettingsTab, Belderio.Library.Storage())
        Private m_TabsDocument As CAD.Document.CADDocument
        Private ReadOnly m_TabMakers As New Dictionary(Of ISettingsTab, Func(Of ISettingsTab))
        Private ReadOnly m_PageScrolled As New HashSet(Of Control)
#End Region

        Public Sub New(Optional ByVal id As String = "SETTINGS", Optional ByVal title As String = "Project Settings")
            m_ID = id
            m_Title = title
            m_TabControl.Dock = DockStyle.Fill
            Me.Controls.Add(m_TabControl)
        End Sub

        ''' <summary>The tabs, in order.</summary>
        Public ReadOnly Property Tabs As SettingsTabCollection
            Get
                Return m_Tabs
            End Get
        End Property

        ''' <summary>
        ''' Adds tab (a control) to the step. Whether it is enabled depends on the document, so
        ''' its page is made when the step is shown.
        ''' </summary>
        Public Sub AddSettingTab(ByVal tab As ISettingsTab)
            m_Tabs.Add(tab)
        End Sub

        ''' <summary>Adds the tab makeTab makes; each other project shown gets a new one, in its place.</summary>
        Public Sub AddSettingTab(ByVal makeTab As Func(Of ISettingsTab))
            Dim tab = makeTab()
            m_TabMakers(tab) = makeTab
            m_Tabs.Add(tab)
        End Sub

        ' A tab made for one project (it shows that project's kind and layout) is made again for
        ' another; a tab added as it is stays. Its pages go as BuildPages's do.
        Private Sub RenewTabs()
            m_TabsDocument = App.AW.CurrentDocument
            m_TabControl.Focus()
            m_TabControl.SelectedIndex = -1
            m_TabControl.TabPages.Clear()
            For i = 0 To m_Tabs.Count - 1
                Dim old = m_Tabs(i), makeTab As Func(Of ISettingsTab) = Nothing
                If Not m_TabMakers.TryGetValue(old, makeTab) Then Continue For
                m_TabMakers.Remove(old)
                m_PageScrolled.Remove(TryCast(old, Control))
                m_Tabs(i) = makeTab()
                m_TabMakers(m_Tabs(i)) = makeTab
                Dim c = TryCast(old, Control)
                If c IsNot Nothing Then c.Dispose()
            Next
        End Sub

        ' A page for each tab that is enabled now, in order; the tab shown stays shown. The focus
        ' leaves the pages first: Mono's TabControl fails when the page holding it is removed.
        ' None is selected while they are removed: Mono's TabControl selects, and shows, the page
        ' left of a selected page removed, and a page taking the focus as it is first shown (Hot
        ' Water Pipes' grid) gives it, at its own removal, to the TabControl, which then reads its
        ' selected page past its pages.
        Private Sub BuildPages()
            Dim shown = If(m_TabControl.SelectedTab Is Nothing, Nothing, m_TabControl.SelectedTab.Tag)
            m_TabControl.Focus()
            m_TabControl.SelectedIndex = -1
            m_TabControl.TabPages.Clear()
            For Each settingsTab In EnabledTabs
                Dim page As New TabPage(settingsTab.TabName) With {.ToolTipText = settingsTab.Description, .Tag = settingsTab}
                Dim c = TryCast(settingsTab, Control)
                If c IsNot Nothing Then
                    PlaceTab(page, c)
                    page.Controls.Add(c)
                End If
                m_TabControl.TabPages.Add(page)
                If settingsTab Is shown Then m_TabControl.SelectedTab = page
            Next
        End Sub

        ' A tab fills its page; one that scrolls its content is scrolled by its page instead, sized
        ' to its content at the page's top. Under Mono a scrolling container brings its active
        ' control into view at each layout by that control's place in its own parent: Design
        ' Settings, its focus in the heating block (nested, taller than the page), went a block
        ' further down at each change, past where its scroll bar could bring it back, and a tab
        ' scrolled down and put back in a new page kept its controls where they were scrolled to.
        ' A page (a panel) does not follow the focus, and each new one starts at the top.
        Private Sub PlaceTab(ByVal page As TabPage, ByVal c As Control)
            Dim scrolling = TryCast(c, UserControl)
            If scrolling Is Nothing OrElse Not (scrolling.AutoScroll OrElse m_PageScrolled.Contains(c)) Then
                c.Dock = DockStyle.Fill
                Return
            End If
            m_PageScrolled.Add(c)
            scrolling.AutoScroll = False
            scrolling.AutoSizeMode = AutoSizeMode.GrowAndShrink
            scrolling.AutoSize = True
            c.Dock = DockStyle.None
            c.Location = Point.Empty
            page.AutoScroll = True
            page.BackColor = c.BackColor
        End Sub

        ''' <summary>Brings forward the page of the tab whose ID is id; False when no page shows such a tab.</summary>
        Public Function SelectTab(ByVal id As String) As Boolean
            For Each page As TabPage In m_TabControl.TabPages
                If String.Equals(DirectCast(page.Tag, ISettingsTab).ID, id, StringComparison.OrdinalIgnoreCase) Then
                    m_TabControl.SelectedTab = page
                    Return True
                End If
            Next
            Return False
        End Function

        Private ReadOnly Property EnabledTabs As IEnumerable(Of ISettingsTab)
            Get
                Return m_Tabs.Where(Function(t) t.TabEnabled)
            End Get
        End Property

        ''' <summary>
        ''' Checks every tab; when all validate, writes them into the settings in one undo step and
        ''' returns True. The first tab that does not validate is brought forward.
        ''' </summary>
        Public Function ApplyChanges() As Boolean
            ' The box with the focus, typed into and not left, is validated first as leaving it does
            ' (Mono's ContainerControl.Validate, in the tabs' ValidateTab, does not); it keeps the focus.
            Dim focused As Control = Me
            Do While TypeOf focused Is ContainerControl AndAlso DirectCast(focused, ContainerControl).ActiveControl IsNot Nothing
                focused = DirectCast(focused, ContainerControl).ActiveControl
            Loop
            If focused IsNot Me AndAlso m_TabControl.Focus() Then focused.Focus()
            ' A tab that commits its own change (some apply as they validate) refreshes the view;
            ' the tabs not yet checked or applied keep their values.
            m_Applying = True
            Try
                For Each settingsTab In EnabledTabs
                    If Not KeepingChangesSinceRead(settingsTab, AddressOf settingsTab.ValidateTab) Then
                        For Each page As TabPage In m_TabControl.TabPages
                            If page.Tag Is settingsTab Then m_TabControl.SelectedTab = page
                        Next
                        Return False
                    End If
                Next
                Dim inDocument = App.AW.CurrentDocument IsNot Nothing
                If inDocument Then App.AW.BeginTransaction("Project Settings")
                For Each settingsTab In EnabledTabs
                    KeepingChangesSinceRead(settingsTab, Function() As Boolean
                                                             settingsTab.ApplyProperties()
                                                             Return True
                                                         End Function, True)
                Next
                If inDocument Then App.AW.CommitTransaction()
                Return True
            Finally
                m_Applying = False
            End Try
        End Function

        ' The project's settings the tabs hold whole copies of (read when the step shows).
        Private Shared Function SettingsObjects() As CAD.Document.CADObjectBase()
            Dim doc = App.AW.CurrentDocument
            If doc Is Nothing Then Return {}
            Return {doc.DesignSettings, doc.RadiantDesignDefaults, doc.ConstructionDefaults}
        End Function

        ' Runs a tab's check or apply. A tab writes back its whole copy; a value it puts back as it
        ' was read (or as it last applied it), that was changed since (by a tab applied before it,
        ' a conversion, or a slow update switching the calculations off), is changed back, in an
        ' undo step of its own.
        Private Function KeepingChangesSinceRead(ByVal settingsTab As ISettingsTab, ByVal tabAction As Func(Of Boolean), Optional ByVal applying As Boolean = False) As Boolean
            Dim objects = SettingsObjects()
            Dim readStates As Belderio.Library.Storage() = Nothing
            If m_ReadStates Is Nothing OrElse Not m_ReadStates.TryGetValue(settingsTab, readStates) OrElse readStates.Length <> objects.Length Then Return tabAction()
            Dim before = objects.Select(Function(o) o.SaveState()).ToArray()
            Dim result = tabAction()
            Dim written = objects.Select(Function(o) o.SaveState()).ToArray()
            ' The copy holds what it applied: a value put back later is a change, not one as read.
            If applying Then m_ReadStates(settingsTab) = written
            For i = 0 To objects.Length - 1
                Dim after = written(i)
                Dim kept As New Belderio.Library.Storage
                For Each key In after.Keys
                    Dim value = after.ReadValue(key)
                    If SameValue(value, readStates(i).ReadValue(key)) AndAlso Not SameValue(value, before(i).ReadValue(key)) Then kept.WriteValue(key, before(i).ReadValue(key))
                Next
                If kept.Keys.Count = 0 Then Continue For
                App.AW.BeginTransaction("Project Settings")
                App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(objects(i))
                objects(i).RestoreState(kept)
                App.AW.CommitTransaction()
            Next
            Return result
        End Function

        Private Shared Function SameValue(ByVal a As Object, ByVal b As Object) As Boolean
            If TypeOf a Is Belderio.Library.Storage AndAlso TypeOf b Is Belderio.Library.Storage Then Return DirectCast(a, Belderio.Library.Storage).IsEqualTo(DirectCast(b, Belderio.Library.Storage))
            If TypeOf a Is Byte() AndAlso TypeOf b Is Byte() Then Return DirectCast(a, Byte()).SequenceEqual(DirectCast(b, Byte()))
            Return Object.Equals(a, b)
        End Function

#Region "IViewInterface"
        Public ReadOnly Property ID As String Implements IViewInterface.ID
            Get
                Return m_ID
            End Get
        End Property

        Public ReadOnly Property Title As String Implements IViewInterface.Title
            Get
                Return m_Title
            End Get
        End Property

        Public ReadOnly Property Image As Image Implements IViewInterface.Image
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
            Get
                Return "/Project_Settings.htm"
            End Get
        End Property

        Public ReadOnly Property Control As Control Implements IViewInterface.Control
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Enabled while a document is open.</summary>
        Public ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
            Get
                Return App.AW.CurrentDocument IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
            Get
                Return New ToolPaletteCollection
            End Get
        End Property

        ''' <summary>Makes a page for each enabled tab and reads the settings into it.</summary>
        Public Sub ShowStep() Implements IViewInterface.ShowStep
            If m_TabsDocument IsNot App.AW.CurrentDocument Then RenewTabs()
            BuildPages()
            For Each settingsTab In EnabledTabs
                settingsTab.ReadProperties()
            Next
            Dim read = SettingsObjects().Select(Function(o) o.SaveState()).ToArray()
            m_ReadStates = m_Tabs.ToDictionary(Function(t) t, Function(t) read)
        End Sub

        Public Sub LeaveStep() Implements IViewInterface.LeaveStep
        End Sub

        ''' <summary>Empties every tab.</summary>
        Public Sub HideStep() Implements IViewInterface.HideStep
            m_RefreshPending = False
            m_ReadStates = Nothing
            For Each settingsTab In EnabledTabs
                settingsTab.Clear()
            Next
        End Sub

        ''' <summary>
        ''' Reads the settings into every tab again; while the window is disabled (Mono disables it
        ''' under a modal dialog, and its controls then read as disabled, which a tab takes for an
        ''' option not offered), once it is enabled again; not while the tabs are being applied.
        ''' </summary>
        Public Sub RefreshView() Implements IViewInterface.RefreshView
            If m_Applying Then Return
            m_RefreshPending = Not Me.Enabled
            If Not m_RefreshPending Then ShowStep()
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e)
            If m_RefreshPending AndAlso Me.Enabled Then RefreshView()
        End Sub

        ''' <summary>Leaving the step applies the changes; invalid values keep the user on it.</summary>
        Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
            Return ApplyChanges()
        End Function
#End Region

    End Class

    ''' <summary>
    ''' The start page of the program (new, open, recent projects). A program's own main menu
    ''' builds on it with its controls.
    ''' </summary>
    Public Class MainMenuView
        Inherits UserControl
        Implements IViewInterface

        Public Overridable ReadOnly Property ID As String Implements IViewInterface.ID
            Get
                Return "MAINMENU"
            End Get
        End Property

        Public Overridable ReadOnly Property Title As String Implements IViewInterface.Title
            Get
                Return "Main Menu"
            End Get
        End Property

        Public Overridable ReadOnly Property Image As Image Implements IViewInterface.Image
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
            Get
                Return "/Main_Menu.htm"
            End Get
        End Property

        ''' <summary>Asks for a newer version of the program; the program's main menu page does the asking.</summary>
        Public Overridable Sub CheckForUpdates()
        End Sub

        Public ReadOnly Property Control As Control Implements IViewInterface.Control
            Get
                Return Me
            End Get
        End Property

        Public Overridable ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
            Get
                Return New ToolPaletteCollection
            End Get
        End Property

        Public Overridable Sub ShowStep() Implements IViewInterface.ShowStep
        End Sub

        Public Overridable Sub LeaveStep() Implements IViewInterface.LeaveStep
        End Sub

        Public Overridable Sub HideStep() Implements IViewInterface.HideStep
        End Sub

        Public Overridable Sub RefreshView() Implements IViewInterface.RefreshView
            Me.Refresh()
        End Sub

        Public Overridable Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
            Return True
        End Function
    End Class

    Partial Public Class ApplicationWorkspaceClass

        ''' <summary>
        ''' When the main window shows the settings step, applies its changes; False when a tab does
        ''' not validate. True when another view is shown.
        ''' </summary>
        Public Function ValidateAndCommitSettingStep() As Boolean
            If m_MainForm Is Nothing Then Return True
            Dim settings = TryCast(m_MainForm.CurrentView, SettingsStep)
            If settings Is Nothing Then Return True
            Return settings.ApplyChanges()
        End Function
    End Class

End Namespace
