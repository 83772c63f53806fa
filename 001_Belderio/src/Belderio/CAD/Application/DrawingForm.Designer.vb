Namespace Belderio.CAD.Application
Partial Class DrawingForm
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DrawingForm))
        Me.DotNetBarManager1 = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.DockSite4 = New DevComponents.DotNetBar.DockSite
        Me.ErrorsBar = New DevComponents.DotNetBar.Bar
        Me.PanelDockContainer2 = New DevComponents.DotNetBar.PanelDockContainer
        Me.ErrorListView = New DevComponents.DotNetBar.Controls.ListViewEx
        Me.ErrorNameColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.NameColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.FloorplanColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.DescriptionColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.ErrorImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.DockContainerItem2 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockSite9 = New DevComponents.DotNetBar.DockSite
        Me.Bar4 = New DevComponents.DotNetBar.Bar
        Me.PanelDockContainer4 = New DevComponents.DotNetBar.PanelDockContainer
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.InstructionPanel = New DevComponents.DotNetBar.PanelEx
        Me.WarningPanel = New DevComponents.DotNetBar.PanelEx
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.FloorplanTabStrip = New DevComponents.DotNetBar.TabStrip
        Me.TabItem1 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabItem2 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.CADTool = New Belderio.CAD.Application.CADViewer2
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.DockContainerItem4 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockSiteLeft = New DevComponents.DotNetBar.DockSite
        Me.DockSite2 = New DevComponents.DotNetBar.DockSite
        Me.View3DBar = New DevComponents.DotNetBar.Bar
        Me.PanelDockContainer3 = New DevComponents.DotNetBar.PanelDockContainer
        Me.GlView1 = New Belderio.OpenGL.OpenGLViewer
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.DockContainerItem3 = New DevComponents.DotNetBar.DockContainerItem
        Me.CADSettingsBar = New DevComponents.DotNetBar.Bar
        Me.CADSettingsDockContainer = New DevComponents.DotNetBar.PanelDockContainer
        Me.CadSettings1 = New Belderio.CAD.Application.CADSettings
        Me.DockContainerItem1 = New DevComponents.DotNetBar.DockContainerItem
        Me.PropertiesBar = New DevComponents.DotNetBar.Bar
        Me.PropertiesDockContainer = New DevComponents.DotNetBar.PanelDockContainer
        Me.DockContainerItem5 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockSite8 = New DevComponents.DotNetBar.DockSite
        Me.DockSite5 = New DevComponents.DotNetBar.DockSite
        Me.DockSite6 = New DevComponents.DotNetBar.DockSite
        Me.DockSite7 = New DevComponents.DotNetBar.DockSite
        Me.DockSite3 = New DevComponents.DotNetBar.DockSite
        Me.DockContainerItem6 = New DevComponents.DotNetBar.DockContainerItem
        Me.ComboItem4 = New DevComponents.Editors.ComboItem
        Me.ComboItem5 = New DevComponents.Editors.ComboItem
        Me.ComboItem6 = New DevComponents.Editors.ComboItem
        Me.ComboItem1 = New DevComponents.Editors.ComboItem
        Me.ComboItem2 = New DevComponents.Editors.ComboItem
        Me.ComboItem3 = New DevComponents.Editors.ComboItem
        Me.BaseItemTooltip = New DevComponents.DotNetBar.SuperTooltip
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.BalloonTip1 = New DevComponents.DotNetBar.BalloonTip
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider
        Me.Tooltip = New DevComponents.DotNetBar.SuperTooltip
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NorthIndicatorControl1 = New Belderio.CAD.Application.NorthIndicatorControl
        Me.DockSite4.SuspendLayout()
        CType(Me.ErrorsBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ErrorsBar.SuspendLayout()
        Me.PanelDockContainer2.SuspendLayout()
        Me.DockSite9.SuspendLayout()
        CType(Me.Bar4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar4.SuspendLayout()
        Me.PanelDockContainer4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockSite2.SuspendLayout()
        CType(Me.View3DBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.View3DBar.SuspendLayout()
        Me.PanelDockContainer3.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CADSettingsBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CADSettingsBar.SuspendLayout()
        Me.CADSettingsDockContainer.SuspendLayout()
        CType(Me.PropertiesBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PropertiesBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'DotNetBarManager1
        '
        Me.DotNetBarManager1.AllowUserBarCustomize = False
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlY)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Ins)
        Me.DotNetBarManager1.BottomDockSite = Me.DockSite4
        Me.DotNetBarManager1.EnableFullSizeDock = False
        Me.DotNetBarManager1.FillDockSite = Me.DockSite9
        Me.DotNetBarManager1.LeftDockSite = Me.DockSiteLeft
        Me.DotNetBarManager1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.DotNetBarManager1.ParentForm = Nothing
        Me.DotNetBarManager1.ParentUserControl = Me
        Me.DotNetBarManager1.PopupAnimation = DevComponents.DotNetBar.ePopupAnimation.SystemDefault
        Me.DotNetBarManager1.RightDockSite = Me.DockSite2
        Me.DotNetBarManager1.ShowCustomizeContextMenu = False
        Me.DotNetBarManager1.ShowFullMenusOnHover = False
        Me.DotNetBarManager1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.DotNetBarManager1.ToolbarBottomDockSite = Me.DockSite8
        Me.DotNetBarManager1.ToolbarLeftDockSite = Me.DockSite5
        Me.DotNetBarManager1.ToolbarRightDockSite = Me.DockSite6
        Me.DotNetBarManager1.ToolbarTopDockSite = Me.DockSite7
        Me.DotNetBarManager1.TopDockSite = Me.DockSite3
        Me.DotNetBarManager1.UseGlobalColorScheme = True
        '
        'DockSite4
        '
        Me.DockSite4.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite4.Controls.Add(Me.ErrorsBar)
        Me.DockSite4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite4.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.ErrorsBar, 932, 95)}, DevComponents.DotNetBar.eOrientation.Vertical)
        Me.DockSite4.Location = New System.Drawing.Point(0, 552)
        Me.DockSite4.Name = "DockSite4"
        Me.DockSite4.Size = New System.Drawing.Size(932, 98)
        Me.DockSite4.TabIndex = 3
        Me.DockSite4.TabStop = False
        '
        'ErrorsBar
        '
        Me.ErrorsBar.AccessibleDescription = "DotNetBar Bar (ErrorsBar)"
        Me.ErrorsBar.AccessibleName = "DotNetBar Bar"
        Me.ErrorsBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.ErrorsBar.AutoSyncBarCaption = True
        Me.ErrorsBar.CanUndock = False
        Me.ErrorsBar.CloseSingleTab = True
        Me.ErrorsBar.Controls.Add(Me.PanelDockContainer2)
        Me.ErrorsBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorsBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Caption
        Me.ErrorsBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem2})
        Me.ErrorsBar.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.ErrorsBar.Location = New System.Drawing.Point(0, 3)
        Me.ErrorsBar.Name = "ErrorsBar"
        Me.ErrorsBar.PaddingBottom = 0
        Me.ErrorsBar.PaddingLeft = 0
        Me.ErrorsBar.PaddingRight = 0
        Me.ErrorsBar.PaddingTop = 0
        Me.ErrorsBar.Size = New System.Drawing.Size(932, 95)
        Me.ErrorsBar.Stretch = True
        Me.ErrorsBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ErrorsBar.TabIndex = 0
        Me.ErrorsBar.TabNavigation = True
        Me.ErrorsBar.TabStop = False
        Me.ErrorsBar.Text = "Errors/Warnings"
        '
        'PanelDockContainer2
        '
        Me.PanelDockContainer2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelDockContainer2.Controls.Add(Me.ErrorListView)
        Me.PanelDockContainer2.Location = New System.Drawing.Point(2, 22)
        Me.PanelDockContainer2.Name = "PanelDockContainer2"
        Me.PanelDockContainer2.Size = New System.Drawing.Size(928, 71)
        Me.PanelDockContainer2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelDockContainer2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelDockContainer2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelDockContainer2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelDockContainer2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelDockContainer2.Style.GradientAngle = 90
        Me.PanelDockContainer2.TabIndex = 0
        '
        'ErrorListView
        '
        Me.ErrorListView.Border.Class = "ListViewBorder"
        Me.ErrorListView.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ErrorListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ErrorNameColumnHeader, Me.NameColumnHeader, Me.FloorplanColumnHeader, Me.DescriptionColumnHeader})
        Me.ErrorListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ErrorListView.FullRowSelect = True
        Me.ErrorListView.GridLines = True
        Me.ErrorListView.Location = New System.Drawing.Point(0, 0)
        Me.ErrorListView.Name = "ErrorListView"
        Me.ErrorListView.ShowItemToolTips = True
        Me.ErrorListView.Size = New System.Drawing.Size(928, 71)
        Me.ErrorListView.SmallImageList = Me.ErrorImageList
        Me.BaseItemTooltip.SetSuperTooltip(Me.ErrorListView, New DevComponents.DotNetBar.SuperTooltipInfo("Errors/Warnings", "", resources.GetString("ErrorListView.SuperTooltip"), My.Resources.Resources._error, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray))
        Me.ErrorListView.TabIndex = 0
        Me.ErrorListView.UseCompatibleStateImageBehavior = False
        Me.ErrorListView.View = System.Windows.Forms.View.Details
        '
        'ErrorNameColumnHeader
        '
        Me.ErrorNameColumnHeader.Text = ""
        Me.ErrorNameColumnHeader.Width = 28
        '
        'NameColumnHeader
        '
        Me.NameColumnHeader.Text = "Name"
        Me.NameColumnHeader.Width = 150
        '
        'FloorplanColumnHeader
        '
        Me.FloorplanColumnHeader.Text = "Floorplan"
        Me.FloorplanColumnHeader.Width = 150
        '
        'DescriptionColumnHeader
        '
        Me.DescriptionColumnHeader.Text = "Description  (Right click items for more options)"
        Me.DescriptionColumnHeader.Width = 1000
        '
        'ErrorImageList
        '
        Me.ErrorImageList.ImageStream = CType(resources.GetObject("ErrorImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ErrorImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ErrorImageList.Images.SetKeyName(0, "Error")
        Me.ErrorImageList.Images.SetKeyName(1, "Information")
        Me.ErrorImageList.Images.SetKeyName(2, "Warning")
        '
        'DockContainerItem2
        '
        Me.DockContainerItem2.Control = Me.PanelDockContainer2
        Me.DockContainerItem2.Name = "DockContainerItem2"
        Me.DockContainerItem2.Text = "Errors/Warnings"
        '
        'DockSite9
        '
        Me.DockSite9.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite9.Controls.Add(Me.Bar4)
        Me.DockSite9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockSite9.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.Bar4, 392, 552)}, DevComponents.DotNetBar.eOrientation.Horizontal)
        Me.DockSite9.Location = New System.Drawing.Point(0, 0)
        Me.DockSite9.Name = "DockSite9"
        Me.DockSite9.Size = New System.Drawing.Size(392, 552)
        Me.DockSite9.TabIndex = 8
        Me.DockSite9.TabStop = False
        '
        'Bar4
        '
        Me.Bar4.AccessibleDescription = "DotNetBar Bar (Bar4)"
        Me.Bar4.AccessibleName = "DotNetBar Bar"
        Me.Bar4.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar4.AutoCreateCaptionMenu = False
        Me.Bar4.CanAutoHide = False
        Me.Bar4.CanCustomize = False
        Me.Bar4.CanDockBottom = False
        Me.Bar4.CanDockDocument = True
        Me.Bar4.CanDockLeft = False
        Me.Bar4.CanDockRight = False
        Me.Bar4.CanDockTab = False
        Me.Bar4.CanDockTop = False
        Me.Bar4.CanReorderTabs = False
        Me.Bar4.CanUndock = False
        Me.Bar4.CloseSingleTab = True
        Me.Bar4.Controls.Add(Me.PanelDockContainer4)
        Me.Bar4.DockTabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Left
        Me.Bar4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar4.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Caption
        Me.Bar4.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem4})
        Me.Bar4.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.Bar4.Location = New System.Drawing.Point(0, 0)
        Me.Bar4.Margin = New System.Windows.Forms.Padding(0)
        Me.Bar4.Name = "Bar4"
        Me.Bar4.PaddingBottom = 0
        Me.Bar4.PaddingLeft = 0
        Me.Bar4.PaddingRight = 0
        Me.Bar4.PaddingTop = 0
        Me.Bar4.Size = New System.Drawing.Size(392, 552)
        Me.Bar4.Stretch = True
        Me.Bar4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar4.TabIndex = 0
        Me.Bar4.TabStop = False
        Me.Bar4.Text = "Plan View"
        '
        'PanelDockContainer4
        '
        Me.PanelDockContainer4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelDockContainer4.Controls.Add(Me.Panel1)
        Me.PanelDockContainer4.Controls.Add(Me.PictureBox2)
        Me.PanelDockContainer4.Location = New System.Drawing.Point(2, 22)
        Me.PanelDockContainer4.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDockContainer4.Name = "PanelDockContainer4"
        Me.PanelDockContainer4.Size = New System.Drawing.Size(388, 528)
        Me.PanelDockContainer4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelDockContainer4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelDockContainer4.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelDockContainer4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelDockContainer4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelDockContainer4.Style.GradientAngle = 90
        Me.PanelDockContainer4.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.NorthIndicatorControl1)
        Me.Panel1.Controls.Add(Me.InstructionPanel)
        Me.Panel1.Controls.Add(Me.WarningPanel)
        Me.Panel1.Controls.Add(Me.VScrollBar1)
        Me.Panel1.Controls.Add(Me.FloorplanTabStrip)
        Me.Panel1.Controls.Add(Me.HScrollBar1)
        Me.Panel1.Controls.Add(Me.CADTool)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(388, 528)
        Me.Panel1.TabIndex = 5
        '
        'InstructionPanel
        '
        Me.InstructionPanel.AutoSize = True
        Me.InstructionPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InstructionPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.InstructionPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.InstructionPanel.Location = New System.Drawing.Point(2, 0)
        Me.InstructionPanel.Name = "InstructionPanel"
        Me.InstructionPanel.Size = New System.Drawing.Size(16, 16)
        Me.InstructionPanel.Style.BackColor1.Color = System.Drawing.Color.Cornsilk
        Me.InstructionPanel.Style.BackColor2.Color = System.Drawing.Color.Gold
        Me.InstructionPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.InstructionPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBorder
        Me.InstructionPanel.Style.CornerDiameter = 1
        Me.InstructionPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.InstructionPanel.Style.GradientAngle = 90
        Me.InstructionPanel.Style.MarginBottom = 2
        Me.InstructionPanel.Style.MarginLeft = 8
        Me.InstructionPanel.Style.MarginRight = 4
        Me.InstructionPanel.Style.MarginTop = 2
        Me.InstructionPanel.TabIndex = 5
        Me.InstructionPanel.Visible = False
        '
        'WarningPanel
        '
        Me.WarningPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.WarningPanel.Location = New System.Drawing.Point(82, 28)
        Me.WarningPanel.Name = "WarningPanel"
        Me.WarningPanel.Size = New System.Drawing.Size(40, 25)
        Me.WarningPanel.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.WarningPanel.Style.BackColor2.Color = System.Drawing.Color.Red
        Me.WarningPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.WarningPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBorder
        Me.WarningPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.WarningPanel.Style.GradientAngle = 90
        Me.WarningPanel.Style.WordWrap = True
        Me.WarningPanel.TabIndex = 6
        Me.WarningPanel.Visible = False
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VScrollBar1.Location = New System.Drawing.Point(370, -5)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 515)
        Me.VScrollBar1.TabIndex = 3
        '
        'FloorplanTabStrip
        '
        Me.FloorplanTabStrip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FloorplanTabStrip.AutoHideSystemBox = True
        Me.FloorplanTabStrip.AutoSelectAttachedControl = True
        Me.FloorplanTabStrip.CanReorderTabs = False
        Me.FloorplanTabStrip.CloseButtonOnTabsAlwaysDisplayed = False
        Me.FloorplanTabStrip.CloseButtonVisible = True
        Me.FloorplanTabStrip.Cursor = System.Windows.Forms.Cursors.Default
        Me.FloorplanTabStrip.FixedTabSize = New System.Drawing.Size(0, 16)
        Me.FloorplanTabStrip.Location = New System.Drawing.Point(0, 510)
        Me.FloorplanTabStrip.Margin = New System.Windows.Forms.Padding(0)
        Me.FloorplanTabStrip.Name = "FloorplanTabStrip"
        Me.FloorplanTabStrip.SelectedTab = Me.TabItem1
        Me.FloorplanTabStrip.SelectedTabFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.FloorplanTabStrip.Size = New System.Drawing.Size(298, 19)
        Me.FloorplanTabStrip.Style = DevComponents.DotNetBar.eTabStripStyle.Metro
        Me.BaseItemTooltip.SetSuperTooltip(Me.FloorplanTabStrip, New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.FloorplanTabStrip.TabIndex = 1
        Me.FloorplanTabStrip.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.FixedWithNavigationBox
        Me.FloorplanTabStrip.Tabs.Add(Me.TabItem1)
        Me.FloorplanTabStrip.Tabs.Add(Me.TabItem2)
        Me.FloorplanTabStrip.Text = "TabStrip1"
        '
        'TabItem1
        '
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.Text = "TabItem1"
        '
        'TabItem2
        '
        Me.TabItem2.Name = "TabItem2"
        Me.TabItem2.Text = "My Tab"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HScrollBar1.Location = New System.Drawing.Point(298, 510)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(74, 19)
        Me.HScrollBar1.TabIndex = 2
        '
        'CADTool
        '
        Me.CADTool.Location = New System.Drawing.Point(2, 1)
        Me.CADTool.Margin = New System.Windows.Forms.Padding(0)
        Me.CADTool.Name = "CADTool"
        Me.CADTool.RenderMode = 2
        Me.CADTool.Size = New System.Drawing.Size(296, 528)
        Me.CADTool.TabIndex = 4
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(388, 528)
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'DockContainerItem4
        '
        Me.DockContainerItem4.Control = Me.PanelDockContainer4
        Me.DockContainerItem4.Name = "DockContainerItem4"
        Me.DockContainerItem4.Text = "DockContainerItem4"
        '
        'DockSiteLeft
        '
        Me.DockSiteLeft.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSiteLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSiteLeft.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSiteLeft.Location = New System.Drawing.Point(0, 0)
        Me.DockSiteLeft.Name = "DockSiteLeft"
        Me.DockSiteLeft.Size = New System.Drawing.Size(0, 552)
        Me.DockSiteLeft.TabIndex = 0
        Me.DockSiteLeft.TabStop = False
        '
        'DockSite2
        '
        Me.DockSite2.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite2.Controls.Add(Me.View3DBar)
        Me.DockSite2.Controls.Add(Me.CADSettingsBar)
        Me.DockSite2.Controls.Add(Me.PropertiesBar)
        Me.DockSite2.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite2.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.View3DBar, 130, 552), New DevComponents.DotNetBar.DocumentBarContainer(Me.CADSettingsBar, 291, 552), New DevComponents.DotNetBar.DocumentBarContainer(Me.PropertiesBar, 110, 552)}, DevComponents.DotNetBar.eOrientation.Horizontal)
        Me.DockSite2.Location = New System.Drawing.Point(392, 0)
        Me.DockSite2.Name = "DockSite2"
        Me.DockSite2.Size = New System.Drawing.Size(540, 552)
        Me.DockSite2.TabIndex = 1
        Me.DockSite2.TabStop = False
        '
        'View3DBar
        '
        Me.View3DBar.AccessibleDescription = "DotNetBar Bar (View3DBar)"
        Me.View3DBar.AccessibleName = "DotNetBar Bar"
        Me.View3DBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.View3DBar.CanUndock = False
        Me.View3DBar.CloseSingleTab = True
        Me.View3DBar.Controls.Add(Me.PanelDockContainer3)
        Me.View3DBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.View3DBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Caption
        Me.View3DBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem3})
        Me.View3DBar.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.View3DBar.Location = New System.Drawing.Point(3, 0)
        Me.View3DBar.Name = "View3DBar"
        Me.View3DBar.PaddingBottom = 0
        Me.View3DBar.PaddingLeft = 0
        Me.View3DBar.PaddingRight = 0
        Me.View3DBar.PaddingTop = 0
        Me.View3DBar.Size = New System.Drawing.Size(130, 552)
        Me.View3DBar.Stretch = True
        Me.View3DBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.View3DBar.TabIndex = 0
        Me.View3DBar.TabStop = False
        Me.View3DBar.Text = "3D View"
        Me.View3DBar.WrapItemsDock = True
        '
        'PanelDockContainer3
        '
        Me.PanelDockContainer3.AccessibleName = "3D View"
        Me.PanelDockContainer3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelDockContainer3.Controls.Add(Me.GlView1)
        Me.PanelDockContainer3.Controls.Add(Me.PictureBox3)
        Me.PanelDockContainer3.Controls.Add(Me.Button2)
        Me.PanelDockContainer3.Location = New System.Drawing.Point(2, 22)
        Me.PanelDockContainer3.Name = "PanelDockContainer3"
        Me.PanelDockContainer3.Size = New System.Drawing.Size(126, 528)
        Me.PanelDockContainer3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelDockContainer3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelDockContainer3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.PanelDockContainer3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelDockContainer3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBorder
        Me.PanelDockContainer3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelDockContainer3.Style.GradientAngle = 90
        Me.PanelDockContainer3.TabIndex = 0
        Me.PanelDockContainer3.Text = "3D View"
        '
        'GlView1
        '
        Me.GlView1.AccumBits = CType(0, Byte)
        Me.GlView1.AngleY = 0
        Me.GlView1.AngleZ = 0
        Me.GlView1.AntiAlias = False
        Me.GlView1.AntiAliasQuality = Belderio.OpenGL.OpenGLViewer.AntiAliasQualityModes.CubicFilter
        Me.GlView1.AutoCheckErrors = False
        Me.GlView1.AutoFinish = False
        Me.GlView1.AutoMakeCurrent = True
        Me.GlView1.AutoSwapBuffers = True
        Me.GlView1.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.GlView1.BackColor = System.Drawing.Color.Black
        Me.GlView1.ColorBits = CType(32, Byte)
        Me.GlView1.DepthBits = CType(16, Byte)
        Me.GlView1.DistanceToCamera = 500
        Me.GlView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GlView1.Location = New System.Drawing.Point(0, 0)
        Me.GlView1.Mode = Belderio.OpenGL.OpenGLViewer.MotionModes.Picking
        Me.GlView1.Model = Nothing
        Me.GlView1.Name = "GlView1"
        Me.GlView1.OffsetX = 0
        Me.GlView1.OffsetY = 0
        Me.GlView1.OffsetZ = 0
        Me.GlView1.Size = New System.Drawing.Size(126, 528)
        Me.GlView1.StencilBits = CType(0, Byte)
        Me.GlView1.TabIndex = 2
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PictureBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(126, 528)
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 42)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'DockContainerItem3
        '
        Me.DockContainerItem3.Control = Me.PanelDockContainer3
        Me.DockContainerItem3.Name = "DockContainerItem3"
        Me.DockContainerItem3.Text = "3D view"
        '
        'CADSettingsBar
        '
        Me.CADSettingsBar.AccessibleDescription = "DotNetBar Bar (CADSettingsBar)"
        Me.CADSettingsBar.AccessibleName = "DotNetBar Bar"
        Me.CADSettingsBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.CADSettingsBar.CanAutoHide = False
        Me.CADSettingsBar.CanDockBottom = False
        Me.CADSettingsBar.CanDockLeft = False
        Me.CADSettingsBar.CanDockTab = False
        Me.CADSettingsBar.CanDockTop = False
        Me.CADSettingsBar.CanHide = True
        Me.CADSettingsBar.CanReorderTabs = False
        Me.CADSettingsBar.CanUndock = False
        Me.CADSettingsBar.Controls.Add(Me.CADSettingsDockContainer)
        Me.CADSettingsBar.DockTabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Bottom
        Me.CADSettingsBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CADSettingsBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Caption
        Me.CADSettingsBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem1})
        Me.CADSettingsBar.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.CADSettingsBar.Location = New System.Drawing.Point(136, 0)
        Me.CADSettingsBar.Name = "CADSettingsBar"
        Me.CADSettingsBar.Size = New System.Drawing.Size(291, 552)
        Me.CADSettingsBar.Stretch = True
        Me.CADSettingsBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CADSettingsBar.TabIndex = 1
        Me.CADSettingsBar.TabStop = False
        Me.CADSettingsBar.Text = "Background Settings"
        Me.CADSettingsBar.Visible = False
        '
        'CADSettingsDockContainer
        '
        Me.CADSettingsDockContainer.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CADSettingsDockContainer.Controls.Add(Me.CadSettings1)
        Me.CADSettingsDockContainer.Location = New System.Drawing.Point(3, 23)
        Me.CADSettingsDockContainer.Name = "CADSettingsDockContainer"
        Me.CADSettingsDockContainer.Size = New System.Drawing.Size(285, 526)
        Me.CADSettingsDockContainer.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CADSettingsDockContainer.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.CADSettingsDockContainer.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.CADSettingsDockContainer.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.CADSettingsDockContainer.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.CADSettingsDockContainer.Style.GradientAngle = 90
        Me.CADSettingsDockContainer.TabIndex = 0
        Me.CADSettingsDockContainer.Text = "CAD Settings"
        '
        'CadSettings1
        '
        Me.CadSettings1.BackColor = System.Drawing.SystemColors.Window
        Me.CadSettings1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CadSettings1.Location = New System.Drawing.Point(0, 0)
        Me.CadSettings1.Name = "CadSettings1"
        Me.CadSettings1.Size = New System.Drawing.Size(285, 526)
        Me.CadSettings1.TabIndex = 0
        '
        'DockContainerItem1
        '
        Me.DockContainerItem1.Control = Me.CADSettingsDockContainer
        Me.DockContainerItem1.Name = "DockContainerItem1"
        Me.DockContainerItem1.Text = "DockContainerItem1"
        '
        'PropertiesBar
        '
        Me.PropertiesBar.AccessibleDescription = "DotNetBar Bar (PropertiesBar)"
        Me.PropertiesBar.AccessibleName = "DotNetBar Bar"
        Me.PropertiesBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PropertiesBar.CanAutoHide = False
        Me.PropertiesBar.CanHide = True
        Me.PropertiesBar.CanUndock = False
        Me.PropertiesBar.CloseSingleTab = True
        Me.PropertiesBar.Controls.Add(Me.PropertiesDockContainer)
        Me.PropertiesBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PropertiesBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Caption
        Me.PropertiesBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem5})
        Me.PropertiesBar.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.PropertiesBar.Location = New System.Drawing.Point(430, 0)
        Me.PropertiesBar.Name = "PropertiesBar"
        Me.PropertiesBar.Size = New System.Drawing.Size(110, 552)
        Me.PropertiesBar.Stretch = True
        Me.PropertiesBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PropertiesBar.TabIndex = 2
        Me.PropertiesBar.TabStop = False
        Me.PropertiesBar.Text = "Properties"
        Me.PropertiesBar.Visible = False
        '
        'PropertiesDockContainer
        '
        Me.PropertiesDockContainer.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PropertiesDockContainer.Location = New System.Drawing.Point(3, 23)
        Me.PropertiesDockContainer.Name = "PropertiesDockContainer"
        Me.PropertiesDockContainer.Size = New System.Drawing.Size(104, 526)
        Me.PropertiesDockContainer.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PropertiesDockContainer.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PropertiesDockContainer.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PropertiesDockContainer.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PropertiesDockContainer.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PropertiesDockContainer.Style.GradientAngle = 90
        Me.PropertiesDockContainer.TabIndex = 0
        '
        'DockContainerItem5
        '
        Me.DockContainerItem5.Control = Me.PropertiesDockContainer
        Me.DockContainerItem5.Name = "DockContainerItem5"
        Me.DockContainerItem5.Text = "DockContainerItem5"
        '
        'DockSite8
        '
        Me.DockSite8.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite8.Location = New System.Drawing.Point(0, 650)
        Me.DockSite8.Name = "DockSite8"
        Me.DockSite8.Size = New System.Drawing.Size(932, 0)
        Me.DockSite8.TabIndex = 7
        Me.DockSite8.TabStop = False
        '
        'DockSite5
        '
        Me.DockSite5.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite5.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite5.Location = New System.Drawing.Point(0, 0)
        Me.DockSite5.Name = "DockSite5"
        Me.DockSite5.Size = New System.Drawing.Size(0, 650)
        Me.DockSite5.TabIndex = 4
        Me.DockSite5.TabStop = False
        '
        'DockSite6
        '
        Me.DockSite6.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite6.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite6.Location = New System.Drawing.Point(932, 0)
        Me.DockSite6.Name = "DockSite6"
        Me.DockSite6.Size = New System.Drawing.Size(0, 650)
        Me.DockSite6.TabIndex = 5
        Me.DockSite6.TabStop = False
        '
        'DockSite7
        '
        Me.DockSite7.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite7.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite7.Location = New System.Drawing.Point(0, 0)
        Me.DockSite7.Name = "DockSite7"
        Me.DockSite7.Size = New System.Drawing.Size(932, 0)
        Me.DockSite7.TabIndex = 6
        Me.DockSite7.TabStop = False
        '
        'DockSite3
        '
        Me.DockSite3.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite3.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite3.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite3.Location = New System.Drawing.Point(0, 0)
        Me.DockSite3.Name = "DockSite3"
        Me.DockSite3.Size = New System.Drawing.Size(932, 0)
        Me.DockSite3.TabIndex = 2
        Me.DockSite3.TabStop = False
        '
        'DockContainerItem6
        '
        Me.DockContainerItem6.Name = "DockContainerItem6"
        Me.DockContainerItem6.Text = "DockContainerItem6"
        '
        'ComboItem4
        '
        Me.ComboItem4.Text = "ComboItem4"
        '
        'ComboItem5
        '
        Me.ComboItem5.Text = "ComboItem5"
        '
        'ComboItem6
        '
        Me.ComboItem6.Text = "ComboItem6"
        '
        'ComboItem1
        '
        Me.ComboItem1.Text = "ComboItem1"
        '
        'ComboItem2
        '
        Me.ComboItem2.Text = "ComboItem2"
        '
        'ComboItem3
        '
        Me.ComboItem3.Text = "ComboItem3"
        '
        'BaseItemTooltip
        '
        Me.BaseItemTooltip.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.BaseItemTooltip.TooltipDuration = 10
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.CheckTooltipPosition = False
        Me.SuperTooltip1.DelayTooltipHideDuration = 2000
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SuperTooltip1.PositionBelowControl = False
        Me.SuperTooltip1.ShowTooltipForFocusedControl = False
        '
        'BalloonTip1
        '
        Me.BalloonTip1.Style = DevComponents.DotNetBar.eBallonStyle.Office2007Alert
        '
        'Tooltip
        '
        Me.Tooltip.CheckTooltipPosition = False
        Me.Tooltip.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.Tooltip.PositionBelowControl = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'NorthIndicatorControl1
        '
        Me.NorthIndicatorControl1.Location = New System.Drawing.Point(307, 3)
        Me.NorthIndicatorControl1.Name = "NorthIndicatorControl1"
        Me.NorthIndicatorControl1.Size = New System.Drawing.Size(60, 61)
        Me.NorthIndicatorControl1.TabIndex = 7
        '
        'DrawingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DockSite9)
        Me.Controls.Add(Me.DockSiteLeft)
        Me.Controls.Add(Me.DockSite2)
        Me.Controls.Add(Me.DockSite3)
        Me.Controls.Add(Me.DockSite4)
        Me.Controls.Add(Me.DockSite5)
        Me.Controls.Add(Me.DockSite6)
        Me.Controls.Add(Me.DockSite7)
        Me.Controls.Add(Me.DockSite8)
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "DrawingForm"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(932, 650)
        Me.DockSite4.ResumeLayout(False)
        CType(Me.ErrorsBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ErrorsBar.ResumeLayout(False)
        Me.PanelDockContainer2.ResumeLayout(False)
        Me.DockSite9.ResumeLayout(False)
        CType(Me.Bar4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar4.ResumeLayout(False)
        Me.PanelDockContainer4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockSite2.ResumeLayout(False)
        CType(Me.View3DBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.View3DBar.ResumeLayout(False)
        Me.PanelDockContainer3.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CADSettingsBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CADSettingsBar.ResumeLayout(False)
        Me.CADSettingsDockContainer.ResumeLayout(False)
        CType(Me.PropertiesBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PropertiesBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
