Namespace Belderio.CAD.Application
Partial Class MaterialsListStep
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MaterialsGridView = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.DotNetBarManager1 = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.DockSite4 = New DevComponents.DotNetBar.DockSite()
        Me.Bar2 = New DevComponents.DotNetBar.Bar()
        Me.ProdDetailsPanelDockContainer = New DevComponents.DotNetBar.PanelDockContainer()
        Me.CompInfoPanelparent = New System.Windows.Forms.Panel()
        Me.CompInfoPanel = New System.Windows.Forms.Panel()
        Me.CompDescription = New System.Windows.Forms.RichTextBox()
        Me.CompPartnum = New System.Windows.Forms.Label()
        Me.DetailsLink = New System.Windows.Forms.LinkLabel()
        Me.EditLink = New System.Windows.Forms.LinkLabel()
        Me.DockContainerItem2 = New DevComponents.DotNetBar.DockContainerItem()
        Me.DockSite9 = New DevComponents.DotNetBar.DockSite()
        Me.Bar4 = New DevComponents.DotNetBar.Bar()
        Me.SelProdsPanelDockContainer = New DevComponents.DotNetBar.PanelDockContainer()
        Me.ItemPanel1 = New DevComponents.DotNetBar.ItemPanel()
        Me.AddProductBtn = New DevComponents.DotNetBar.ButtonItem()
        Me.AddFromCatalogBtn = New DevComponents.DotNetBar.ButtonItem()
        Me.AddOneTimeItemBtn = New DevComponents.DotNetBar.ButtonItem()
        Me.UpdatePricesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.UpdateAllPricesBtn = New DevComponents.DotNetBar.ButtonItem()
        Me.UpdateCurrentPriceBtn = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteProductBtn = New DevComponents.DotNetBar.ButtonItem()
        Me.RefreshMaterialsButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.MultipliersButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.GridViewMenuButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.GridViewButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ImageViewButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportMenuButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyToClipboardButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportToExcelButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ReportsButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.ErrorsDataGridViewX = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.ProgressBarPanel = New System.Windows.Forms.Panel()
        Me.ProgressLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ProgressBarX = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.ProductsAsyncListView = New Belderio.UI.AsyncImageListView()
        Me.DockContainerItem4 = New DevComponents.DotNetBar.DockContainerItem()
        Me.DockSite1 = New DevComponents.DotNetBar.DockSite()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.ProdGrpsPanelDockContainer = New DevComponents.DotNetBar.PanelDockContainer()
        Me.GroupsItemPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.DockContainerItem1 = New DevComponents.DotNetBar.DockContainerItem()
        Me.DockSite2 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite8 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite5 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite6 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite7 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite3 = New DevComponents.DotNetBar.DockSite()
        Me.Bar3 = New DevComponents.DotNetBar.Bar()
        Me.PanelDockContainer3 = New DevComponents.DotNetBar.PanelDockContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PricingTextLabel = New DevComponents.DotNetBar.LabelX()
        Me.OEMLogo = New Belderio.UI.HQPictureBox()
        Me.CustomersTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelCustomerVal = New System.Windows.Forms.Label()
        Me.LabelCustomer = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblProject = New System.Windows.Forms.Label()
        Me.lblTotalPrice = New DevComponents.DotNetBar.LabelX()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.lblNameVal = New System.Windows.Forms.Label()
        Me.lblProjectVal = New System.Windows.Forms.Label()
        Me.DockContainerItem3 = New DevComponents.DotNetBar.DockContainerItem()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.SuperToolTipDelayTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.MaterialsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockSite4.SuspendLayout()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar2.SuspendLayout()
        Me.ProdDetailsPanelDockContainer.SuspendLayout()
        Me.CompInfoPanelparent.SuspendLayout()
        Me.CompInfoPanel.SuspendLayout()
        Me.DockSite9.SuspendLayout()
        CType(Me.Bar4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar4.SuspendLayout()
        Me.SelProdsPanelDockContainer.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        CType(Me.ErrorsDataGridViewX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProgressBarPanel.SuspendLayout()
        Me.DockSite1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar1.SuspendLayout()
        Me.ProdGrpsPanelDockContainer.SuspendLayout()
        Me.DockSite3.SuspendLayout()
        CType(Me.Bar3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar3.SuspendLayout()
        Me.PanelDockContainer3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.OEMLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MaterialsGridView
        '
        Me.MaterialsGridView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.MaterialsGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MaterialsGridView.DefaultCellStyle = DataGridViewCellStyle5
        Me.MaterialsGridView.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.MaterialsGridView.Location = New System.Drawing.Point(173, 121)
        Me.MaterialsGridView.Name = "MaterialsGridView"
        Me.MaterialsGridView.SelectAllSignVisible = False
        Me.MaterialsGridView.ShowCellToolTips = False
        Me.MaterialsGridView.Size = New System.Drawing.Size(419, 141)
        Me.MaterialsGridView.TabIndex = 0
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
        Me.DotNetBarManager1.LeftDockSite = Me.DockSite1
        Me.DotNetBarManager1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.DotNetBarManager1.ParentForm = Nothing
        Me.DotNetBarManager1.ParentUserControl = Me
        Me.DotNetBarManager1.RightDockSite = Me.DockSite2
        Me.DotNetBarManager1.ShowCustomizeContextMenu = False
        Me.DotNetBarManager1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.DotNetBarManager1.ToolbarBottomDockSite = Me.DockSite8
        Me.DotNetBarManager1.ToolbarLeftDockSite = Me.DockSite5
        Me.DotNetBarManager1.ToolbarRightDockSite = Me.DockSite6
        Me.DotNetBarManager1.ToolbarTopDockSite = Me.DockSite7
        Me.DotNetBarManager1.TopDockSite = Me.DockSite3
        '
        'DockSite4
        '
        Me.DockSite4.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite4.Controls.Add(Me.Bar2)
        Me.DockSite4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite4.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.Bar2, 718, 141)}, DevComponents.DotNetBar.eOrientation.Vertical)
        Me.DockSite4.Location = New System.Drawing.Point(0, 367)
        Me.DockSite4.Name = "DockSite4"
        Me.DockSite4.Size = New System.Drawing.Size(718, 144)
        Me.DockSite4.TabIndex = 3
        Me.DockSite4.TabStop = False
        '
        'Bar2
        '
        Me.Bar2.AccessibleDescription = "DotNetBar Bar (Bar2)"
        Me.Bar2.AccessibleName = "DotNetBar Bar"
        Me.Bar2.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar2.AutoSyncBarCaption = True
        Me.Bar2.CanUndock = False
        Me.Bar2.CloseSingleTab = True
        Me.Bar2.Controls.Add(Me.ProdDetailsPanelDockContainer)
        Me.Bar2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar2.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Caption
        Me.Bar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem2})
        Me.Bar2.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.Bar2.Location = New System.Drawing.Point(0, 3)
        Me.Bar2.Name = "Bar2"
        Me.Bar2.Size = New System.Drawing.Size(718, 141)
        Me.Bar2.Stretch = True
        Me.Bar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar2.TabIndex = 0
        Me.Bar2.TabStop = False
        Me.Bar2.Text = "Product Details"
        '
        'ProdDetailsPanelDockContainer
        '
        Me.ProdDetailsPanelDockContainer.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ProdDetailsPanelDockContainer.Controls.Add(Me.CompInfoPanelparent)
        Me.ProdDetailsPanelDockContainer.Location = New System.Drawing.Point(3, 23)
        Me.ProdDetailsPanelDockContainer.Name = "ProdDetailsPanelDockContainer"
        Me.ProdDetailsPanelDockContainer.Size = New System.Drawing.Size(712, 115)
        Me.ProdDetailsPanelDockContainer.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ProdDetailsPanelDockContainer.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ProdDetailsPanelDockContainer.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ProdDetailsPanelDockContainer.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ProdDetailsPanelDockContainer.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ProdDetailsPanelDockContainer.Style.GradientAngle = 90
        Me.ProdDetailsPanelDockContainer.TabIndex = 0
        '
        'CompInfoPanelparent
        '
        Me.CompInfoPanelparent.BackColor = System.Drawing.Color.White
        Me.CompInfoPanelparent.Controls.Add(Me.CompInfoPanel)
        Me.CompInfoPanelparent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompInfoPanelparent.Location = New System.Drawing.Point(0, 0)
        Me.CompInfoPanelparent.Name = "CompInfoPanelparent"
        Me.CompInfoPanelparent.Size = New System.Drawing.Size(712, 115)
        Me.CompInfoPanelparent.TabIndex = 1
        '
        'CompInfoPanel
        '
        Me.CompInfoPanel.BackColor = System.Drawing.Color.Transparent
        Me.CompInfoPanel.Controls.Add(Me.CompDescription)
        Me.CompInfoPanel.Controls.Add(Me.CompPartnum)
        Me.CompInfoPanel.Controls.Add(Me.DetailsLink)
        Me.CompInfoPanel.Controls.Add(Me.EditLink)
        Me.CompInfoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompInfoPanel.Location = New System.Drawing.Point(0, 0)
        Me.CompInfoPanel.Name = "CompInfoPanel"
        Me.CompInfoPanel.Size = New System.Drawing.Size(712, 115)
        Me.CompInfoPanel.TabIndex = 0
        '
        'CompDescription
        '
        Me.CompDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CompDescription.BackColor = System.Drawing.Color.White
        Me.CompDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CompDescription.Location = New System.Drawing.Point(309, 29)
        Me.CompDescription.Name = "CompDescription"
        Me.CompDescription.Size = New System.Drawing.Size(394, 64)
        Me.CompDescription.TabIndex = 3
        Me.CompDescription.Text = ""
        '
        'CompPartnum
        '
        Me.CompPartnum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CompPartnum.AutoSize = True
        Me.CompPartnum.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.CompPartnum.Location = New System.Drawing.Point(656, 7)
        Me.CompPartnum.Name = "CompPartnum"
        Me.CompPartnum.Size = New System.Drawing.Size(50, 16)
        Me.CompPartnum.TabIndex = 2
        Me.CompPartnum.Text = "Label1"
        '
        'DetailsLink
        '
        Me.DetailsLink.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.DetailsLink.AutoSize = True
        Me.DetailsLink.Location = New System.Drawing.Point(667, 96)
        Me.DetailsLink.Name = "DetailsLink"
        Me.DetailsLink.Size = New System.Drawing.Size(39, 13)
        Me.DetailsLink.TabIndex = 1
        Me.DetailsLink.TabStop = True
        Me.DetailsLink.Text = "Details"
        '
        'EditLink
        '
        Me.EditLink.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.EditLink.AutoSize = True
        Me.EditLink.Location = New System.Drawing.Point(636, 96)
        Me.EditLink.Name = "EditLink"
        Me.EditLink.Size = New System.Drawing.Size(25, 13)
        Me.EditLink.TabIndex = 0
        Me.EditLink.TabStop = True
        Me.EditLink.Text = "Edit"
        '
        'DockContainerItem2
        '
        Me.DockContainerItem2.Control = Me.ProdDetailsPanelDockContainer
        Me.DockContainerItem2.Name = "DockContainerItem2"
        Me.DockContainerItem2.Text = "Product Details"
        '
        'DockSite9
        '
        Me.DockSite9.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite9.Controls.Add(Me.Bar4)
        Me.DockSite9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockSite9.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.Bar4, 598, 282)}, DevComponents.DotNetBar.eOrientation.Horizontal)
        Me.DockSite9.Location = New System.Drawing.Point(120, 85)
        Me.DockSite9.Name = "DockSite9"
        Me.DockSite9.Size = New System.Drawing.Size(598, 282)
        Me.DockSite9.TabIndex = 8
        Me.DockSite9.TabStop = False
        '
        'Bar4
        '
        Me.Bar4.AccessibleDescription = "DotNetBar Bar (Bar4)"
        Me.Bar4.AccessibleName = "DotNetBar Bar"
        Me.Bar4.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar4.CanCustomize = False
        Me.Bar4.CanDockBottom = False
        Me.Bar4.CanDockDocument = True
        Me.Bar4.CanDockLeft = False
        Me.Bar4.CanDockRight = False
        Me.Bar4.CanDockTop = False
        Me.Bar4.CanUndock = False
        Me.Bar4.Controls.Add(Me.SelProdsPanelDockContainer)
        Me.Bar4.DockTabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Left
        Me.Bar4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar4.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Caption
        Me.Bar4.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem4})
        Me.Bar4.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.Bar4.Location = New System.Drawing.Point(0, 0)
        Me.Bar4.Name = "Bar4"
        Me.Bar4.Size = New System.Drawing.Size(598, 282)
        Me.Bar4.Stretch = True
        Me.Bar4.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar4.TabIndex = 0
        Me.Bar4.TabNavigation = True
        Me.Bar4.TabStop = False
        Me.Bar4.Text = "Selected Products"
        '
        'SelProdsPanelDockContainer
        '
        Me.SelProdsPanelDockContainer.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SelProdsPanelDockContainer.Controls.Add(Me.ItemPanel1)
        Me.SelProdsPanelDockContainer.Controls.Add(Me.GridPanel)
        Me.SelProdsPanelDockContainer.Location = New System.Drawing.Point(3, 23)
        Me.SelProdsPanelDockContainer.Name = "SelProdsPanelDockContainer"
        Me.SelProdsPanelDockContainer.Size = New System.Drawing.Size(592, 256)
        Me.SelProdsPanelDockContainer.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.SelProdsPanelDockContainer.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.SelProdsPanelDockContainer.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.SelProdsPanelDockContainer.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.SelProdsPanelDockContainer.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.SelProdsPanelDockContainer.Style.GradientAngle = 90
        Me.SelProdsPanelDockContainer.TabIndex = 0
        '
        'ItemPanel1
        '
        '
        '
        '
        Me.ItemPanel1.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.ItemPanel1.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanel1.BackgroundStyle.BorderBottomWidth = 1
        Me.ItemPanel1.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.ItemPanel1.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanel1.BackgroundStyle.BorderLeftWidth = 1
        Me.ItemPanel1.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanel1.BackgroundStyle.BorderRightWidth = 1
        Me.ItemPanel1.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ItemPanel1.BackgroundStyle.BorderTopWidth = 1
        Me.ItemPanel1.BackgroundStyle.Class = ""
        Me.ItemPanel1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemPanel1.BackgroundStyle.PaddingBottom = 1
        Me.ItemPanel1.BackgroundStyle.PaddingLeft = 1
        Me.ItemPanel1.BackgroundStyle.PaddingRight = 1
        Me.ItemPanel1.BackgroundStyle.PaddingTop = 1
        Me.ItemPanel1.ContainerControlProcessDialogKey = True
        Me.ItemPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ItemPanel1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddProductBtn, Me.UpdatePricesButton, Me.DeleteProductBtn, Me.RefreshMaterialsButtonItem, Me.MultipliersButtonItem, Me.GridViewMenuButtonItem, Me.ExportMenuButtonItem, Me.ReportsButtonItem})
        Me.ItemPanel1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ItemPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ItemPanel1.Name = "ItemPanel1"
        Me.ItemPanel1.Size = New System.Drawing.Size(592, 26)
        Me.ItemPanel1.TabIndex = 1
        Me.ItemPanel1.Text = "ItemPanel1"
        '
        'AddProductBtn
        '
        Me.AddProductBtn.AutoExpandOnClick = True
        Me.AddProductBtn.BeginGroup = True
        Me.AddProductBtn.FontUnderline = True
        Me.AddProductBtn.Name = "AddProductBtn"
        Me.AddProductBtn.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddFromCatalogBtn, Me.AddOneTimeItemBtn})
        Me.AddProductBtn.Text = "Add Product"
        '
        'AddFromCatalogBtn
        '
        Me.AddFromCatalogBtn.Name = "AddFromCatalogBtn"
        Me.AddFromCatalogBtn.Text = "From Product Catalog"
        '
        'AddOneTimeItemBtn
        '
        Me.AddOneTimeItemBtn.BeginGroup = True
        Me.AddOneTimeItemBtn.Name = "AddOneTimeItemBtn"
        Me.AddOneTimeItemBtn.Text = "One Time Item"
        '
        'UpdatePricesButton
        '
        Me.UpdatePricesButton.AutoExpandOnClick = True
        Me.UpdatePricesButton.FontUnderline = True
        Me.UpdatePricesButton.Name = "UpdatePricesButton"
        Me.UpdatePricesButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.UpdateAllPricesBtn, Me.UpdateCurrentPriceBtn})
        Me.UpdatePricesButton.Text = "Update Prices"
        '
        'UpdateAllPricesBtn
        '
        Me.UpdateAllPricesBtn.Name = "UpdateAllPricesBtn"
        Me.UpdateAllPricesBtn.Text = "Update All Prices"
        '
        'UpdateCurrentPriceBtn
        '
        Me.UpdateCurrentPriceBtn.Name = "UpdateCurrentPriceBtn"
        Me.UpdateCurrentPriceBtn.Text = "Update Current Price"
        '
        'DeleteProductBtn
        '
        Me.DeleteProductBtn.FontUnderline = True
        Me.DeleteProductBtn.Name = "DeleteProductBtn"
        Me.DeleteProductBtn.Text = "Delete Product"
        '
        'RefreshMaterialsButtonItem
        '
        Me.RefreshMaterialsButtonItem.FontUnderline = True
        Me.RefreshMaterialsButtonItem.Name = "RefreshMaterialsButtonItem"
        Me.RefreshMaterialsButtonItem.Text = "Refresh Materials"
        '
        'MultipliersButtonItem
        '
        Me.MultipliersButtonItem.FontUnderline = True
        Me.MultipliersButtonItem.Name = "MultipliersButtonItem"
        Me.MultipliersButtonItem.Text = "Price Multipliers"
        '
        'GridViewMenuButtonItem
        '
        Me.GridViewMenuButtonItem.AutoExpandOnClick = True
        Me.GridViewMenuButtonItem.FontUnderline = True
        Me.GridViewMenuButtonItem.Name = "GridViewMenuButtonItem"
        Me.GridViewMenuButtonItem.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.GridViewButtonItem, Me.ImageViewButtonItem})
        Me.GridViewMenuButtonItem.Text = "View"
        '
        'GridViewButtonItem
        '
        Me.GridViewButtonItem.AutoCheckOnClick = True
        Me.GridViewButtonItem.Checked = True
        Me.GridViewButtonItem.FontUnderline = True
        Me.GridViewButtonItem.Name = "GridViewButtonItem"
        Me.GridViewButtonItem.OptionGroup = "Views"
        Me.GridViewButtonItem.Text = "Grid View"
        '
        'ImageViewButtonItem
        '
        Me.ImageViewButtonItem.AutoCheckOnClick = True
        Me.ImageViewButtonItem.FontUnderline = True
        Me.ImageViewButtonItem.Name = "ImageViewButtonItem"
        Me.ImageViewButtonItem.OptionGroup = "Views"
        Me.ImageViewButtonItem.Text = "Image View"
        '
        'ExportMenuButtonItem
        '
        Me.ExportMenuButtonItem.AutoExpandOnClick = True
        Me.ExportMenuButtonItem.FontUnderline = True
        Me.ExportMenuButtonItem.Name = "ExportMenuButtonItem"
        Me.ExportMenuButtonItem.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CopyToClipboardButtonItem, Me.ExportToExcelButtonItem})
        Me.ExportMenuButtonItem.Text = "Export"
        '
        'CopyToClipboardButtonItem
        '
        Me.CopyToClipboardButtonItem.FontUnderline = True
        Me.CopyToClipboardButtonItem.Name = "CopyToClipboardButtonItem"
        Me.CopyToClipboardButtonItem.OptionGroup = "Exports"
        Me.CopyToClipboardButtonItem.Text = "Copy to Clipboard"
        '
        'ExportToExcelButtonItem
        '
        Me.ExportToExcelButtonItem.FontUnderline = True
        Me.ExportToExcelButtonItem.Name = "ExportToExcelButtonItem"
        Me.ExportToExcelButtonItem.OptionGroup = "Exports"
        Me.ExportToExcelButtonItem.Text = "Export to Excel"
        '
        'ReportsButtonItem
        '
        Me.ReportsButtonItem.FontUnderline = True
        Me.ReportsButtonItem.Name = "ReportsButtonItem"
        Me.ReportsButtonItem.Text = "Reports"
        '
        'GridPanel
        '
        Me.GridPanel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GridPanel.Controls.Add(Me.ErrorsDataGridViewX)
        Me.GridPanel.Controls.Add(Me.ProgressBarPanel)
        Me.GridPanel.Controls.Add(Me.ProductsAsyncListView)
        Me.GridPanel.Controls.Add(Me.MaterialsGridView)
        Me.GridPanel.Location = New System.Drawing.Point(0, 27)
        Me.GridPanel.Name = "GridPanel"
        Me.GridPanel.Size = New System.Drawing.Size(592, 234)
        Me.GridPanel.TabIndex = 4
        '
        'ErrorsDataGridViewX
        '
        Me.ErrorsDataGridViewX.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ErrorsDataGridViewX.DefaultCellStyle = DataGridViewCellStyle6
        Me.ErrorsDataGridViewX.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.ErrorsDataGridViewX.Location = New System.Drawing.Point(3, 55)
        Me.ErrorsDataGridViewX.Name = "ErrorsDataGridViewX"
        Me.ErrorsDataGridViewX.Size = New System.Drawing.Size(145, 129)
        Me.ErrorsDataGridViewX.TabIndex = 4
        '
        'ProgressBarPanel
        '
        Me.ProgressBarPanel.BackColor = System.Drawing.Color.White
        Me.ProgressBarPanel.Controls.Add(Me.ProgressLabelX)
        Me.ProgressBarPanel.Controls.Add(Me.ProgressBarX)
        Me.ProgressBarPanel.Location = New System.Drawing.Point(235, 43)
        Me.ProgressBarPanel.Name = "ProgressBarPanel"
        Me.ProgressBarPanel.Size = New System.Drawing.Size(294, 126)
        Me.ProgressBarPanel.TabIndex = 3
        '
        'ProgressLabelX
        '
        Me.ProgressLabelX.AutoSize = True
        '
        '
        '
        Me.ProgressLabelX.BackgroundStyle.Class = ""
        Me.ProgressLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressLabelX.Location = New System.Drawing.Point(246, 78)
        Me.ProgressLabelX.Name = "ProgressLabelX"
        Me.ProgressLabelX.Size = New System.Drawing.Size(43, 15)
        Me.ProgressLabelX.TabIndex = 3
        Me.ProgressLabelX.Text = "LabelX1"
        '
        'ProgressBarX
        '
        '
        '
        '
        Me.ProgressBarX.BackgroundStyle.Class = ""
        Me.ProgressBarX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBarX.Location = New System.Drawing.Point(246, 102)
        Me.ProgressBarX.Name = "ProgressBarX"
        Me.ProgressBarX.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
        Me.ProgressBarX.Size = New System.Drawing.Size(258, 23)
        Me.ProgressBarX.TabIndex = 2
        Me.ProgressBarX.Text = "ProgressBarX"
        '
        'ProductsAsyncListView
        '
        Me.ProductsAsyncListView.Location = New System.Drawing.Point(128, 77)
        Me.ProductsAsyncListView.Name = "ProductsAsyncListView"
        Me.ProductsAsyncListView.NoPictureImage = Nothing
        Me.ProductsAsyncListView.Size = New System.Drawing.Size(415, 126)
        Me.ProductsAsyncListView.TabIndex = 2
        Me.ProductsAsyncListView.UseCompatibleStateImageBehavior = False
        '
        'DockContainerItem4
        '
        Me.DockContainerItem4.Control = Me.SelProdsPanelDockContainer
        Me.DockContainerItem4.Name = "DockContainerItem4"
        Me.DockContainerItem4.Text = "Selected Products"
        '
        'DockSite1
        '
        Me.DockSite1.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite1.Controls.Add(Me.Bar1)
        Me.DockSite1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite1.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.Bar1, 117, 282)}, DevComponents.DotNetBar.eOrientation.Horizontal)
        Me.DockSite1.Location = New System.Drawing.Point(0, 85)
        Me.DockSite1.Name = "DockSite1"
        Me.DockSite1.Size = New System.Drawing.Size(120, 282)
        Me.DockSite1.TabIndex = 0
        Me.DockSite1.TabStop = False
        '
        'Bar1
        '
        Me.Bar1.AccessibleDescription = "DotNetBar Bar (Bar1)"
        Me.Bar1.AccessibleName = "DotNetBar Bar"
        Me.Bar1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar1.AutoSyncBarCaption = True
        Me.Bar1.CanAutoHide = False
        Me.Bar1.CanCustomize = False
        Me.Bar1.CanUndock = False
        Me.Bar1.CloseSingleTab = True
        Me.Bar1.Controls.Add(Me.ProdGrpsPanelDockContainer)
        Me.Bar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar1.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Caption
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem1})
        Me.Bar1.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.Bar1.Location = New System.Drawing.Point(0, 0)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(117, 282)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabIndex = 0
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Product Groups"
        '
        'ProdGrpsPanelDockContainer
        '
        Me.ProdGrpsPanelDockContainer.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ProdGrpsPanelDockContainer.Controls.Add(Me.GroupsItemPanel)
        Me.ProdGrpsPanelDockContainer.Location = New System.Drawing.Point(3, 23)
        Me.ProdGrpsPanelDockContainer.Name = "ProdGrpsPanelDockContainer"
        Me.ProdGrpsPanelDockContainer.Size = New System.Drawing.Size(111, 256)
        Me.ProdGrpsPanelDockContainer.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ProdGrpsPanelDockContainer.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ProdGrpsPanelDockContainer.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ProdGrpsPanelDockContainer.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ProdGrpsPanelDockContainer.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ProdGrpsPanelDockContainer.Style.GradientAngle = 90
        Me.ProdGrpsPanelDockContainer.TabIndex = 0
        '
        'GroupsItemPanel
        '
        '
        '
        '
        Me.GroupsItemPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.GroupsItemPanel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupsItemPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.GroupsItemPanel.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.GroupsItemPanel.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupsItemPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.GroupsItemPanel.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupsItemPanel.BackgroundStyle.BorderRightWidth = 1
        Me.GroupsItemPanel.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupsItemPanel.BackgroundStyle.BorderTopWidth = 1
        Me.GroupsItemPanel.BackgroundStyle.Class = ""
        Me.GroupsItemPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupsItemPanel.BackgroundStyle.PaddingBottom = 1
        Me.GroupsItemPanel.BackgroundStyle.PaddingLeft = 1
        Me.GroupsItemPanel.BackgroundStyle.PaddingRight = 1
        Me.GroupsItemPanel.BackgroundStyle.PaddingTop = 1
        Me.GroupsItemPanel.ContainerControlProcessDialogKey = True
        Me.GroupsItemPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupsItemPanel.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.GroupsItemPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.GroupsItemPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupsItemPanel.Name = "GroupsItemPanel"
        Me.GroupsItemPanel.Size = New System.Drawing.Size(111, 256)
        Me.GroupsItemPanel.TabIndex = 0
        Me.GroupsItemPanel.Text = "ItemPanel2"
        '
        'DockContainerItem1
        '
        Me.DockContainerItem1.Control = Me.ProdGrpsPanelDockContainer
        Me.DockContainerItem1.Name = "DockContainerItem1"
        Me.DockContainerItem1.Text = "Product Groups"
        '
        'DockSite2
        '
        Me.DockSite2.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite2.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite2.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer()
        Me.DockSite2.Location = New System.Drawing.Point(718, 85)
        Me.DockSite2.Name = "DockSite2"
        Me.DockSite2.Size = New System.Drawing.Size(0, 282)
        Me.DockSite2.TabIndex = 1
        Me.DockSite2.TabStop = False
        '
        'DockSite8
        '
        Me.DockSite8.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite8.Location = New System.Drawing.Point(0, 511)
        Me.DockSite8.Name = "DockSite8"
        Me.DockSite8.Size = New System.Drawing.Size(718, 0)
        Me.DockSite8.TabIndex = 7
        Me.DockSite8.TabStop = False
        '
        'DockSite5
        '
        Me.DockSite5.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite5.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite5.Location = New System.Drawing.Point(0, 0)
        Me.DockSite5.Name = "DockSite5"
        Me.DockSite5.Size = New System.Drawing.Size(0, 511)
        Me.DockSite5.TabIndex = 4
        Me.DockSite5.TabStop = False
        '
        'DockSite6
        '
        Me.DockSite6.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite6.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite6.Location = New System.Drawing.Point(718, 0)
        Me.DockSite6.Name = "DockSite6"
        Me.DockSite6.Size = New System.Drawing.Size(0, 511)
        Me.DockSite6.TabIndex = 5
        Me.DockSite6.TabStop = False
        '
        'DockSite7
        '
        Me.DockSite7.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite7.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite7.Location = New System.Drawing.Point(0, 0)
        Me.DockSite7.Name = "DockSite7"
        Me.DockSite7.Size = New System.Drawing.Size(718, 0)
        Me.DockSite7.TabIndex = 6
        Me.DockSite7.TabStop = False
        '
        'DockSite3
        '
        Me.DockSite3.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite3.Controls.Add(Me.Bar3)
        Me.DockSite3.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite3.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.Bar3, 718, 82)}, DevComponents.DotNetBar.eOrientation.Vertical)
        Me.DockSite3.Location = New System.Drawing.Point(0, 0)
        Me.DockSite3.Name = "DockSite3"
        Me.DockSite3.Size = New System.Drawing.Size(718, 85)
        Me.DockSite3.TabIndex = 2
        Me.DockSite3.TabStop = False
        '
        'Bar3
        '
        Me.Bar3.AccessibleDescription = "DotNetBar Bar (Bar3)"
        Me.Bar3.AccessibleName = "DotNetBar Bar"
        Me.Bar3.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar3.AutoSyncBarCaption = True
        Me.Bar3.CloseSingleTab = True
        Me.Bar3.Controls.Add(Me.PanelDockContainer3)
        Me.Bar3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem3})
        Me.Bar3.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.Bar3.Location = New System.Drawing.Point(0, 0)
        Me.Bar3.Name = "Bar3"
        Me.Bar3.Size = New System.Drawing.Size(718, 82)
        Me.Bar3.Stretch = True
        Me.Bar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar3.TabIndex = 0
        Me.Bar3.TabStop = False
        Me.Bar3.Text = "DockContainerItem3"
        '
        'PanelDockContainer3
        '
        Me.PanelDockContainer3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelDockContainer3.Controls.Add(Me.Panel1)
        Me.PanelDockContainer3.Location = New System.Drawing.Point(3, 3)
        Me.PanelDockContainer3.Name = "PanelDockContainer3"
        Me.PanelDockContainer3.Size = New System.Drawing.Size(712, 76)
        Me.PanelDockContainer3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelDockContainer3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelDockContainer3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelDockContainer3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelDockContainer3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelDockContainer3.Style.GradientAngle = 90
        Me.PanelDockContainer3.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.PricingTextLabel)
        Me.Panel1.Controls.Add(Me.OEMLogo)
        Me.Panel1.Controls.Add(Me.CustomersTextBox)
        Me.Panel1.Controls.Add(Me.LabelCustomerVal)
        Me.Panel1.Controls.Add(Me.LabelCustomer)
        Me.Panel1.Controls.Add(Me.lblName)
        Me.Panel1.Controls.Add(Me.lblProject)
        Me.Panel1.Controls.Add(Me.lblTotalPrice)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.lblNameVal)
        Me.Panel1.Controls.Add(Me.lblProjectVal)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(712, 76)
        Me.Panel1.TabIndex = 0
        '
        'PricingTextLabel
        '
        Me.PricingTextLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PricingTextLabel.AutoSize = True
        '
        '
        '
        Me.PricingTextLabel.BackgroundStyle.Class = ""
        Me.PricingTextLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PricingTextLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PricingTextLabel.Location = New System.Drawing.Point(509, 31)
        Me.PricingTextLabel.Name = "PricingTextLabel"
        Me.PricingTextLabel.Size = New System.Drawing.Size(55, 13)
        Me.PricingTextLabel.TabIndex = 12
        Me.PricingTextLabel.Text = "Pricing Label"
        '
        'OEMLogo
        '
        Me.OEMLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OEMLogo.Location = New System.Drawing.Point(403, 11)
        Me.OEMLogo.Name = "OEMLogo"
        Me.OEMLogo.Size = New System.Drawing.Size(100, 50)
        Me.OEMLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.OEMLogo.TabIndex = 11
        Me.OEMLogo.TabStop = False
        Me.OEMLogo.Visible = False
        '
        'CustomersTextBox
        '
        Me.CustomersTextBox.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.CustomersTextBox.Border.Class = "TextBoxBorder"
        Me.CustomersTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CustomersTextBox.ButtonCustom.Visible = True
        Me.CustomersTextBox.Location = New System.Drawing.Point(88, 53)
        Me.CustomersTextBox.Name = "CustomersTextBox"
        Me.CustomersTextBox.ReadOnly = True
        Me.CustomersTextBox.Size = New System.Drawing.Size(251, 20)
        Me.CustomersTextBox.TabIndex = 10
        Me.CustomersTextBox.WatermarkText = "<None Selected>"
        '
        'LabelCustomerVal
        '
        Me.LabelCustomerVal.AutoSize = True
        Me.LabelCustomerVal.BackColor = System.Drawing.Color.Cyan
        Me.LabelCustomerVal.Location = New System.Drawing.Point(91, 56)
        Me.LabelCustomerVal.Name = "LabelCustomerVal"
        Me.LabelCustomerVal.Size = New System.Drawing.Size(0, 13)
        Me.LabelCustomerVal.TabIndex = 8
        '
        'LabelCustomer
        '
        Me.LabelCustomer.AutoSize = True
        Me.LabelCustomer.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.LabelCustomer.Location = New System.Drawing.Point(18, 54)
        Me.LabelCustomer.Name = "LabelCustomer"
        Me.LabelCustomer.Size = New System.Drawing.Size(64, 15)
        Me.LabelCustomer.TabIndex = 6
        Me.LabelCustomer.Text = "Customer:"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.lblName.Location = New System.Drawing.Point(18, 33)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(43, 15)
        Me.lblName.TabIndex = 5
        Me.lblName.Text = "Name:"
        '
        'lblProject
        '
        Me.lblProject.AutoSize = True
        Me.lblProject.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.lblProject.Location = New System.Drawing.Point(18, 11)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New System.Drawing.Size(50, 15)
        Me.lblProject.TabIndex = 4
        Me.lblProject.Text = "Project:"
        '
        'lblTotalPrice
        '
        Me.lblTotalPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPrice.AutoSize = True
        '
        '
        '
        Me.lblTotalPrice.BackgroundStyle.Class = ""
        Me.lblTotalPrice.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblTotalPrice.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPrice.Location = New System.Drawing.Point(509, 11)
        Me.lblTotalPrice.Name = "lblTotalPrice"
        Me.lblTotalPrice.Size = New System.Drawing.Size(94, 22)
        Me.lblTotalPrice.TabIndex = 3
        Me.lblTotalPrice.Text = "Total Price:"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker1.Location = New System.Drawing.Point(509, 49)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker1.TabIndex = 2
        '
        'lblNameVal
        '
        Me.lblNameVal.AutoSize = True
        Me.lblNameVal.Location = New System.Drawing.Point(88, 33)
        Me.lblNameVal.Name = "lblNameVal"
        Me.lblNameVal.Size = New System.Drawing.Size(0, 13)
        Me.lblNameVal.TabIndex = 1
        '
        'lblProjectVal
        '
        Me.lblProjectVal.AutoSize = True
        Me.lblProjectVal.Location = New System.Drawing.Point(88, 11)
        Me.lblProjectVal.Name = "lblProjectVal"
        Me.lblProjectVal.Size = New System.Drawing.Size(0, 13)
        Me.lblProjectVal.TabIndex = 0
        '
        'DockContainerItem3
        '
        Me.DockContainerItem3.Control = Me.PanelDockContainer3
        Me.DockContainerItem3.Name = "DockContainerItem3"
        Me.DockContainerItem3.Text = "DockContainerItem3"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.IgnoreFormActiveState = True
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'SuperToolTipDelayTimer
        '
        Me.SuperToolTipDelayTimer.Interval = 1000
        '
        'MaterialsListStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DockSite9)
        Me.Controls.Add(Me.DockSite1)
        Me.Controls.Add(Me.DockSite2)
        Me.Controls.Add(Me.DockSite3)
        Me.Controls.Add(Me.DockSite4)
        Me.Controls.Add(Me.DockSite5)
        Me.Controls.Add(Me.DockSite6)
        Me.Controls.Add(Me.DockSite7)
        Me.Controls.Add(Me.DockSite8)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "Materials/Materials_Lists.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "MaterialsListStep"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(718, 511)
        CType(Me.MaterialsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockSite4.ResumeLayout(False)
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar2.ResumeLayout(False)
        Me.ProdDetailsPanelDockContainer.ResumeLayout(False)
        Me.CompInfoPanelparent.ResumeLayout(False)
        Me.CompInfoPanel.ResumeLayout(False)
        Me.CompInfoPanel.PerformLayout()
        Me.DockSite9.ResumeLayout(False)
        CType(Me.Bar4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar4.ResumeLayout(False)
        Me.SelProdsPanelDockContainer.ResumeLayout(False)
        Me.GridPanel.ResumeLayout(False)
        CType(Me.ErrorsDataGridViewX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProgressBarPanel.ResumeLayout(False)
        Me.ProgressBarPanel.PerformLayout()
        Me.DockSite1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar1.ResumeLayout(False)
        Me.ProdGrpsPanelDockContainer.ResumeLayout(False)
        Me.DockSite3.ResumeLayout(False)
        CType(Me.Bar3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar3.ResumeLayout(False)
        Me.PanelDockContainer3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.OEMLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
