Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The main window: the menus and tool bar steps and add-ons put their commands on, the step
    ''' list with Back and Next, the main panel showing the current view, the side bar of
    ''' properties and the status bar.
    ''' </summary>
    Partial Public Class Desktop

#Region "Designer fields"
        Private components As System.ComponentModel.IContainer
        Friend WithEvents GalleryGroup1 As DevComponents.DotNetBar.GalleryGroup
        Friend WithEvents GalleryGroup2 As DevComponents.DotNetBar.GalleryGroup
        Friend WithEvents GalleryGroup3 As DevComponents.DotNetBar.GalleryGroup
        Friend WithEvents GalleryGroup4 As DevComponents.DotNetBar.GalleryGroup
        Friend WithEvents DockContainerItem1 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem2 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DotNetBarManager1 As DevComponents.DotNetBar.DotNetBarManager
        Friend WithEvents StatusBarDockSite As DevComponents.DotNetBar.DockSite
        Friend WithEvents StatusBar As DevComponents.DotNetBar.Bar
        Friend WithEvents MainDockSite As DevComponents.DotNetBar.DockSite
        Friend WithEvents MainPanelBar As DevComponents.DotNetBar.Bar
        Friend WithEvents MainDockContainer As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents MainPanel As System.Windows.Forms.Panel
        Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
        Friend WithEvents ButtonItem5 As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ColorPickerDropDown1 As DevComponents.DotNetBar.ColorPickerDropDown
        Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
        Friend WithEvents GalleryContainer1 As DevComponents.DotNetBar.GalleryContainer
        Friend WithEvents ContextMenuBar As DevComponents.DotNetBar.ContextMenuBar
        Friend WithEvents ContextPopUp As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents DockContainerItem15 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockSite1 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
        Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
        Friend WithEvents MainMenuBar As DevComponents.DotNetBar.Bar
        Friend WithEvents FileMenu As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents NewProjectButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents OpenProjectButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents CloseProjectButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents SaveButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents SaveAsButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ExportButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents PrintButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents RecentFilesButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ExitButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents EditMenu As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents UndoMenuItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents RedoMenuItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents CutMenuItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents CopyMenuItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents PasteMenuItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents AdvancedButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents PropertiesMenuItem As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ViewMenuButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents DrawMenu As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ToolsMenuButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents AddInManagerButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents OptionsMenuButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents HelpMenu As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ContentsButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents TutorialButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents WhatsNewMenu As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents WhatsNewButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents WhatsNewOEMButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ActivationButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents PrintLicenseInfoButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents DiagnosticsButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents CheckForUpdatesButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents AboutButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents TestingMenu As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ToolBar As DevComponents.DotNetBar.Bar
        Friend WithEvents NewTool As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents OpenProjectTool As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents SaveTool As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents PrintToolBarButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents UndoButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
        Friend WithEvents CloseButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents NavigationDockSite As DevComponents.DotNetBar.DockSite
        Friend WithEvents NavigationBar As DevComponents.DotNetBar.Bar
        Friend WithEvents NavigationDockContainer As DevComponents.DotNetBar.PanelDockContainer
        Friend WithEvents NavigationPanel As DevComponents.DotNetBar.PanelEx
        Friend WithEvents StepListPanel As DevComponents.DotNetBar.ItemPanel
        Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ButtonItem4 As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents StepPictureBox As System.Windows.Forms.PictureBox
        Friend WithEvents NavigationButtons As DevComponents.DotNetBar.ItemPanel
        Friend WithEvents GetHelpButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents BackButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents NextButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents StepTitleLabel As DevComponents.DotNetBar.LabelX
        Friend WithEvents ViewStylePanel As DevComponents.DotNetBar.ItemPanel
        Friend WithEvents PlanViewButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents SplitViewButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents View3DButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ViewsButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents DataViewButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents BuildingDataButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents ManifoldDataButton As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents DockContainerItem14 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem13 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem6 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem3 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem5 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem7 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem8 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem9 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem10 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem11 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem12 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents DockContainerItem4 As DevComponents.DotNetBar.DockContainerItem
        Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
        Friend WithEvents Bar2 As DevComponents.DotNetBar.Bar
        Friend WithEvents ProgressBar As DevComponents.DotNetBar.Controls.ProgressBarX
        Friend WithEvents StatusProgressBar As DevComponents.DotNetBar.Controls.ProgressBarX
        Friend WithEvents StatusLabel As DevComponents.DotNetBar.LabelItem
        Friend WithEvents ButtonItem6 As DevComponents.DotNetBar.ButtonItem
        Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
#End Region

#Region "Fields"
        Private ReadOnly m_Views As New ViewCollection
        Private ReadOnly m_StepButtons As New Dictionary(Of IViewInterface, DevComponents.DotNetBar.ButtonItem)
        Private m_CurrentView As IViewInterface
        Private m_MenuSites As MenuSites
        Private m_UpdateUIDepth As Integer
        Private m_PropertiesSideBar As Control
        Private m_PropertiesSideBarWidth As Integer
        Private m_PropertiesSideBarHeight As Integer
        Private m_PaletteHost As TabControl
        Private ReadOnly m_PaletteWidths As New Dictionary(Of IToolPalette, Integer)
        Private ReadOnly m_PropertiesSideBarSizes As New Dictionary(Of Control, Size)
#End Region

#Region "Construction"
        Public Sub New()
            InitializeComponent()
            m_MenuSites = New MenuSites(New MenuSite(Me.ToolBar.Items), New MenuSite(Me.ToolsMenuButton.SubItems),
                                        New MenuSite(Me.EditMenu.SubItems), New MenuSite(Me.AdvancedButton.SubItems),
                                        New MenuSite(Me.FileMenu.SubItems, Me.ExportButton), New MenuSite(Me.TestingMenu.SubItems))
            ' The designer's placeholder steps and recent file are replaced by the views the add-on
            ' adds and the files of the settings; its status text by the current editor's (none yet).
            Me.StepListPanel.Items.Clear()
            Me.StatusLabel.Text = ""
            m_Workspace = App.AW
            RefreshRecentFiles()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                ' A closed window no longer follows the workspace's document.
                If disposing Then m_Workspace = Nothing
                If disposing AndAlso components IsNot Nothing Then components.Dispose()
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        ''' <summary>
        ''' Registers the window with the workspace and starts the main add-on, which adds its views
        ''' and commands; then shows the first view.
        ''' </summary>
        Private Sub Desktop_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            App.AW.MainForm = Me
            If App.AW.MainAddOn IsNot Nothing Then
                Me.Text = App.AW.AppName
                App.AW.MainAddOn.Start()
            End If
            ' The Testing menu shows only when it holds commands (the test commands of prototype mode).
            Me.TestingMenu.Visible = Me.TestingMenu.SubItems.Count > 0
            ' A project named on the command line is opened at once.
            If App.AW.CommandLine <> "" AndAlso IO.File.Exists(App.AW.CommandLine) Then OpenDocument(App.AW.CommandLine)
            If m_CurrentView Is Nothing Then
                Dim first = NextView(-1, 1)
                If first IsNot Nothing Then ShowView(first)
            End If
            UpdateUI()
        End Sub
#End Region

#Region "Menu sites"
        ''' <summary>The menus and tool bar commands are added to.</summary>
        Public ReadOnly Property MenuSites As MenuSites
            Get
                Return m_MenuSites
            End Get
        End Property
#End Region

#Region "Views"
        ''' <summary>The views of the step list, in order.</summary>
        Public ReadOnly Property Views As ViewCollection
            Get
                Return m_Views
            End Get
        End Property

        ''' <summary>Adds view to the end of the step list.</summary>
        Public Sub AddView(ByVal view As IViewInterface)
            m_Views.Add(view)
            Dim button As New DevComponents.DotNetBar.ButtonItem
            button.Text = view.Title
            button.Image = view.Image
            ' The step's title shows beside its image.
            button.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
            button.Tag = view
            AddHandler button.Click, AddressOf StepButton_Click
            m_StepButtons.Add(view, button)
            Me.StepListPanel.Items.Add(button)
        End Sub

        ''' <summary>Takes view off the step list; a view shown now is left first.</summary>
        Public Sub RemoveView(ByVal view As IViewInterface)
            If view Is m_CurrentView Then
                view.LeaveStep()
                view.HideStep()
                Me.MainPanel.Controls.Remove(view.Control)
                m_CurrentView = Nothing
            End If
            Dim button As DevComponents.DotNetBar.ButtonItem = Nothing
            If m_StepButtons.TryGetValue(view, button) Then
                Me.StepListPanel.Items.Remove(button)
                m_StepButtons.Remove(view)
            End If
            m_Views.Remove(view)
        End Sub

        ''' <summary>The view shown in the main panel, or Nothing.</summary>
        Public ReadOnly Property CurrentView As IViewInterface
            Get
                Return m_CurrentView
            End Get
        End Property

        ''' <summary>
        ''' Shows the view whose ID is id (of two with the ID, such as the drawn and the spreadsheet
        ''' building data, the one the project shows); False when there is none or it cannot be shown.
        ''' An id "VIEW|TAB" shows the settings view VIEW on its tab TAB.
        ''' </summary>
        Public Function ShowViewByName(ByVal id As String) As Boolean
            Dim parts = id.Split("|"c)
            id = parts(0)
            Dim view = m_Views.FirstOrDefault(Function(v) String.Equals(v.ID, id, StringComparison.OrdinalIgnoreCase) AndAlso v.IsVisible)
            If view Is Nothing Then view = m_Views.FindByID(id)
            If view Is Nothing OrElse Not ShowView(view) Then Return False
            If parts.Length > 1 AndAlso TypeOf view Is SettingsStep Then Return DirectCast(view, SettingsStep).SelectTab(parts(1))
            Return True
        End Function

        ''' <summary>
        ''' Makes view the current one. The view shown now validates first (the settings step's
        ''' False keeps it); it is then left and its control taken out of the main panel. A hidden
        ''' or disabled view is not shown.
        ''' </summary>
        Public Function ShowView(ByVal view As IViewInterface) As Boolean
            If view Is Nothing OrElse Not view.IsVisible OrElse Not view.IsEnabled Then Return False
            If view Is m_CurrentView Then
                view.RefreshView()
                Return True
            End If
            If m_CurrentView IsNot Nothing Then
                ' ValidateStep puts the view's pending edits into the document; only the settings
                ' step's False (a tab that does not validate) keeps the user (views that only show
                ' answer False too).
                If Not m_CurrentView.ValidateStep() AndAlso TypeOf m_CurrentView Is SettingsStep Then Return False
                m_CurrentView.LeaveStep()
                If m_CurrentView.Control IsNot Nothing Then Me.MainPanel.Controls.Remove(m_CurrentView.Control)
            End If
            m_CurrentView = view
            Dim ctrl = view.Control
            If ctrl IsNot Nothing Then
                ctrl.Dock = DockStyle.Fill
                Me.MainPanel.Controls.Add(ctrl)
            End If
            ShowToolPalettes(view.ToolPalettes)
            NoteDrawingView(view)
            Me.StepTitleLabel.Text = view.Title
            Me.StepPictureBox.Image = view.Image
            Me.BelderioHelpProvider1.SetHelpKeyword(Me, App.AW.RootHelpTopic & view.HelpTopicID)
            view.ShowStep()
            ' Enabled once the step is shown, as a palette may list what the step has just set up.
            If view.ToolPalettes IsNot Nothing Then
                For Each palette As IToolPalette In view.ToolPalettes
                    palette.Enable()
                Next
            End If
            UpdateUI()
            Return True
        End Function

        ''' <summary>The palettes shown beside the current view, or Nothing.</summary>
        Public ReadOnly Property PaletteHost As TabControl
            Get
                Return m_PaletteHost
            End Get
        End Property

        ''' <summary>
        ''' Shows palettes beside the view (docked left of it), one tab each, as wide as the widest
        ''' palette's default width; no palettes hides the palette area. The palettes shown before
        ''' are disabled.
        ''' </summary>
        Private Sub ShowToolPalettes(ByVal palettes As ToolPaletteCollection)
            If m_PaletteHost Is Nothing Then
                m_PaletteHost = New TabControl With {.Dock = DockStyle.Fill}
                Me.DockSite1.Controls.Add(m_PaletteHost)
            End If
            For Each page As TabPage In m_PaletteHost.TabPages
                CType(page.Tag, IToolPalette).Disable()
            Next
            ' Hidden while its pages change: with the keyboard in a palette's box Mono repaints the tabs as
            ' the focus leaves their page, which fails once the pages are gone.
            m_PaletteHost.Visible = False
            m_PaletteHost.TabPages.Clear()
            If palettes IsNot Nothing Then
                For Each palette As IToolPalette In palettes
                    Dim page As New TabPage(palette.Title) With {.Tag = palette}
                    ' Its own width, before the side area's docking sets it (a palette gives its current width).
                    If Not m_PaletteWidths.ContainsKey(palette) Then m_PaletteWidths(palette) = palette.DefaultWidth
                    If palette.Control IsNot Nothing Then
                        palette.Control.Dock = DockStyle.Fill
                        page.Controls.Add(palette.Control)
                    End If
                    m_PaletteHost.TabPages.Add(page)
                Next
            End If
            m_PaletteHost.Visible = m_PaletteHost.TabPages.Count > 0
            LayOutSideArea()
        End Sub

        ''' <summary>
        ''' The first view from index start + step onwards, going by step, that is visible and
        ''' enabled; Nothing when there is none.
        ''' </summary>
        Private Function NextView(ByVal start As Integer, ByVal stepBy As Integer) As IViewInterface
            Dim i As Integer = start + stepBy
            While i >= 0 AndAlso i < m_Views.Count
                If m_StepButtons.ContainsKey(m_Views(i)) AndAlso m_Views(i).IsVisible AndAlso m_Views(i).IsEnabled Then Return m_Views(i)
                i += stepBy
            End While
            Return Nothing
        End Function

        Private Sub StepButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            ShowView(CType(CType(sender, DevComponents.DotNetBar.BaseItem).Tag, IViewInterface))
        End Sub

        Private Sub BackButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackButton.Click
            ShowView(NextView(m_Views.IndexOf(m_CurrentView), -1))
        End Sub

        Private Sub NextButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NextButton.Click
            ShowView(NextView(m_Views.IndexOf(m_CurrentView), 1))
        End Sub

        Private Sub GetHelpButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GetHelpButton.Click, ContentsButton.Click
            If m_CurrentView IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_CurrentView.HelpTopicID) AndAlso sender Is Me.GetHelpButton Then
                App.AW.ShowHelpTopic(m_CurrentView.HelpTopicID)
            Else
                System.Windows.Forms.Help.ShowHelp(Me, Belderio.UI.BelderioHelpProvider.DefaultHelpFile(), HelpNavigator.TableOfContents)
            End If
        End Sub
#End Region

#Region "Drawing"
        ''' <summary>The operation host of the current view (its drawing viewport), or Nothing.</summary>
        Private ReadOnly Property OperationHost As IOperationHost
            Get
                If m_CurrentView Is Nothing Then Return Nothing
                Return TryCast(m_CurrentView.Control, IOperationHost)
            End Get
        End Property

        ''' <summary>True when the current view shows the drawing.</summary>
        Public ReadOnly Property IsDrawingView As Boolean
            Get
                Return OperationHost IsNot Nothing
            End Get
        End Property

        ''' <summary>
        ''' Starts operation in the drawing, cancelling the one running. Without a drawing view the
        ''' operation is not started.
        ''' </summary>
        Public Sub StartDrawingOperation(ByVal operation As DrawingOperationBase)
            Dim host = OperationHost
            If host IsNot Nothing Then host.StartDrawingOperation(operation)
        End Sub

        ''' <summary>Starts operation on top of the running one, which resumes afterwards.</summary>
        Public Sub StartSubDrawingOperation(ByVal operation As DrawingOperationBase)
            Dim host = OperationHost
            If host IsNot Nothing Then host.StartSubDrawingOperation(operation)
        End Sub

        ''' <summary>Cancels the operation running in the drawing.</summary>
        Public Sub CancelDrawingOperation()
            Dim host = OperationHost
            If host IsNot Nothing Then host.CancelDrawingOperation()
        End Sub

        ''' <summary>Makes editor the drawing's current editor.</summary>
        Public Sub StartEntityEditor(ByVal editor As EntityEditor)
            Dim host = OperationHost
            If host IsNot Nothing Then host.StartEntityEditor(editor)
        End Sub
#End Region

#Region "User interface state"
        ''' <summary>Brings the window up to date with the project: the view shown reads it again, then UpdateUI.</summary>
        Public Sub BeginUpdateUI()
            If m_CurrentView IsNot Nothing Then m_CurrentView.RefreshView()
            UpdateUI()
        End Sub

        ''' <summary>Ends a BeginUpdateUI; the last one brings the window up to date.</summary>
        Public Sub EndUpdateUI()
            If m_UpdateUIDepth > 0 Then m_UpdateUIDepth -= 1
            If m_UpdateUIDepth = 0 Then UpdateUI()
        End Sub

        ''' <summary>
        ''' Brings the step list and the navigation buttons up to date with the views: a view that
        ''' is not visible is not listed, one that is not enabled is greyed, the current one is
        ''' checked; Back and Next are enabled only when there is a view to go to.
        ''' </summary>
        Public Overridable Sub UpdateUI()
            If m_UpdateUIDepth > 0 Then Exit Sub
            ' A step that leaves the list (the project's kind changed) gives way to the project's first step.
            If m_CurrentView IsNot Nothing AndAlso Not m_CurrentView.IsVisible AndAlso ShowView(FirstProjectView()) Then Exit Sub
            ' The step list shows while a project is open (the start page shows without it).
            Me.NavigationBar.Visible = App.AW.CurrentDocument IsNot Nothing
            UpdateEditMenu()
            RefreshExportMenu()
            RefreshAnalysisMenu()
            RefreshDataViewsMenu()
            For Each pair In m_StepButtons
                pair.Value.Visible = pair.Key.IsVisible
                pair.Value.Enabled = pair.Key.IsEnabled
                pair.Value.Checked = pair.Key Is m_CurrentView
            Next
            Dim index = m_Views.IndexOf(m_CurrentView)
            Me.BackButton.Enabled = NextView(index, -1) IsNot Nothing
            Me.NextButton.Enabled = NextView(index, 1) IsNot Nothing
        End Sub

        ''' <summary>The text of the status bar.</summary>
        Public Property StatusText As String
            Get
                Return Me.StatusLabel.Text
            End Get
            Set(ByVal value As String)
                Me.StatusLabel.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Shows control in the properties side bar (left of the view, below the palettes),
        ''' replacing what it showed, which is hidden (its owner shows it again); Nothing empties
        ''' and hides the side bar.
        ''' </summary>
        Public Sub ShowPropertiesSideBar(ByVal control As Control)
            If m_PropertiesSideBar IsNot Nothing Then
                If m_PropertiesSideBar IsNot control Then m_PropertiesSideBar.Visible = False
                Me.DockSite1.Controls.Remove(m_PropertiesSideBar)
            End If
            m_PropertiesSideBar = control
            If control IsNot Nothing Then
                ' Its own size as it first came, before the side area's docking set it (shown again, it keeps that height).
                If Not m_PropertiesSideBarSizes.ContainsKey(control) Then m_PropertiesSideBarSizes(control) = control.Size
                m_PropertiesSideBarWidth = m_PropertiesSideBarSizes(control).Width
                m_PropertiesSideBarHeight = m_PropertiesSideBarSizes(control).Height
                Me.DockSite1.Controls.Add(control)
            End If
            LayOutSideArea()
        End Sub

        ''' <summary>
        ''' The area left of the view: the palettes on top and the properties side bar below them
        ''' (all of it without palettes), as wide as the widest of them (at least 200); hidden
        ''' when it holds neither.
        ''' </summary>
        Private Sub LayOutSideArea()
            Dim hasPalettes = m_PaletteHost IsNot Nothing AndAlso m_PaletteHost.TabPages.Count > 0
            Dim width As Integer = 0
            If hasPalettes Then width = m_PaletteHost.TabPages.Cast(Of TabPage)().Max(Function(p) m_PaletteWidths(CType(p.Tag, IToolPalette))) + 8
            If m_PropertiesSideBar IsNot Nothing Then
                m_PropertiesSideBar.Dock = If(hasPalettes, DockStyle.Bottom, DockStyle.Fill)
                ' Below palettes it takes at most half the area's height, so the palettes stay usable.
                If hasPalettes Then m_PropertiesSideBar.Height = Math.Min(m_PropertiesSideBarHeight, Me.DockSite1.ClientSize.Height \ 2)
                ' Docked before the palettes, which fill what is left.
                m_PropertiesSideBar.SendToBack()
                width = Math.Max(width, m_PropertiesSideBarWidth)
            End If
            Me.DockSite1.Width = If(hasPalettes OrElse m_PropertiesSideBar IsNot Nothing, Math.Max(200, width), 0)
        End Sub

        ''' <summary>The control the properties side bar shows, or Nothing.</summary>
        Public ReadOnly Property PropertiesSideBar As Control
            Get
                Return m_PropertiesSideBar
            End Get
        End Property

        ' A window resized while a step shows lays its side area out again, as showing the step does.
        Private Sub DockSite1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles DockSite1.Resize
            LayOutSideArea()
        End Sub

        Private Sub Desktop_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
            Splash.CloseAll()
        End Sub

        Private Sub ExitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitButton.Click
            Me.Close()
        End Sub
#End Region

    End Class

End Namespace
