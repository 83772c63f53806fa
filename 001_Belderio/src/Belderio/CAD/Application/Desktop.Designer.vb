Namespace Belderio.CAD.Application
Partial Class Desktop
    Inherits DevComponents.DotNetBar.Office2007Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Desktop))
        Me.GalleryGroup1 = New DevComponents.DotNetBar.GalleryGroup
        Me.GalleryGroup2 = New DevComponents.DotNetBar.GalleryGroup
        Me.GalleryGroup3 = New DevComponents.DotNetBar.GalleryGroup
        Me.GalleryGroup4 = New DevComponents.DotNetBar.GalleryGroup
        Me.DockContainerItem1 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem2 = New DevComponents.DotNetBar.DockContainerItem
        Me.DotNetBarManager1 = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.StatusBarDockSite = New DevComponents.DotNetBar.DockSite
        Me.StatusBar = New DevComponents.DotNetBar.Bar
        Me.MainDockSite = New DevComponents.DotNetBar.DockSite
        Me.MainPanelBar = New DevComponents.DotNetBar.Bar
        Me.MainDockContainer = New DevComponents.DotNetBar.PanelDockContainer
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar
        Me.ButtonItem5 = New DevComponents.DotNetBar.ButtonItem
        Me.ColorPickerDropDown1 = New DevComponents.DotNetBar.ColorPickerDropDown
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem
        Me.GalleryContainer1 = New DevComponents.DotNetBar.GalleryContainer
        Me.ContextMenuBar = New DevComponents.DotNetBar.ContextMenuBar
        Me.ContextPopUp = New DevComponents.DotNetBar.ButtonItem
        Me.DockContainerItem15 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockSite1 = New DevComponents.DotNetBar.DockSite
        Me.DockSite2 = New DevComponents.DotNetBar.DockSite
        Me.DockSite8 = New DevComponents.DotNetBar.DockSite
        Me.DockSite5 = New DevComponents.DotNetBar.DockSite
        Me.DockSite6 = New DevComponents.DotNetBar.DockSite
        Me.DockSite7 = New DevComponents.DotNetBar.DockSite
        Me.MainMenuBar = New DevComponents.DotNetBar.Bar
        Me.FileMenu = New DevComponents.DotNetBar.ButtonItem
        Me.NewProjectButton = New DevComponents.DotNetBar.ButtonItem
        Me.OpenProjectButton = New DevComponents.DotNetBar.ButtonItem
        Me.CloseProjectButton = New DevComponents.DotNetBar.ButtonItem
        Me.SaveButton = New DevComponents.DotNetBar.ButtonItem
        Me.SaveAsButton = New DevComponents.DotNetBar.ButtonItem
        Me.ExportButton = New DevComponents.DotNetBar.ButtonItem
        Me.PrintButton = New DevComponents.DotNetBar.ButtonItem
        Me.RecentFilesButton = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem
        Me.ExitButton = New DevComponents.DotNetBar.ButtonItem
        Me.EditMenu = New DevComponents.DotNetBar.ButtonItem
        Me.UndoMenuItem = New DevComponents.DotNetBar.ButtonItem
        Me.RedoMenuItem = New DevComponents.DotNetBar.ButtonItem
        Me.CutMenuItem = New DevComponents.DotNetBar.ButtonItem
        Me.CopyMenuItem = New DevComponents.DotNetBar.ButtonItem
        Me.PasteMenuItem = New DevComponents.DotNetBar.ButtonItem
        Me.AdvancedButton = New DevComponents.DotNetBar.ButtonItem
        Me.PropertiesMenuItem = New DevComponents.DotNetBar.ButtonItem
        Me.ViewMenuButton = New DevComponents.DotNetBar.ButtonItem
        Me.DrawMenu = New DevComponents.DotNetBar.ButtonItem
        Me.ToolsMenuButton = New DevComponents.DotNetBar.ButtonItem
        Me.AddInManagerButton = New DevComponents.DotNetBar.ButtonItem
        Me.OptionsMenuButton = New DevComponents.DotNetBar.ButtonItem
        Me.HelpMenu = New DevComponents.DotNetBar.ButtonItem
        Me.ContentsButton = New DevComponents.DotNetBar.ButtonItem
        Me.TutorialButton = New DevComponents.DotNetBar.ButtonItem
        Me.WhatsNewMenu = New DevComponents.DotNetBar.ButtonItem
        Me.WhatsNewButton = New DevComponents.DotNetBar.ButtonItem
        Me.WhatsNewOEMButton = New DevComponents.DotNetBar.ButtonItem
        Me.ActivationButton = New DevComponents.DotNetBar.ButtonItem
        Me.PrintLicenseInfoButton = New DevComponents.DotNetBar.ButtonItem
        Me.DiagnosticsButton = New DevComponents.DotNetBar.ButtonItem
        Me.CheckForUpdatesButton = New DevComponents.DotNetBar.ButtonItem
        Me.AboutButton = New DevComponents.DotNetBar.ButtonItem
        Me.TestingMenu = New DevComponents.DotNetBar.ButtonItem
        Me.ToolBar = New DevComponents.DotNetBar.Bar
        Me.NewTool = New DevComponents.DotNetBar.ButtonItem
        Me.OpenProjectTool = New DevComponents.DotNetBar.ButtonItem
        Me.SaveTool = New DevComponents.DotNetBar.ButtonItem
        Me.PrintToolBarButton = New DevComponents.DotNetBar.ButtonItem
        Me.UndoButton = New DevComponents.DotNetBar.ButtonItem
        Me.Bar1 = New DevComponents.DotNetBar.Bar
        Me.CloseButton = New DevComponents.DotNetBar.ButtonItem
        Me.NavigationDockSite = New DevComponents.DotNetBar.DockSite
        Me.NavigationBar = New DevComponents.DotNetBar.Bar
        Me.NavigationDockContainer = New DevComponents.DotNetBar.PanelDockContainer
        Me.NavigationPanel = New DevComponents.DotNetBar.PanelEx
        Me.StepListPanel = New DevComponents.DotNetBar.ItemPanel
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem
        Me.StepPictureBox = New System.Windows.Forms.PictureBox
        Me.NavigationButtons = New DevComponents.DotNetBar.ItemPanel
        Me.GetHelpButton = New DevComponents.DotNetBar.ButtonItem
        Me.BackButton = New DevComponents.DotNetBar.ButtonItem
        Me.NextButton = New DevComponents.DotNetBar.ButtonItem
        Me.StepTitleLabel = New DevComponents.DotNetBar.LabelX
        Me.ViewStylePanel = New DevComponents.DotNetBar.ItemPanel
        Me.PlanViewButton = New DevComponents.DotNetBar.ButtonItem
        Me.SplitViewButton = New DevComponents.DotNetBar.ButtonItem
        Me.View3DButton = New DevComponents.DotNetBar.ButtonItem
        Me.ViewsButton = New DevComponents.DotNetBar.ButtonItem
        Me.DataViewButton = New DevComponents.DotNetBar.ButtonItem
        Me.BuildingDataButton = New DevComponents.DotNetBar.ButtonItem
        Me.ManifoldDataButton = New DevComponents.DotNetBar.ButtonItem
        Me.DockContainerItem14 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem13 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem6 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem3 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem5 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem7 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem8 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem9 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem10 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem11 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem12 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockContainerItem4 = New DevComponents.DotNetBar.DockContainerItem
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Bar2 = New DevComponents.DotNetBar.Bar
        Me.ProgressBar = New DevComponents.DotNetBar.Controls.ProgressBarX
        Me.StatusProgressBar = New DevComponents.DotNetBar.Controls.ProgressBarX
        Me.StatusLabel = New DevComponents.DotNetBar.LabelItem
        Me.ButtonItem6 = New DevComponents.DotNetBar.ButtonItem
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider
        Me.StatusBarDockSite.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainDockSite.SuspendLayout()
        CType(Me.MainPanelBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainPanelBar.SuspendLayout()
        Me.MainDockContainer.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockSite7.SuspendLayout()
        CType(Me.MainMenuBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToolBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavigationDockSite.SuspendLayout()
        CType(Me.NavigationBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavigationBar.SuspendLayout()
        Me.NavigationDockContainer.SuspendLayout()
        Me.NavigationPanel.SuspendLayout()
        CType(Me.StepPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GalleryGroup1
        '
        Me.GalleryGroup1.Name = "GalleryGroup1"
        Me.GalleryGroup1.Text = "GalleryGroup1"
        '
        'GalleryGroup2
        '
        Me.GalleryGroup2.Name = "GalleryGroup2"
        Me.GalleryGroup2.Text = "GalleryGroup2"
        '
        'GalleryGroup3
        '
        Me.GalleryGroup3.Name = "GalleryGroup3"
        Me.GalleryGroup3.Text = "GalleryGroup3"
        '
        'GalleryGroup4
        '
        Me.GalleryGroup4.Name = "GalleryGroup4"
        Me.GalleryGroup4.Text = "GalleryGroup4"
        '
        'DockContainerItem1
        '
        Me.DockContainerItem1.Name = "DockContainerItem1"
        Me.DockContainerItem1.Text = "DockContainerItem1"
        '
        'DockContainerItem2
        '
        Me.DockContainerItem2.Name = "DockContainerItem2"
        Me.DockContainerItem2.Text = "DockContainerItem2"
        '
        'DotNetBarManager1
        '
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlY)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Ins)
        Me.DotNetBarManager1.BottomDockSite = Me.StatusBarDockSite
        Me.DotNetBarManager1.EnableFullSizeDock = False
        Me.DotNetBarManager1.FillDockSite = Me.MainDockSite
        Me.DotNetBarManager1.LeftDockSite = Me.DockSite1
        Me.DotNetBarManager1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.DotNetBarManager1.ParentForm = Me
        Me.DotNetBarManager1.RightDockSite = Me.DockSite2
        Me.DotNetBarManager1.ShowFullMenusOnHover = False
        Me.DotNetBarManager1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.DotNetBarManager1.ToolbarBottomDockSite = Me.DockSite8
        Me.DotNetBarManager1.ToolbarLeftDockSite = Me.DockSite5
        Me.DotNetBarManager1.ToolbarRightDockSite = Me.DockSite6
        Me.DotNetBarManager1.ToolbarTopDockSite = Me.DockSite7
        Me.DotNetBarManager1.TopDockSite = Me.NavigationDockSite
        '
        'StatusBarDockSite
        '
        Me.StatusBarDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.StatusBarDockSite.Controls.Add(Me.StatusBar)
        Me.StatusBarDockSite.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBarDockSite.Location = New System.Drawing.Point(0, 611)
        Me.StatusBarDockSite.Name = "StatusBarDockSite"
        Me.StatusBarDockSite.Size = New System.Drawing.Size(1181, 2)
        Me.StatusBarDockSite.TabIndex = 13
        Me.StatusBarDockSite.TabStop = False
        '
        'StatusBar
        '
        Me.StatusBar.AccessibleDescription = "DotNetBar Bar (StatusBar)"
        Me.StatusBar.AccessibleName = "DotNetBar Bar"
        Me.StatusBar.AccessibleRole = System.Windows.Forms.AccessibleRole.StatusBar
        Me.StatusBar.AutoCreateCaptionMenu = False
        Me.StatusBar.AutoSyncBarCaption = True
        Me.StatusBar.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.StatusBar.CanDockLeft = False
        Me.StatusBar.CanDockRight = False
        Me.StatusBar.CanDockTab = False
        Me.StatusBar.CanDockTop = False
        Me.StatusBar.CanReorderTabs = False
        Me.StatusBar.CanUndock = False
        Me.StatusBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBar.DockSide = DevComponents.DotNetBar.eDockSide.Bottom
        Me.StatusBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Office2003
        Me.StatusBar.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.StatusBar.Location = New System.Drawing.Point(0, 0)
        Me.StatusBar.MaximumSize = New System.Drawing.Size(0, 24)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(1181, 2)
        Me.StatusBar.Stretch = True
        Me.StatusBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.StatusBar.TabIndex = 0
        Me.StatusBar.TabStop = False
        Me.StatusBar.Text = "DockContainerItem13"
        '
        'MainDockSite
        '
        Me.MainDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.MainDockSite.Controls.Add(Me.MainPanelBar)
        Me.MainDockSite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainDockSite.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.MainPanelBar, 1181, 473)}, DevComponents.DotNetBar.eOrientation.Horizontal)
        Me.MainDockSite.Location = New System.Drawing.Point(0, 119)
        Me.MainDockSite.Name = "MainDockSite"
        Me.MainDockSite.Size = New System.Drawing.Size(1181, 473)
        Me.MainDockSite.TabIndex = 20
        Me.MainDockSite.TabStop = False
        '
        'MainPanelBar
        '
        Me.MainPanelBar.AccessibleDescription = "DotNetBar Bar (MainPanelBar)"
        Me.MainPanelBar.AccessibleName = "DotNetBar Bar"
        Me.MainPanelBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.MainPanelBar.AutoCreateCaptionMenu = False
        Me.MainPanelBar.CanCustomize = False
        Me.MainPanelBar.CanDockBottom = False
        Me.MainPanelBar.CanDockDocument = True
        Me.MainPanelBar.CanDockLeft = False
        Me.MainPanelBar.CanDockRight = False
        Me.MainPanelBar.CanDockTop = False
        Me.MainPanelBar.CanUndock = False
        Me.MainPanelBar.Controls.Add(Me.MainDockContainer)
        Me.MainPanelBar.DockTabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Left
        Me.MainPanelBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainPanelBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem15})
        Me.MainPanelBar.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.MainPanelBar.Location = New System.Drawing.Point(0, 0)
        Me.MainPanelBar.Margin = New System.Windows.Forms.Padding(0)
        Me.MainPanelBar.Name = "MainPanelBar"
        Me.MainPanelBar.PaddingBottom = 0
        Me.MainPanelBar.PaddingLeft = 0
        Me.MainPanelBar.PaddingRight = 0
        Me.MainPanelBar.PaddingTop = 0
        Me.MainPanelBar.Size = New System.Drawing.Size(1181, 473)
        Me.MainPanelBar.Stretch = True
        Me.MainPanelBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.MainPanelBar.TabIndex = 0
        Me.MainPanelBar.TabStop = False
        '
        'MainDockContainer
        '
        Me.MainDockContainer.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.MainDockContainer.Controls.Add(Me.MainPanel)
        Me.MainDockContainer.Location = New System.Drawing.Point(2, 2)
        Me.MainDockContainer.Name = "MainDockContainer"
        Me.MainDockContainer.Size = New System.Drawing.Size(1177, 469)
        Me.MainDockContainer.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.MainDockContainer.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.MainDockContainer.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.MainDockContainer.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.MainDockContainer.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.MainDockContainer.Style.GradientAngle = 90
        Me.MainDockContainer.TabIndex = 0
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.MainPanel.Controls.Add(Me.ContextMenuBar1)
        Me.MainPanel.Controls.Add(Me.ContextMenuBar)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(1177, 469)
        Me.MainPanel.TabIndex = 19
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem5})
        Me.ContextMenuBar1.Location = New System.Drawing.Point(535, 234)
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Size = New System.Drawing.Size(150, 25)
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.ContextMenuBar1.TabIndex = 1
        Me.ContextMenuBar1.TabStop = False
        Me.ContextMenuBar1.Text = "ContextMenuBar1"
        '
        'ButtonItem5
        '
        Me.ButtonItem5.AutoExpandOnClick = True
        Me.ButtonItem5.Name = "ButtonItem5"
        Me.ButtonItem5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ColorPickerDropDown1, Me.ControlContainerItem1, Me.GalleryContainer1})
        Me.ButtonItem5.Text = "ButtonItem5"
        '
        'ColorPickerDropDown1
        '
        Me.ColorPickerDropDown1.Name = "ColorPickerDropDown1"
        Me.ColorPickerDropDown1.Text = "ColorPickerDropDown1"
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = True
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        Me.ControlContainerItem1.Text = "ControlContainerItem1"
        '
        'GalleryContainer1
        '
        Me.GalleryContainer1.BackgroundStyle.Class = ""
        Me.GalleryContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GalleryContainer1.EnableGalleryPopup = False
        Me.GalleryContainer1.MinimumSize = New System.Drawing.Size(150, 200)
        Me.GalleryContainer1.Name = "GalleryContainer1"
        Me.GalleryContainer1.Text = "GalleryContainer1"
        '
        'ContextMenuBar
        '
        Me.ContextMenuBar.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.ContextMenuBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ContextPopUp})
        Me.ContextMenuBar.Location = New System.Drawing.Point(273, 93)
        Me.ContextMenuBar.Name = "ContextMenuBar"
        Me.ContextMenuBar.Size = New System.Drawing.Size(110, 25)
        Me.ContextMenuBar.Stretch = True
        Me.ContextMenuBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ContextMenuBar.TabIndex = 0
        Me.ContextMenuBar.TabStop = False
        Me.ContextMenuBar.Text = "ContextMenuBar1"
        '
        'ContextPopUp
        '
        Me.ContextPopUp.AutoExpandOnClick = True
        Me.ContextPopUp.Name = "ContextPopUp"
        Me.ContextPopUp.Text = "ContextPopUp"
        '
        'DockContainerItem15
        '
        Me.DockContainerItem15.Control = Me.MainDockContainer
        Me.DockContainerItem15.Name = "DockContainerItem15"
        Me.DockContainerItem15.Text = "DockContainerItem15"
        '
        'DockSite1
        '
        Me.DockSite1.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite1.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite1.Location = New System.Drawing.Point(0, 119)
        Me.DockSite1.Name = "DockSite1"
        Me.DockSite1.Size = New System.Drawing.Size(0, 492)
        Me.DockSite1.TabIndex = 10
        Me.DockSite1.TabStop = False
        '
        'DockSite2
        '
        Me.DockSite2.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite2.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite2.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite2.Location = New System.Drawing.Point(1181, 119)
        Me.DockSite2.Name = "DockSite2"
        Me.DockSite2.Size = New System.Drawing.Size(0, 492)
        Me.DockSite2.TabIndex = 11
        Me.DockSite2.TabStop = False
        '
        'DockSite8
        '
        Me.DockSite8.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite8.Location = New System.Drawing.Point(0, 613)
        Me.DockSite8.Name = "DockSite8"
        Me.DockSite8.Size = New System.Drawing.Size(1181, 0)
        Me.DockSite8.TabIndex = 17
        Me.DockSite8.TabStop = False
        '
        'DockSite5
        '
        Me.DockSite5.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite5.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite5.Location = New System.Drawing.Point(0, 50)
        Me.DockSite5.Name = "DockSite5"
        Me.DockSite5.Size = New System.Drawing.Size(0, 563)
        Me.DockSite5.TabIndex = 14
        Me.DockSite5.TabStop = False
        '
        'DockSite6
        '
        Me.DockSite6.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite6.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite6.Location = New System.Drawing.Point(1181, 50)
        Me.DockSite6.Name = "DockSite6"
        Me.DockSite6.Size = New System.Drawing.Size(0, 563)
        Me.DockSite6.TabIndex = 15
        Me.DockSite6.TabStop = False
        '
        'DockSite7
        '
        Me.DockSite7.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite7.Controls.Add(Me.MainMenuBar)
        Me.DockSite7.Controls.Add(Me.ToolBar)
        Me.DockSite7.Controls.Add(Me.Bar1)
        Me.DockSite7.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite7.Location = New System.Drawing.Point(0, 0)
        Me.DockSite7.Name = "DockSite7"
        Me.DockSite7.Size = New System.Drawing.Size(1181, 50)
        Me.DockSite7.TabIndex = 16
        Me.DockSite7.TabStop = False
        '
        'MainMenuBar
        '
        Me.MainMenuBar.AccessibleDescription = "DotNetBar Bar (MainMenuBar)"
        Me.MainMenuBar.AccessibleName = "DotNetBar Bar"
        Me.MainMenuBar.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuBar
        Me.MainMenuBar.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.MainMenuBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.FileMenu, Me.EditMenu, Me.ViewMenuButton, Me.DrawMenu, Me.ToolsMenuButton, Me.HelpMenu, Me.TestingMenu})
        Me.MainMenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MainMenuBar.MenuBar = True
        Me.MainMenuBar.Name = "MainMenuBar"
        Me.MainMenuBar.ShowToolTips = False
        Me.MainMenuBar.Size = New System.Drawing.Size(1181, 24)
        Me.MainMenuBar.Stretch = True
        Me.MainMenuBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.MainMenuBar.TabIndex = 0
        Me.MainMenuBar.TabStop = False
        Me.MainMenuBar.Text = "MainMenuBar"
        '
        'FileMenu
        '
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.NewProjectButton, Me.OpenProjectButton, Me.CloseProjectButton, Me.SaveButton, Me.SaveAsButton, Me.ExportButton, Me.PrintButton, Me.RecentFilesButton, Me.ExitButton})
        Me.FileMenu.Text = "&File"
        '
        'NewProjectButton
        '
        Me.NewProjectButton.Image = ToolIcons.DocumentHS
        Me.NewProjectButton.Name = "NewProjectButton"
        Me.NewProjectButton.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlN)
        Me.NewProjectButton.Text = "&New"
        '
        'OpenProjectButton
        '
        Me.OpenProjectButton.Image = CType(resources.GetObject("OpenProjectButton.Image"), System.Drawing.Image)
        Me.OpenProjectButton.Name = "OpenProjectButton"
        Me.OpenProjectButton.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlO)
        Me.OpenProjectButton.Text = "&Open"
        '
        'CloseProjectButton
        '
        Me.CloseProjectButton.BeginGroup = True
        Me.CloseProjectButton.Image = ToolIcons.CloseHS
        Me.CloseProjectButton.Name = "CloseProjectButton"
        Me.CloseProjectButton.Text = "Close Project"
        '
        'SaveButton
        '
        Me.SaveButton.BeginGroup = True
        Me.SaveButton.Image = ToolIcons.saveHS
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlS)
        Me.SaveButton.Text = "&Save"
        '
        'SaveAsButton
        '
        Me.SaveAsButton.Name = "SaveAsButton"
        Me.SaveAsButton.Text = "S&ave As"
        '
        'ExportButton
        '
        Me.ExportButton.BeginGroup = True
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Text = "Export"
        '
        'PrintButton
        '
        Me.PrintButton.BeginGroup = True
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Text = "Print"
        '
        'RecentFilesButton
        '
        Me.RecentFilesButton.BeginGroup = True
        Me.RecentFilesButton.Name = "RecentFilesButton"
        Me.RecentFilesButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem2})
        Me.RecentFilesButton.Text = "Recent Files"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.Text = "ButtonItem2"
        '
        'ExitButton
        '
        Me.ExitButton.BeginGroup = True
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Text = "E&xit"
        '
        'EditMenu
        '
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.UndoMenuItem, Me.RedoMenuItem, Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.AdvancedButton, Me.PropertiesMenuItem})
        Me.EditMenu.Text = "&Edit"
        '
        'UndoMenuItem
        '
        Me.UndoMenuItem.GlobalName = "UndoButton"
        Me.UndoMenuItem.Image = ToolIcons.Edit_UndoHS
        Me.UndoMenuItem.Name = "UndoMenuItem"
        Me.UndoMenuItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.UndoMenuItem.Text = "Undo"
        '
        'RedoMenuItem
        '
        Me.RedoMenuItem.Image = ToolIcons.Edit_RedoHS
        Me.RedoMenuItem.Name = "RedoMenuItem"
        Me.RedoMenuItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlR)
        Me.RedoMenuItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlY)
        Me.RedoMenuItem.Text = "Redo"
        '
        'CutMenuItem
        '
        Me.CutMenuItem.BeginGroup = True
        Me.CutMenuItem.Image = ToolIcons.CutHS
        Me.CutMenuItem.Name = "CutMenuItem"
        Me.CutMenuItem.Text = "&Cut"
        Me.CutMenuItem.Visible = False
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Image = ToolIcons.CopyHS
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.Text = "Copy"
        Me.CopyMenuItem.Visible = False
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Image = ToolIcons.PasteHS
        Me.PasteMenuItem.Name = "PasteMenuItem"
        Me.PasteMenuItem.Text = "Paste"
        Me.PasteMenuItem.Visible = False
        '
        'AdvancedButton
        '
        Me.AdvancedButton.AutoExpandOnClick = True
        Me.AdvancedButton.BeginGroup = True
        Me.AdvancedButton.Name = "AdvancedButton"
        Me.AdvancedButton.Text = "Advanced"
        '
        'PropertiesMenuItem
        '
        Me.PropertiesMenuItem.BeginGroup = True
        Me.PropertiesMenuItem.Image = ToolIcons.PropertiesHS
        Me.PropertiesMenuItem.Name = "PropertiesMenuItem"
        Me.PropertiesMenuItem.Text = "Properties..."
        '
        'ViewMenuButton
        '
        Me.ViewMenuButton.Name = "ViewMenuButton"
        Me.ViewMenuButton.Text = "View"
        '
        'DrawMenu
        '
        Me.DrawMenu.AutoExpandOnClick = True
        Me.DrawMenu.Name = "DrawMenu"
        Me.DrawMenu.Text = "Draw"
        '
        'ToolsMenuButton
        '
        Me.ToolsMenuButton.Name = "ToolsMenuButton"
        Me.ToolsMenuButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddInManagerButton, Me.OptionsMenuButton})
        Me.ToolsMenuButton.Text = "Tools"
        '
        'AddInManagerButton
        '
        Me.AddInManagerButton.Name = "AddInManagerButton"
        Me.AddInManagerButton.Text = "Add-in Manager..."
        Me.AddInManagerButton.Visible = False
        '
        'OptionsMenuButton
        '
        Me.OptionsMenuButton.BeginGroup = True
        Me.OptionsMenuButton.Name = "OptionsMenuButton"
        Me.OptionsMenuButton.Text = "Program Options..."
        '
        'HelpMenu
        '
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ContentsButton, Me.TutorialButton, Me.WhatsNewMenu, Me.ActivationButton, Me.PrintLicenseInfoButton, Me.DiagnosticsButton, Me.CheckForUpdatesButton, Me.AboutButton})
        Me.HelpMenu.Text = "&Help"
        '
        'ContentsButton
        '
        Me.ContentsButton.Name = "ContentsButton"
        Me.ContentsButton.Text = "Contents"
        '
        'TutorialButton
        '
        Me.TutorialButton.Name = "TutorialButton"
        Me.TutorialButton.Text = "Tutorial"
        '
        'WhatsNewMenu
        '
        Me.WhatsNewMenu.Name = "WhatsNewMenu"
        Me.WhatsNewMenu.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.WhatsNewButton, Me.WhatsNewOEMButton})
        Me.WhatsNewMenu.Text = "What's New"
        '
        'WhatsNewButton
        '
        Me.WhatsNewButton.Name = "WhatsNewButton"
        Me.WhatsNewButton.Text = "Application"
        '
        'WhatsNewOEMButton
        '
        Me.WhatsNewOEMButton.Name = "WhatsNewOEMButton"
        Me.WhatsNewOEMButton.Text = "OEM"
        '
        'ActivationButton
        '
        Me.ActivationButton.BeginGroup = True
        Me.ActivationButton.Name = "ActivationButton"
        Me.ActivationButton.Text = "Program Activation..."
        '
        'PrintLicenseInfoButton
        '
        Me.PrintLicenseInfoButton.BeginGroup = True
        Me.PrintLicenseInfoButton.Name = "PrintLicenseInfoButton"
        Me.PrintLicenseInfoButton.Text = "Print License Information..."
        '
        'DiagnosticsButton
        '
        Me.DiagnosticsButton.BeginGroup = True
        Me.DiagnosticsButton.Name = "DiagnosticsButton"
        Me.DiagnosticsButton.Text = "Send Diagnostics Report..."
        '
        'CheckForUpdatesButton
        '
        Me.CheckForUpdatesButton.Name = "CheckForUpdatesButton"
        Me.CheckForUpdatesButton.Text = "Check For Updates..."
        '
        'AboutButton
        '
        Me.AboutButton.BeginGroup = True
        Me.AboutButton.Name = "AboutButton"
        Me.AboutButton.Text = "About"
        '
        'TestingMenu
        '
        Me.TestingMenu.Name = "TestingMenu"
        Me.TestingMenu.Text = "Testing"
        '
        'ToolBar
        '
        Me.ToolBar.AccessibleDescription = "DotNetBar Bar (ToolBar)"
        Me.ToolBar.AccessibleName = "DotNetBar Bar"
        Me.ToolBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.ToolBar.DockLine = 1
        Me.ToolBar.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.ToolBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.ResizeHandle
        Me.ToolBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.NewTool, Me.OpenProjectTool, Me.SaveTool, Me.PrintToolBarButton, Me.UndoButton})
        Me.ToolBar.Location = New System.Drawing.Point(0, 25)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.Size = New System.Drawing.Size(132, 25)
        Me.ToolBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.ToolBar.TabIndex = 5
        Me.ToolBar.TabStop = False
        Me.ToolBar.Text = "Toolbar"
        '
        'NewTool
        '
        Me.NewTool.Image = ToolIcons.DocumentHS
        Me.NewTool.Name = "NewTool"
        Me.NewTool.Text = "&New"
        Me.NewTool.Tooltip = "New Project"
        '
        'OpenProjectTool
        '
        Me.OpenProjectTool.Image = CType(resources.GetObject("OpenProjectTool.Image"), System.Drawing.Image)
        Me.OpenProjectTool.Name = "OpenProjectTool"
        Me.OpenProjectTool.Text = "&Open"
        Me.OpenProjectTool.Tooltip = "Open"
        '
        'SaveTool
        '
        Me.SaveTool.Image = ToolIcons.saveHS
        Me.SaveTool.Name = "SaveTool"
        Me.SaveTool.Text = "&Save"
        Me.SaveTool.Tooltip = "Save"
        '
        'PrintToolBarButton
        '
        Me.PrintToolBarButton.BeginGroup = True
        Me.PrintToolBarButton.Image = ToolIcons.PrintHS
        Me.PrintToolBarButton.Name = "PrintToolBarButton"
        Me.PrintToolBarButton.Text = "Print"
        Me.PrintToolBarButton.Tooltip = "Print"
        '
        'UndoButton
        '
        Me.UndoButton.GlobalName = "UndoButton"
        Me.UndoButton.Image = ToolIcons.Edit_UndoHS
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Text = "Undo"
        '
        'Bar1
        '
        Me.Bar1.AccessibleDescription = "Bar1 (Bar1)"
        Me.Bar1.AccessibleName = "Bar1"
        Me.Bar1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar1.CanCustomize = False
        Me.Bar1.CanUndock = False
        Me.Bar1.DockLine = 1
        Me.Bar1.DockOffset = 108
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.Bar1.DockTabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Bottom
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CloseButton})
        Me.Bar1.Location = New System.Drawing.Point(134, 25)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.SaveLayoutChanges = False
        Me.Bar1.Size = New System.Drawing.Size(56, 25)
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.Bar1.TabIndex = 6
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'CloseButton
        '
        Me.CloseButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CloseButton.Image = ToolIcons.CloseHS
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Text = "Close"
        Me.CloseButton.Tooltip = "Close"
        '
        'NavigationDockSite
        '
        Me.NavigationDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.NavigationDockSite.BackColor = System.Drawing.Color.White
        Me.NavigationDockSite.Controls.Add(Me.NavigationBar)
        Me.NavigationDockSite.Dock = System.Windows.Forms.DockStyle.Top
        Me.NavigationDockSite.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.NavigationBar, 1181, 66)}, DevComponents.DotNetBar.eOrientation.Vertical)
        Me.NavigationDockSite.Location = New System.Drawing.Point(0, 50)
        Me.NavigationDockSite.Name = "NavigationDockSite"
        Me.NavigationDockSite.Size = New System.Drawing.Size(1181, 69)
        Me.NavigationDockSite.TabIndex = 12
        Me.NavigationDockSite.TabStop = False
        '
        'NavigationBar
        '
        Me.NavigationBar.AccessibleDescription = "DotNetBar Bar (NavigationBar)"
        Me.NavigationBar.AccessibleName = "DotNetBar Bar"
        Me.NavigationBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.NavigationBar.AutoCreateCaptionMenu = False
        Me.NavigationBar.AutoSyncBarCaption = True
        Me.NavigationBar.CanCustomize = False
        Me.NavigationBar.CanDockBottom = False
        Me.NavigationBar.CanDockLeft = False
        Me.NavigationBar.CanDockRight = False
        Me.NavigationBar.CanDockTab = False
        Me.NavigationBar.CanDockTop = False
        Me.NavigationBar.CanReorderTabs = False
        Me.NavigationBar.CanUndock = False
        Me.NavigationBar.CloseSingleTab = True
        Me.NavigationBar.Controls.Add(Me.NavigationDockContainer)
        Me.NavigationBar.FadeEffect = True
        Me.NavigationBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NavigationBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem14})
        Me.NavigationBar.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.NavigationBar.Location = New System.Drawing.Point(0, 0)
        Me.NavigationBar.Margin = New System.Windows.Forms.Padding(0)
        Me.NavigationBar.Name = "NavigationBar"
        Me.NavigationBar.PaddingBottom = 0
        Me.NavigationBar.PaddingLeft = 0
        Me.NavigationBar.PaddingRight = 0
        Me.NavigationBar.PaddingTop = 0
        Me.NavigationBar.Size = New System.Drawing.Size(1181, 66)
        Me.NavigationBar.Stretch = True
        Me.NavigationBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.NavigationBar.TabIndex = 0
        Me.NavigationBar.TabStop = False
        Me.NavigationBar.Text = "DockContainerItem14"
        Me.NavigationBar.Visible = False
        '
        'NavigationDockContainer
        '
        Me.NavigationDockContainer.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.NavigationDockContainer.Controls.Add(Me.NavigationPanel)
        Me.NavigationDockContainer.Location = New System.Drawing.Point(2, 2)
        Me.NavigationDockContainer.Margin = New System.Windows.Forms.Padding(0)
        Me.NavigationDockContainer.Name = "NavigationDockContainer"
        Me.NavigationDockContainer.Size = New System.Drawing.Size(1177, 62)
        Me.NavigationDockContainer.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.NavigationDockContainer.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.NavigationDockContainer.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.NavigationDockContainer.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.NavigationDockContainer.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.NavigationDockContainer.Style.GradientAngle = 90
        Me.NavigationDockContainer.TabIndex = 0
        Me.NavigationDockContainer.UseCustomStyle = True
        '
        'NavigationPanel
        '
        Me.NavigationPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.NavigationPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.NavigationPanel.Controls.Add(Me.StepListPanel)
        Me.NavigationPanel.Controls.Add(Me.StepPictureBox)
        Me.NavigationPanel.Controls.Add(Me.NavigationButtons)
        Me.NavigationPanel.Controls.Add(Me.StepTitleLabel)
        Me.NavigationPanel.Controls.Add(Me.ViewStylePanel)
        Me.NavigationPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavigationPanel.Location = New System.Drawing.Point(0, 0)
        Me.NavigationPanel.Name = "NavigationPanel"
        Me.NavigationPanel.Size = New System.Drawing.Size(1177, 62)
        Me.NavigationPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.NavigationPanel.Style.BackColor1.Color = System.Drawing.Color.White
        Me.NavigationPanel.Style.BackColor2.Color = System.Drawing.Color.White
        Me.NavigationPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.NavigationPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemSeparator
        Me.NavigationPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.NavigationPanel.Style.GradientAngle = 90
        Me.NavigationPanel.TabIndex = 0
        '
        'StepListPanel
        '
        Me.StepListPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StepListPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.StepListPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.StepListPanel.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.StepListPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.StepListPanel.BackgroundStyle.BorderRightWidth = 1
        Me.StepListPanel.BackgroundStyle.BorderTopWidth = 1
        Me.StepListPanel.BackgroundStyle.Class = ""
        Me.StepListPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.StepListPanel.BackgroundStyle.PaddingBottom = 1
        Me.StepListPanel.BackgroundStyle.PaddingLeft = 1
        Me.StepListPanel.BackgroundStyle.PaddingRight = 1
        Me.StepListPanel.BackgroundStyle.PaddingTop = 1
        Me.StepListPanel.ContainerControlProcessDialogKey = True
        Me.StepListPanel.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.ButtonItem3, Me.ButtonItem4})
        Me.StepListPanel.ItemSpacing = 4
        Me.StepListPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.StepListPanel.Location = New System.Drawing.Point(14, 35)
        Me.StepListPanel.Name = "StepListPanel"
        Me.StepListPanel.Size = New System.Drawing.Size(687, 24)
        Me.StepListPanel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.StepListPanel.TabIndex = 7
        Me.StepListPanel.Text = "ItemPanel1"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "ButtonItem1"
        '
        'ButtonItem3
        '
        Me.ButtonItem3.BeginGroup = True
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.Text = "ButtonItem3"
        '
        'ButtonItem4
        '
        Me.ButtonItem4.BeginGroup = True
        Me.ButtonItem4.FontUnderline = True
        Me.ButtonItem4.Name = "ButtonItem4"
        Me.ButtonItem4.Text = "ButtonItem4"
        '
        'StepPictureBox
        '
        Me.StepPictureBox.Location = New System.Drawing.Point(14, 4)
        Me.StepPictureBox.Name = "StepPictureBox"
        Me.StepPictureBox.Size = New System.Drawing.Size(32, 32)
        Me.StepPictureBox.TabIndex = 9
        Me.StepPictureBox.TabStop = False
        '
        'NavigationButtons
        '
        Me.NavigationButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NavigationButtons.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.NavigationButtons.BackgroundStyle.BorderBottomWidth = 1
        Me.NavigationButtons.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.NavigationButtons.BackgroundStyle.BorderLeftWidth = 1
        Me.NavigationButtons.BackgroundStyle.BorderRightWidth = 1
        Me.NavigationButtons.BackgroundStyle.BorderTopWidth = 1
        Me.NavigationButtons.BackgroundStyle.Class = ""
        Me.NavigationButtons.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NavigationButtons.BackgroundStyle.PaddingBottom = 1
        Me.NavigationButtons.BackgroundStyle.PaddingLeft = 1
        Me.NavigationButtons.BackgroundStyle.PaddingRight = 1
        Me.NavigationButtons.BackgroundStyle.PaddingTop = 1
        Me.NavigationButtons.ContainerControlProcessDialogKey = True
        Me.NavigationButtons.FadeEffect = False
        Me.NavigationButtons.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right
        Me.NavigationButtons.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.GetHelpButton, Me.BackButton, Me.NextButton})
        Me.NavigationButtons.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.NavigationButtons.Location = New System.Drawing.Point(1009, 3)
        Me.NavigationButtons.Name = "NavigationButtons"
        Me.NavigationButtons.Size = New System.Drawing.Size(164, 56)
        Me.NavigationButtons.TabIndex = 5
        Me.NavigationButtons.Text = "NavigationPanel"
        '
        'GetHelpButton
        '
        Me.GetHelpButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.GetHelpButton.Image = ToolIcons.Help
        Me.GetHelpButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.GetHelpButton.Name = "GetHelpButton"
        Me.GetHelpButton.Text = "Help"
        '
        'BackButton
        '
        Me.BackButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.BackButton.Image = ToolIcons.Back
        Me.BackButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Text = "Back"
        '
        'NextButton
        '
        Me.NextButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.NextButton.Image = ToolIcons._Next
        Me.NextButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Text = "Next"
        '
        'StepTitleLabel
        '
        Me.StepTitleLabel.BackgroundStyle.Class = ""
        Me.StepTitleLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.StepTitleLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StepTitleLabel.Location = New System.Drawing.Point(52, 7)
        Me.StepTitleLabel.Name = "StepTitleLabel"
        Me.StepTitleLabel.Size = New System.Drawing.Size(189, 23)
        Me.StepTitleLabel.TabIndex = 4
        Me.StepTitleLabel.Text = "Floorplan Drawing"
        '
        'ViewStylePanel
        '
        Me.ViewStylePanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ViewStylePanel.BackColor = System.Drawing.Color.Transparent
        Me.ViewStylePanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.ViewStylePanel.BackgroundStyle.BorderBottomWidth = 1
        Me.ViewStylePanel.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.ViewStylePanel.BackgroundStyle.BorderLeftWidth = 1
        Me.ViewStylePanel.BackgroundStyle.BorderRightWidth = 1
        Me.ViewStylePanel.BackgroundStyle.BorderTopWidth = 1
        Me.ViewStylePanel.BackgroundStyle.Class = ""
        Me.ViewStylePanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ViewStylePanel.BackgroundStyle.PaddingBottom = 1
        Me.ViewStylePanel.BackgroundStyle.PaddingLeft = 1
        Me.ViewStylePanel.BackgroundStyle.PaddingRight = 1
        Me.ViewStylePanel.BackgroundStyle.PaddingTop = 1
        Me.ViewStylePanel.ContainerControlProcessDialogKey = True
        Me.ViewStylePanel.FadeEffect = False
        Me.ViewStylePanel.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right
        Me.ViewStylePanel.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PlanViewButton, Me.SplitViewButton, Me.View3DButton, Me.ViewsButton, Me.DataViewButton})
        Me.ViewStylePanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ViewStylePanel.Location = New System.Drawing.Point(707, 4)
        Me.ViewStylePanel.Name = "ViewStylePanel"
        Me.ViewStylePanel.Size = New System.Drawing.Size(296, 55)
        Me.ViewStylePanel.TabIndex = 3
        Me.ViewStylePanel.Text = "ViewStylePanel"
        '
        'PlanViewButton
        '
        Me.PlanViewButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.PlanViewButton.Image = CType(resources.GetObject("PlanViewButton.Image"), System.Drawing.Image)
        Me.PlanViewButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.PlanViewButton.Name = "PlanViewButton"
        Me.PlanViewButton.Text = "Plan View"
        '
        'SplitViewButton
        '
        Me.SplitViewButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.SplitViewButton.Image = CType(resources.GetObject("SplitViewButton.Image"), System.Drawing.Image)
        Me.SplitViewButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.SplitViewButton.Name = "SplitViewButton"
        Me.SplitViewButton.Text = "Split View"
        Me.SplitViewButton.Visible = False
        '
        'View3DButton
        '
        Me.View3DButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.View3DButton.Image = CType(resources.GetObject("View3DButton.Image"), System.Drawing.Image)
        Me.View3DButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.View3DButton.Name = "View3DButton"
        Me.View3DButton.Text = "3D View"
        '
        'ViewsButton
        '
        Me.ViewsButton.AutoExpandOnClick = True
        Me.ViewsButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ViewsButton.Image = ToolIcons.ViewsButton
        Me.ViewsButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ViewsButton.Name = "ViewsButton"
        Me.ViewsButton.Text = "Analysis"
        '
        'DataViewButton
        '
        Me.DataViewButton.AutoExpandOnClick = True
        Me.DataViewButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DataViewButton.Image = CType(resources.GetObject("DataViewButton.Image"), System.Drawing.Image)
        Me.DataViewButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.DataViewButton.Name = "DataViewButton"
        Me.DataViewButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.BuildingDataButton, Me.ManifoldDataButton})
        Me.DataViewButton.Text = "Data Views"
        '
        'BuildingDataButton
        '
        Me.BuildingDataButton.Icon = CType(resources.GetObject("BuildingDataButton.Icon"), System.Drawing.Icon)
        Me.BuildingDataButton.Name = "BuildingDataButton"
        Me.BuildingDataButton.Text = "Building Data"
        '
        'ManifoldDataButton
        '
        Me.ManifoldDataButton.Icon = CType(resources.GetObject("ManifoldDataButton.Icon"), System.Drawing.Icon)
        Me.ManifoldDataButton.Name = "ManifoldDataButton"
        Me.ManifoldDataButton.Text = "Manifold/Circuit Data"
        '
        'DockContainerItem14
        '
        Me.DockContainerItem14.Control = Me.NavigationDockContainer
        Me.DockContainerItem14.Name = "DockContainerItem14"
        Me.DockContainerItem14.Text = "DockContainerItem14"
        '
        'DockContainerItem13
        '
        Me.DockContainerItem13.Name = "DockContainerItem13"
        Me.DockContainerItem13.Text = "DockContainerItem13"
        '
        'DockContainerItem6
        '
        Me.DockContainerItem6.Name = "DockContainerItem6"
        Me.DockContainerItem6.Text = "DockContainerItem6"
        '
        'DockContainerItem3
        '
        Me.DockContainerItem3.Name = "DockContainerItem3"
        Me.DockContainerItem3.Text = "DockContainerItem3"
        '
        'DockContainerItem5
        '
        Me.DockContainerItem5.Name = "DockContainerItem5"
        Me.DockContainerItem5.Text = "DockContainerItem5"
        '
        'DockContainerItem7
        '
        Me.DockContainerItem7.Name = "DockContainerItem7"
        Me.DockContainerItem7.Text = "DockContainerItem7"
        '
        'DockContainerItem8
        '
        Me.DockContainerItem8.Name = "DockContainerItem8"
        Me.DockContainerItem8.Text = "DockContainerItem8"
        '
        'DockContainerItem9
        '
        Me.DockContainerItem9.Name = "DockContainerItem9"
        Me.DockContainerItem9.Text = "DockContainerItem9"
        '
        'DockContainerItem10
        '
        Me.DockContainerItem10.Name = "DockContainerItem10"
        Me.DockContainerItem10.Text = "DockContainerItem10"
        '
        'DockContainerItem11
        '
        Me.DockContainerItem11.Name = "DockContainerItem11"
        Me.DockContainerItem11.Text = "DockContainerItem11"
        '
        'DockContainerItem12
        '
        Me.DockContainerItem12.Name = "DockContainerItem12"
        Me.DockContainerItem12.Text = "DockContainerItem12"
        Me.DockContainerItem12.ThemeAware = True
        '
        'DockContainerItem4
        '
        Me.DockContainerItem4.Name = "DockContainerItem4"
        Me.DockContainerItem4.Text = "DockContainerItem4"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'Bar2
        '
        Me.Bar2.AccessibleDescription = "DotNetBar Bar (Bar2)"
        Me.Bar2.AccessibleName = "DotNetBar Bar"
        Me.Bar2.AccessibleRole = System.Windows.Forms.AccessibleRole.StatusBar
        Me.Bar2.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.Bar2.Controls.Add(Me.ProgressBar)
        Me.Bar2.Controls.Add(Me.StatusProgressBar)
        Me.Bar2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar2.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Office2003
        Me.Bar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.StatusLabel})
        Me.Bar2.Location = New System.Drawing.Point(0, 592)
        Me.Bar2.Name = "Bar2"
        Me.Bar2.Size = New System.Drawing.Size(1181, 19)
        Me.Bar2.Stretch = True
        Me.Bar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar2.TabIndex = 19
        Me.Bar2.TabStop = False
        Me.Bar2.Text = "Bar2"
        '
        'ProgressBar
        '
        Me.ProgressBar.BackgroundStyle.Class = ""
        Me.ProgressBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressBar.Location = New System.Drawing.Point(50, 2)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(200, 16)
        Me.ProgressBar.TabIndex = 1
        Me.ProgressBar.Text = "Loading..."
        Me.ProgressBar.TextVisible = True
        Me.ProgressBar.Visible = False
        '
        'StatusProgressBar
        '
        Me.StatusProgressBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusProgressBar.BackgroundStyle.Class = ""
        Me.StatusProgressBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.StatusProgressBar.Location = New System.Drawing.Point(26451, 6)
        Me.StatusProgressBar.Name = "StatusProgressBar"
        Me.StatusProgressBar.Size = New System.Drawing.Size(174, 18)
        Me.StatusProgressBar.TabIndex = 0
        Me.StatusProgressBar.Text = "Loading..."
        Me.StatusProgressBar.TextVisible = True
        Me.StatusProgressBar.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.BeginGroup = True
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Text = "StatusLabel"
        '
        'ButtonItem6
        '
        Me.ButtonItem6.Name = "ButtonItem6"
        Me.ButtonItem6.Text = "ButtonItem6"
        '
        'Desktop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1181, 613)
        Me.Controls.Add(Me.MainDockSite)
        Me.Controls.Add(Me.Bar2)
        Me.Controls.Add(Me.DockSite1)
        Me.Controls.Add(Me.DockSite2)
        Me.Controls.Add(Me.NavigationDockSite)
        Me.Controls.Add(Me.StatusBarDockSite)
        Me.Controls.Add(Me.DockSite5)
        Me.Controls.Add(Me.DockSite6)
        Me.Controls.Add(Me.DockSite7)
        Me.Controls.Add(Me.DockSite8)
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Desktop"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Text = "LoopCAD"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusBarDockSite.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainDockSite.ResumeLayout(False)
        CType(Me.MainPanelBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainPanelBar.ResumeLayout(False)
        Me.MainDockContainer.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockSite7.ResumeLayout(False)
        CType(Me.MainMenuBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToolBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavigationDockSite.ResumeLayout(False)
        CType(Me.NavigationBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavigationBar.ResumeLayout(False)
        Me.NavigationDockContainer.ResumeLayout(False)
        Me.NavigationPanel.ResumeLayout(False)
        CType(Me.StepPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
