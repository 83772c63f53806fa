Partial Class LoopCADMainMenu
    Inherits CAD.Application.MainMenuView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoopCADMainMenu))
        Me.programOptionsHeading = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.newHeading = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.LicenseItemPanel = New DevComponents.DotNetBar.PanelEx()
        Me.PanelSubsctiption = New DevComponents.DotNetBar.PanelEx()
        Me.lblDaysText = New DevComponents.DotNetBar.LabelX()
        Me.lblDaysRemaining = New DevComponents.DotNetBar.LabelX()
        Me.lblRemainingText = New DevComponents.DotNetBar.LabelX()
        Me.btnSubRenew = New DevComponents.DotNetBar.ButtonX()
        Me.PictureSubWarning = New System.Windows.Forms.PictureBox()
        Me.lblSubStatus = New DevComponents.DotNetBar.LabelX()
        Me.PictureProgramStatus = New System.Windows.Forms.PictureBox()
        Me.lblProgramStatus = New DevComponents.DotNetBar.LabelX()
        Me.lblProgramStatusInfo = New DevComponents.DotNetBar.LabelX()
        Me.PanelCheckUpdates = New DevComponents.DotNetBar.PanelEx()
        Me.btnCheckUpdates = New DevComponents.DotNetBar.ButtonX()
        Me.pictureCheckUpdates = New System.Windows.Forms.PictureBox()
        Me.lblUpdateAvailableText = New DevComponents.DotNetBar.LabelX()
        Me.PictureUpdateWarning = New System.Windows.Forms.PictureBox()
        Me.btnUpdateDownload = New DevComponents.DotNetBar.ButtonX()
        Me.PanelUpdateAvailable = New DevComponents.DotNetBar.PanelEx()
        Me.lblSendErrorReport = New DevComponents.DotNetBar.LabelX()
        Me.PanelUpdateAvailableShadow = New DevComponents.DotNetBar.PanelEx()
        Me.PanelUpdatesShadow = New DevComponents.DotNetBar.PanelEx()
        Me.PanelProgramStatusShadow = New DevComponents.DotNetBar.PanelEx()
        Me.programOptionsShadow = New DevComponents.DotNetBar.PanelEx()
        Me.newsHeadingShadow = New DevComponents.DotNetBar.PanelEx()
        Me.newsItemPanelShadow = New DevComponents.DotNetBar.PanelEx()
        Me.NewsItemPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.CheckUpdatesBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.GetNewsItemsBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.PanelUpToDate = New DevComponents.DotNetBar.PanelEx()
        Me.lblUpToDate = New DevComponents.DotNetBar.LabelX()
        Me.PanelUpToDateShadow = New DevComponents.DotNetBar.PanelEx()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LeftHeaderPicture = New System.Windows.Forms.PictureBox()
        Me.RightHeaderPicture = New System.Windows.Forms.PictureBox()
        Me.calculationHeading = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.HeatlossMethodsPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.calculationHeadingShadow = New DevComponents.DotNetBar.PanelEx()
        Me.PanelMoreNews = New DevComponents.DotNetBar.PanelEx()
        Me.LabelMoreNews = New DevComponents.DotNetBar.LabelX()
        Me.PanelMoreNewsShadow = New DevComponents.DotNetBar.PanelEx()
        Me.NewsPanel = New System.Windows.Forms.Panel()
        Me.PanelColumn3 = New System.Windows.Forms.Panel()
        Me.CalculationMethodsPanel = New System.Windows.Forms.Panel()
        Me.CalculationMethodMoreNewShadow = New DevComponents.DotNetBar.PanelEx()
        Me.CalculationMethodMoreNewsContent = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.PanelCheckForUpdates = New System.Windows.Forms.Panel()
        Me.PanelProgramStatus = New System.Windows.Forms.Panel()
        Me.PanelColumn2 = New System.Windows.Forms.Panel()
        Me.TimerPricingBlink = New System.Windows.Forms.Timer(Me.components)
        Me.PricingPanel = New Belderio.CAD.Application.MainMenuPricingUpdateControl()
        Me.RecentDocumentShadow.SuspendLayout()
        Me.RecentShadow.SuspendLayout()
        Me.ActionItemPanelShadow.SuspendLayout()
        Me.CenteringPanel.SuspendLayout()
        Me.MoreRecentProjectsShadowPanel.SuspendLayout()
        Me.programOptionsHeading.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.newHeading.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LicenseItemPanel.SuspendLayout()
        Me.PanelSubsctiption.SuspendLayout()
        CType(Me.PictureSubWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureProgramStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCheckUpdates.SuspendLayout()
        CType(Me.pictureCheckUpdates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureUpdateWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUpdateAvailable.SuspendLayout()
        Me.PanelUpdateAvailableShadow.SuspendLayout()
        Me.PanelUpdatesShadow.SuspendLayout()
        Me.PanelProgramStatusShadow.SuspendLayout()
        Me.programOptionsShadow.SuspendLayout()
        Me.newsHeadingShadow.SuspendLayout()
        Me.newsItemPanelShadow.SuspendLayout()
        Me.PanelUpToDate.SuspendLayout()
        Me.PanelUpToDateShadow.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.LeftHeaderPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightHeaderPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.calculationHeading.SuspendLayout()
        Me.calculationHeadingShadow.SuspendLayout()
        Me.PanelMoreNews.SuspendLayout()
        Me.PanelMoreNewsShadow.SuspendLayout()
        Me.NewsPanel.SuspendLayout()
        Me.PanelColumn3.SuspendLayout()
        Me.CalculationMethodsPanel.SuspendLayout()
        Me.CalculationMethodMoreNewShadow.SuspendLayout()
        Me.CalculationMethodMoreNewsContent.SuspendLayout()
        Me.PanelCheckForUpdates.SuspendLayout()
        Me.PanelProgramStatus.SuspendLayout()
        Me.PanelColumn2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ActionsItemPanel
        '
        Me.ActionsItemPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.ActionsItemPanel.BackgroundStyle.BackColor2 = System.Drawing.Color.White
        Me.ActionsItemPanel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.None
        Me.ActionsItemPanel.BackgroundStyle.BorderBottomColor = System.Drawing.Color.White
        Me.ActionsItemPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.ActionsItemPanel.BackgroundStyle.BorderColor = System.Drawing.Color.White
        Me.ActionsItemPanel.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.None
        Me.ActionsItemPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.ActionsItemPanel.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.None
        Me.ActionsItemPanel.BackgroundStyle.BorderRightWidth = 1
        Me.ActionsItemPanel.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.None
        Me.ActionsItemPanel.BackgroundStyle.BorderTopWidth = 1
        Me.ActionsItemPanel.BackgroundStyle.Class = ""
        Me.ActionsItemPanel.BackgroundStyle.CornerDiameter = 3
        Me.ActionsItemPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        '
        'RecentDocumentPanel
        '
        Me.RecentDocumentPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.RecentDocumentPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.RecentDocumentPanel.BackgroundStyle.BorderColor = System.Drawing.Color.White
        Me.RecentDocumentPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.RecentDocumentPanel.BackgroundStyle.BorderRightWidth = 1
        Me.RecentDocumentPanel.BackgroundStyle.BorderTopWidth = 1
        Me.RecentDocumentPanel.BackgroundStyle.Class = ""
        Me.RecentDocumentPanel.BackgroundStyle.CornerDiameter = 3
        Me.RecentDocumentPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.RecentDocumentPanel.BackgroundStyle.PaddingBottom = 10
        Me.RecentDocumentPanel.BackgroundStyle.PaddingLeft = 1
        Me.RecentDocumentPanel.BackgroundStyle.PaddingRight = 1
        Me.RecentDocumentPanel.BackgroundStyle.PaddingTop = 10
        '
        'RecentPanel
        '
        Me.RecentPanel.Style.BackColor1.Color = System.Drawing.Color.White
        Me.RecentPanel.Style.BackColor2.Color = System.Drawing.Color.White
        Me.RecentPanel.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.RecentPanel.Style.BorderColor.Color = System.Drawing.Color.White
        Me.RecentPanel.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.RecentPanel.Style.CornerDiameter = 3
        Me.RecentPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.RecentPanel.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecentPanel.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.RecentPanel.Style.MarginLeft = 25
        '
        'RecentDocumentShadow
        '
        Me.RecentDocumentShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.RecentDocumentShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.RecentDocumentShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.RecentDocumentShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.RecentDocumentShadow.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.RecentDocumentShadow.Style.CornerDiameter = 3
        Me.RecentDocumentShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.RecentDocumentShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecentDocumentShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.RecentDocumentShadow.Style.MarginLeft = 25
        '
        'RecentShadow
        '
        Me.RecentShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.RecentShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.RecentShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.RecentShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.RecentShadow.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.RecentShadow.Style.CornerDiameter = 3
        Me.RecentShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.RecentShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecentShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.RecentShadow.Style.MarginLeft = 25
        '
        'ActionItemPanelShadow
        '
        Me.ActionItemPanelShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.ActionItemPanelShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.ActionItemPanelShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.ActionItemPanelShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.ActionItemPanelShadow.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.ActionItemPanelShadow.Style.CornerDiameter = 3
        Me.ActionItemPanelShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.ActionItemPanelShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionItemPanelShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.ActionItemPanelShadow.Style.MarginLeft = 25
        '
        'CenteringPanel
        '
        Me.CenteringPanel.Controls.Add(Me.PanelColumn2)
        Me.CenteringPanel.Controls.Add(Me.PanelColumn3)
        Me.CenteringPanel.Size = New System.Drawing.Size(1489, 634)
        '
        '
        '
        Me.CenteringPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CenteringPanel.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.CenteringPanel.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.CenteringPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.CenteringPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.CenteringPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.CenteringPanel.Style.GradientAngle = 90
        Me.CenteringPanel.Controls.SetChildIndex(Me.PanelColumn3, 0)
        Me.CenteringPanel.Controls.SetChildIndex(Me.PanelColumn2, 0)
        Me.CenteringPanel.Controls.SetChildIndex(Me.PanelColumn1, 0)
        '
        'MoreRecentProjectsPanel
        '
        Me.MoreRecentProjectsPanel.Style.BackColor1.Color = System.Drawing.Color.White
        Me.MoreRecentProjectsPanel.Style.BackColor2.Color = System.Drawing.Color.White
        Me.MoreRecentProjectsPanel.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.MoreRecentProjectsPanel.Style.BorderColor.Color = System.Drawing.Color.White
        Me.MoreRecentProjectsPanel.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.MoreRecentProjectsPanel.Style.CornerDiameter = 3
        Me.MoreRecentProjectsPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.MoreRecentProjectsPanel.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MoreRecentProjectsPanel.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.MoreRecentProjectsPanel.Style.MarginLeft = 25
        '
        'MoreRecentProjectsShadowPanel
        '
        Me.MoreRecentProjectsShadowPanel.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.MoreRecentProjectsShadowPanel.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.MoreRecentProjectsShadowPanel.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.MoreRecentProjectsShadowPanel.Style.BorderColor.Color = System.Drawing.Color.White
        Me.MoreRecentProjectsShadowPanel.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.MoreRecentProjectsShadowPanel.Style.CornerDiameter = 3
        Me.MoreRecentProjectsShadowPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.MoreRecentProjectsShadowPanel.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MoreRecentProjectsShadowPanel.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.MoreRecentProjectsShadowPanel.Style.MarginLeft = 25
        '
        'programOptionsHeading
        '
        Me.programOptionsHeading.CanvasColor = System.Drawing.SystemColors.Control
        Me.programOptionsHeading.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.programOptionsHeading.Controls.Add(Me.PictureBox1)
        Me.programOptionsHeading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.programOptionsHeading.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.programOptionsHeading.Location = New System.Drawing.Point(0, 0)
        Me.programOptionsHeading.Name = "programOptionsHeading"
        Me.programOptionsHeading.Size = New System.Drawing.Size(362, 43)
        '
        '
        '
        Me.programOptionsHeading.Style.BackColor1.Color = System.Drawing.Color.White
        Me.programOptionsHeading.Style.BackColor2.Color = System.Drawing.Color.White
        Me.programOptionsHeading.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.programOptionsHeading.Style.BorderColor.Color = System.Drawing.Color.White
        Me.programOptionsHeading.Style.CornerDiameter = 3
        Me.programOptionsHeading.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.programOptionsHeading.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.programOptionsHeading.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.programOptionsHeading.Style.MarginLeft = 60
        Me.programOptionsHeading.TabIndex = 37
        Me.programOptionsHeading.Text = "PROGRAM STATUS"
        Me.programOptionsHeading.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(17, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'newHeading
        '
        Me.newHeading.CanvasColor = System.Drawing.SystemColors.Control
        Me.newHeading.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.newHeading.Controls.Add(Me.PictureBox3)
        Me.newHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.newHeading.Location = New System.Drawing.Point(1, 1)
        Me.newHeading.Margin = New System.Windows.Forms.Padding(0)
        Me.newHeading.Name = "newHeading"
        Me.newHeading.Size = New System.Drawing.Size(377, 44)
        '
        '
        '
        Me.newHeading.Style.BackColor1.Color = System.Drawing.Color.White
        Me.newHeading.Style.BackColor2.Color = System.Drawing.Color.White
        Me.newHeading.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.newHeading.Style.BorderColor.Color = System.Drawing.Color.White
        Me.newHeading.Style.CornerDiameter = 3
        Me.newHeading.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.newHeading.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.newHeading.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.newHeading.Style.MarginLeft = 60
        Me.newHeading.TabIndex = 40
        Me.newHeading.Text = "NEWS"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(17, 7)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.TabIndex = 2
        Me.PictureBox3.TabStop = False
        '
        'LicenseItemPanel
        '
        Me.LicenseItemPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.LicenseItemPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LicenseItemPanel.Controls.Add(Me.PanelSubsctiption)
        Me.LicenseItemPanel.Controls.Add(Me.PictureProgramStatus)
        Me.LicenseItemPanel.Controls.Add(Me.lblProgramStatus)
        Me.LicenseItemPanel.Controls.Add(Me.lblProgramStatusInfo)
        Me.LicenseItemPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LicenseItemPanel.Location = New System.Drawing.Point(0, 0)
        Me.LicenseItemPanel.Name = "LicenseItemPanel"
        Me.LicenseItemPanel.ShowFocusRectangle = True
        Me.LicenseItemPanel.Size = New System.Drawing.Size(362, 240)
        '
        '
        '
        Me.LicenseItemPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.LicenseItemPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.LicenseItemPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.LicenseItemPanel.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.LicenseItemPanel.Style.BorderColor.Color = System.Drawing.Color.White
        Me.LicenseItemPanel.Style.CornerDiameter = 3
        Me.LicenseItemPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.LicenseItemPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.LicenseItemPanel.Style.GradientAngle = 90
        Me.LicenseItemPanel.TabIndex = 29
        Me.LicenseItemPanel.Visible = False
        '
        'PanelSubsctiption
        '
        Me.PanelSubsctiption.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelSubsctiption.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelSubsctiption.Controls.Add(Me.lblDaysText)
        Me.PanelSubsctiption.Controls.Add(Me.lblDaysRemaining)
        Me.PanelSubsctiption.Controls.Add(Me.lblRemainingText)
        Me.PanelSubsctiption.Controls.Add(Me.btnSubRenew)
        Me.PanelSubsctiption.Controls.Add(Me.PictureSubWarning)
        Me.PanelSubsctiption.Controls.Add(Me.lblSubStatus)
        Me.PanelSubsctiption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSubsctiption.Location = New System.Drawing.Point(0, 149)
        Me.PanelSubsctiption.Name = "PanelSubsctiption"
        Me.PanelSubsctiption.ShowFocusRectangle = True
        Me.PanelSubsctiption.Size = New System.Drawing.Size(362, 91)
        '
        '
        '
        Me.PanelSubsctiption.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelSubsctiption.Style.BackColor1.Color = System.Drawing.Color.Silver
        Me.PanelSubsctiption.Style.BackColor2.Color = System.Drawing.Color.Silver
        Me.PanelSubsctiption.Style.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.Tile
        Me.PanelSubsctiption.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelSubsctiption.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelSubsctiption.Style.CornerDiameter = 3
        Me.PanelSubsctiption.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelSubsctiption.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.PanelSubsctiption.Style.GradientAngle = 90
        '
        '
        '
        Me.PanelSubsctiption.StyleMouseDown.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelSubsctiption.StyleMouseDown.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelSubsctiption.StyleMouseDown.BorderColor.Color = System.Drawing.Color.White
        Me.PanelSubsctiption.StyleMouseDown.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.PanelSubsctiption.StyleMouseDown.CornerDiameter = 3
        Me.PanelSubsctiption.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelSubsctiption.StyleMouseDown.ForeColor.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        '
        '
        Me.PanelSubsctiption.StyleMouseOver.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelSubsctiption.StyleMouseOver.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelSubsctiption.StyleMouseOver.BorderColor.Color = System.Drawing.Color.White
        Me.PanelSubsctiption.StyleMouseOver.CornerDiameter = 3
        Me.PanelSubsctiption.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelSubsctiption.StyleMouseOver.ForeColor.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PanelSubsctiption.TabIndex = 30
        '
        'lblDaysText
        '
        '
        '
        '
        Me.lblDaysText.BackgroundStyle.Class = ""
        Me.lblDaysText.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblDaysText.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysText.ForeColor = System.Drawing.Color.White
        Me.lblDaysText.Location = New System.Drawing.Point(283, 19)
        Me.lblDaysText.Name = "lblDaysText"
        Me.lblDaysText.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblDaysText.Size = New System.Drawing.Size(55, 32)
        Me.lblDaysText.TabIndex = 3
        Me.lblDaysText.Text = "Days"
        '
        'lblDaysRemaining
        '
        '
        '
        '
        Me.lblDaysRemaining.BackgroundStyle.Class = ""
        Me.lblDaysRemaining.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblDaysRemaining.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysRemaining.ForeColor = System.Drawing.Color.White
        Me.lblDaysRemaining.Location = New System.Drawing.Point(207, 7)
        Me.lblDaysRemaining.Name = "lblDaysRemaining"
        Me.lblDaysRemaining.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblDaysRemaining.Size = New System.Drawing.Size(74, 48)
        Me.lblDaysRemaining.TabIndex = 1
        Me.lblDaysRemaining.Text = "999"
        '
        'lblRemainingText
        '
        '
        '
        '
        Me.lblRemainingText.BackgroundStyle.Class = ""
        Me.lblRemainingText.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblRemainingText.Font = New System.Drawing.Font("Segoe UI", 12.25!)
        Me.lblRemainingText.ForeColor = System.Drawing.Color.White
        Me.lblRemainingText.Location = New System.Drawing.Point(205, 43)
        Me.lblRemainingText.Name = "lblRemainingText"
        Me.lblRemainingText.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblRemainingText.Size = New System.Drawing.Size(132, 33)
        Me.lblRemainingText.TabIndex = 2
        Me.lblRemainingText.Text = "Remaining"
        '
        'btnSubRenew
        '
        Me.btnSubRenew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSubRenew.BackColor = System.Drawing.Color.Transparent
        Me.btnSubRenew.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSubRenew.FocusCuesEnabled = False
        Me.btnSubRenew.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubRenew.Location = New System.Drawing.Point(57, 46)
        Me.btnSubRenew.Name = "btnSubRenew"
        Me.btnSubRenew.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(4)
        Me.btnSubRenew.Size = New System.Drawing.Size(121, 29)
        Me.btnSubRenew.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btnSubRenew.TabIndex = 4
        Me.btnSubRenew.Text = "RENEW"
        '
        'PictureSubWarning
        '
        Me.PictureSubWarning.Image = CType(resources.GetObject("PictureSubWarning.Image"), System.Drawing.Image)
        Me.PictureSubWarning.Location = New System.Drawing.Point(337, 5)
        Me.PictureSubWarning.Name = "PictureSubWarning"
        Me.PictureSubWarning.Size = New System.Drawing.Size(22, 22)
        Me.PictureSubWarning.TabIndex = 1
        Me.PictureSubWarning.TabStop = False
        Me.PictureSubWarning.Visible = False
        '
        'lblSubStatus
        '
        '
        '
        '
        Me.lblSubStatus.BackgroundStyle.BackColorGradientType = DevComponents.DotNetBar.eGradientType.Radial
        Me.lblSubStatus.BackgroundStyle.Class = ""
        Me.lblSubStatus.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSubStatus.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubStatus.ForeColor = System.Drawing.Color.White
        Me.lblSubStatus.Location = New System.Drawing.Point(22, 12)
        Me.lblSubStatus.Name = "lblSubStatus"
        Me.lblSubStatus.Size = New System.Drawing.Size(191, 32)
        Me.lblSubStatus.TabIndex = 0
        Me.lblSubStatus.Text = "Subscription Expired"
        Me.lblSubStatus.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'PictureProgramStatus
        '
        Me.PictureProgramStatus.BackColor = System.Drawing.Color.Transparent
        Me.PictureProgramStatus.Image = My.Resources.Resources.RedCrossNew
        Me.PictureProgramStatus.Location = New System.Drawing.Point(296, 15)
        Me.PictureProgramStatus.Name = "PictureProgramStatus"
        Me.PictureProgramStatus.Size = New System.Drawing.Size(45, 45)
        Me.PictureProgramStatus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureProgramStatus.TabIndex = 2
        Me.PictureProgramStatus.TabStop = False
        '
        'lblProgramStatus
        '
        '
        '
        '
        Me.lblProgramStatus.BackgroundStyle.Class = ""
        Me.lblProgramStatus.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblProgramStatus.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramStatus.ForeColor = System.Drawing.Color.Black
        Me.lblProgramStatus.Location = New System.Drawing.Point(33, 10)
        Me.lblProgramStatus.Name = "lblProgramStatus"
        Me.lblProgramStatus.Size = New System.Drawing.Size(248, 32)
        Me.lblProgramStatus.TabIndex = 31
        Me.lblProgramStatus.Text = "Trial Expired"
        '
        'lblProgramStatusInfo
        '
        '
        '
        '
        Me.lblProgramStatusInfo.BackgroundStyle.Class = ""
        Me.lblProgramStatusInfo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblProgramStatusInfo.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblProgramStatusInfo.ForeColor = System.Drawing.Color.Black
        Me.lblProgramStatusInfo.Location = New System.Drawing.Point(33, 41)
        Me.lblProgramStatusInfo.Name = "lblProgramStatusInfo"
        Me.lblProgramStatusInfo.Size = New System.Drawing.Size(304, 102)
        Me.lblProgramStatusInfo.TabIndex = 32
        Me.lblProgramStatusInfo.Text = resources.GetString("lblProgramStatusInfo.Text")
        Me.lblProgramStatusInfo.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'PanelCheckUpdates
        '
        Me.PanelCheckUpdates.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelCheckUpdates.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelCheckUpdates.Controls.Add(Me.btnCheckUpdates)
        Me.PanelCheckUpdates.Controls.Add(Me.pictureCheckUpdates)
        Me.PanelCheckUpdates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCheckUpdates.Location = New System.Drawing.Point(0, 0)
        Me.PanelCheckUpdates.Name = "PanelCheckUpdates"
        Me.PanelCheckUpdates.Size = New System.Drawing.Size(362, 43)
        '
        '
        '
        Me.PanelCheckUpdates.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelCheckUpdates.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelCheckUpdates.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelCheckUpdates.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelCheckUpdates.Style.CornerDiameter = 3
        Me.PanelCheckUpdates.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelCheckUpdates.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelCheckUpdates.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.PanelCheckUpdates.Style.MarginLeft = 60
        Me.PanelCheckUpdates.TabIndex = 38
        Me.PanelCheckUpdates.Text = "CHECK FOR UPDATES"
        '
        'btnCheckUpdates
        '
        Me.btnCheckUpdates.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCheckUpdates.BackColor = System.Drawing.Color.Transparent
        Me.btnCheckUpdates.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnCheckUpdates.FocusCuesEnabled = False
        Me.btnCheckUpdates.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCheckUpdates.Location = New System.Drawing.Point(233, 9)
        Me.btnCheckUpdates.Name = "btnCheckUpdates"
        Me.btnCheckUpdates.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(4)
        Me.btnCheckUpdates.Size = New System.Drawing.Size(121, 29)
        Me.btnCheckUpdates.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btnCheckUpdates.TabIndex = 5
        Me.btnCheckUpdates.Text = "CHECK NOW"
        '
        'pictureCheckUpdates
        '
        Me.pictureCheckUpdates.Image = My.Resources.Resources.star
        Me.pictureCheckUpdates.Location = New System.Drawing.Point(17, 7)
        Me.pictureCheckUpdates.Name = "pictureCheckUpdates"
        Me.pictureCheckUpdates.Size = New System.Drawing.Size(32, 32)
        Me.pictureCheckUpdates.TabIndex = 0
        Me.pictureCheckUpdates.TabStop = False
        '
        'lblUpdateAvailableText
        '
        '
        '
        '
        Me.lblUpdateAvailableText.BackgroundStyle.Class = ""
        Me.lblUpdateAvailableText.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblUpdateAvailableText.Font = New System.Drawing.Font("Segoe UI", 10.25!)
        Me.lblUpdateAvailableText.ForeColor = System.Drawing.Color.White
        Me.lblUpdateAvailableText.Location = New System.Drawing.Point(33, 18)
        Me.lblUpdateAvailableText.Name = "lblUpdateAvailableText"
        Me.lblUpdateAvailableText.Size = New System.Drawing.Size(235, 69)
        Me.lblUpdateAvailableText.TabIndex = 32
        Me.lblUpdateAvailableText.Text = "A new version of LoopCAD is available (version 15.0.01.195). Click the button bel" & _
    "ow to download this update now."
        Me.lblUpdateAvailableText.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblUpdateAvailableText.WordWrap = True
        '
        'PictureUpdateWarning
        '
        Me.PictureUpdateWarning.BackColor = System.Drawing.Color.Transparent
        Me.PictureUpdateWarning.Image = My.Resources.Resources.WarningNew
        Me.PictureUpdateWarning.Location = New System.Drawing.Point(276, 18)
        Me.PictureUpdateWarning.Name = "PictureUpdateWarning"
        Me.PictureUpdateWarning.Size = New System.Drawing.Size(65, 65)
        Me.PictureUpdateWarning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureUpdateWarning.TabIndex = 2
        Me.PictureUpdateWarning.TabStop = False
        '
        'btnUpdateDownload
        '
        Me.btnUpdateDownload.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnUpdateDownload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdateDownload.BackColor = System.Drawing.Color.Transparent
        Me.btnUpdateDownload.ColorTable = DevComponents.DotNetBar.eButtonColor.LightOrangeWithBackground
        Me.btnUpdateDownload.FocusCuesEnabled = False
        Me.btnUpdateDownload.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdateDownload.ImageTextSpacing = 7
        Me.btnUpdateDownload.Location = New System.Drawing.Point(57, 86)
        Me.btnUpdateDownload.Name = "btnUpdateDownload"
        Me.btnUpdateDownload.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(4)
        Me.btnUpdateDownload.Size = New System.Drawing.Size(165, 28)
        Me.btnUpdateDownload.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btnUpdateDownload.TabIndex = 33
        Me.btnUpdateDownload.Text = "DOWNLOAD NOW"
        '
        'PanelUpdateAvailable
        '
        Me.PanelUpdateAvailable.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelUpdateAvailable.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelUpdateAvailable.Controls.Add(Me.lblSendErrorReport)
        Me.PanelUpdateAvailable.Controls.Add(Me.btnUpdateDownload)
        Me.PanelUpdateAvailable.Controls.Add(Me.PictureUpdateWarning)
        Me.PanelUpdateAvailable.Controls.Add(Me.lblUpdateAvailableText)
        Me.PanelUpdateAvailable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUpdateAvailable.Location = New System.Drawing.Point(0, 0)
        Me.PanelUpdateAvailable.Name = "PanelUpdateAvailable"
        Me.PanelUpdateAvailable.ShowFocusRectangle = True
        Me.PanelUpdateAvailable.Size = New System.Drawing.Size(362, 114)
        '
        '
        '
        Me.PanelUpdateAvailable.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelUpdateAvailable.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelUpdateAvailable.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelUpdateAvailable.Style.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.Tile
        Me.PanelUpdateAvailable.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelUpdateAvailable.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelUpdateAvailable.Style.CornerDiameter = 3
        Me.PanelUpdateAvailable.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelUpdateAvailable.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelUpdateAvailable.Style.GradientAngle = 90
        Me.PanelUpdateAvailable.TabIndex = 33
        '
        'lblSendErrorReport
        '
        Me.lblSendErrorReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.lblSendErrorReport.BackgroundStyle.Class = ""
        Me.lblSendErrorReport.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSendErrorReport.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSendErrorReport.Location = New System.Drawing.Point(261, 86)
        Me.lblSendErrorReport.Name = "lblSendErrorReport"
        Me.lblSendErrorReport.Size = New System.Drawing.Size(87, 20)
        Me.lblSendErrorReport.TabIndex = 34
        Me.lblSendErrorReport.Text = "<a href='SENDERROR'><font color='White'>SEND ERROR REPORT</font></a>"
        '
        'PanelUpdateAvailableShadow
        '
        Me.PanelUpdateAvailableShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelUpdateAvailableShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelUpdateAvailableShadow.Controls.Add(Me.PanelUpdateAvailable)
        Me.PanelUpdateAvailableShadow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUpdateAvailableShadow.Location = New System.Drawing.Point(0, 52)
        Me.PanelUpdateAvailableShadow.Name = "PanelUpdateAvailableShadow"
        Me.PanelUpdateAvailableShadow.Padding = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.PanelUpdateAvailableShadow.Size = New System.Drawing.Size(364, 116)
        '
        '
        '
        Me.PanelUpdateAvailableShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.PanelUpdateAvailableShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.PanelUpdateAvailableShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelUpdateAvailableShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelUpdateAvailableShadow.Style.CornerDiameter = 3
        Me.PanelUpdateAvailableShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelUpdateAvailableShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelUpdateAvailableShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.PanelUpdateAvailableShadow.Style.MarginLeft = 60
        Me.PanelUpdateAvailableShadow.TabIndex = 38
        '
        'PanelUpdatesShadow
        '
        Me.PanelUpdatesShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelUpdatesShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelUpdatesShadow.Controls.Add(Me.PanelCheckUpdates)
        Me.PanelUpdatesShadow.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUpdatesShadow.Location = New System.Drawing.Point(0, 7)
        Me.PanelUpdatesShadow.Name = "PanelUpdatesShadow"
        Me.PanelUpdatesShadow.Padding = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.PanelUpdatesShadow.Size = New System.Drawing.Size(364, 45)
        '
        '
        '
        Me.PanelUpdatesShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.PanelUpdatesShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.PanelUpdatesShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelUpdatesShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelUpdatesShadow.Style.CornerDiameter = 3
        Me.PanelUpdatesShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelUpdatesShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelUpdatesShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.PanelUpdatesShadow.Style.MarginLeft = 60
        Me.PanelUpdatesShadow.TabIndex = 39
        '
        'PanelProgramStatusShadow
        '
        Me.PanelProgramStatusShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelProgramStatusShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelProgramStatusShadow.Controls.Add(Me.LicenseItemPanel)
        Me.PanelProgramStatusShadow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelProgramStatusShadow.Location = New System.Drawing.Point(0, 45)
        Me.PanelProgramStatusShadow.Name = "PanelProgramStatusShadow"
        Me.PanelProgramStatusShadow.Padding = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.PanelProgramStatusShadow.Size = New System.Drawing.Size(364, 242)
        '
        '
        '
        Me.PanelProgramStatusShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.PanelProgramStatusShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.PanelProgramStatusShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelProgramStatusShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelProgramStatusShadow.Style.CornerDiameter = 3
        Me.PanelProgramStatusShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelProgramStatusShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelProgramStatusShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.PanelProgramStatusShadow.Style.MarginLeft = 60
        Me.PanelProgramStatusShadow.TabIndex = 39
        Me.PanelProgramStatusShadow.Visible = False
        '
        'programOptionsShadow
        '
        Me.programOptionsShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.programOptionsShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.programOptionsShadow.Controls.Add(Me.programOptionsHeading)
        Me.programOptionsShadow.Dock = System.Windows.Forms.DockStyle.Top
        Me.programOptionsShadow.Location = New System.Drawing.Point(0, 0)
        Me.programOptionsShadow.Name = "programOptionsShadow"
        Me.programOptionsShadow.Padding = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.programOptionsShadow.Size = New System.Drawing.Size(364, 45)
        '
        '
        '
        Me.programOptionsShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.programOptionsShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.programOptionsShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.programOptionsShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.programOptionsShadow.Style.CornerDiameter = 3
        Me.programOptionsShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.programOptionsShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.programOptionsShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.programOptionsShadow.Style.MarginLeft = 60
        Me.programOptionsShadow.TabIndex = 39
        Me.programOptionsShadow.Visible = False
        '
        'newsHeadingShadow
        '
        Me.newsHeadingShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.newsHeadingShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.newsHeadingShadow.Controls.Add(Me.newHeading)
        Me.newsHeadingShadow.Dock = System.Windows.Forms.DockStyle.Top
        Me.newsHeadingShadow.Location = New System.Drawing.Point(0, 0)
        Me.newsHeadingShadow.Name = "newsHeadingShadow"
        Me.newsHeadingShadow.Padding = New System.Windows.Forms.Padding(1, 1, 2, 2)
        Me.newsHeadingShadow.Size = New System.Drawing.Size(380, 47)
        '
        '
        '
        Me.newsHeadingShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.newsHeadingShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.newsHeadingShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.newsHeadingShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.newsHeadingShadow.Style.CornerDiameter = 3
        Me.newsHeadingShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.newsHeadingShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.newsHeadingShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.newsHeadingShadow.Style.MarginLeft = 60
        Me.newsHeadingShadow.TabIndex = 44
        '
        'newsItemPanelShadow
        '
        Me.newsItemPanelShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.newsItemPanelShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.newsItemPanelShadow.Controls.Add(Me.NewsItemPanel)
        Me.newsItemPanelShadow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.newsItemPanelShadow.Location = New System.Drawing.Point(0, 47)
        Me.newsItemPanelShadow.Name = "newsItemPanelShadow"
        Me.newsItemPanelShadow.Padding = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.newsItemPanelShadow.Size = New System.Drawing.Size(380, 321)
        '
        '
        '
        Me.newsItemPanelShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.newsItemPanelShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.newsItemPanelShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.newsItemPanelShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.newsItemPanelShadow.Style.CornerDiameter = 3
        Me.newsItemPanelShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.newsItemPanelShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.newsItemPanelShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.newsItemPanelShadow.Style.MarginLeft = 60
        Me.newsItemPanelShadow.TabIndex = 45
        '
        'NewsItemPanel
        '
        '
        '
        '
        Me.NewsItemPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.NewsItemPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.NewsItemPanel.BackgroundStyle.BorderColor = System.Drawing.Color.White
        Me.NewsItemPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.NewsItemPanel.BackgroundStyle.BorderRightWidth = 1
        Me.NewsItemPanel.BackgroundStyle.BorderTopWidth = 1
        Me.NewsItemPanel.BackgroundStyle.Class = ""
        Me.NewsItemPanel.BackgroundStyle.CornerDiameter = 3
        Me.NewsItemPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.NewsItemPanel.BackgroundStyle.PaddingBottom = 10
        Me.NewsItemPanel.BackgroundStyle.PaddingLeft = 15
        Me.NewsItemPanel.BackgroundStyle.PaddingRight = 10
        Me.NewsItemPanel.BackgroundStyle.PaddingTop = 10
        Me.NewsItemPanel.BackgroundStyle.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.NewsItemPanel.BackgroundStyle.TextTrimming = DevComponents.DotNetBar.eStyleTextTrimming.None
        Me.NewsItemPanel.BackgroundStyle.WordWrap = True
        Me.NewsItemPanel.ContainerControlProcessDialogKey = True
        Me.NewsItemPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NewsItemPanel.FadeEffect = False
        Me.NewsItemPanel.FitButtonsToContainerWidth = True
        Me.NewsItemPanel.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.NewsItemPanel.ForeColor = System.Drawing.Color.Black
        Me.NewsItemPanel.ItemSpacing = 0
        Me.NewsItemPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.NewsItemPanel.Location = New System.Drawing.Point(0, 0)
        Me.NewsItemPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.NewsItemPanel.MultiLine = True
        Me.NewsItemPanel.Name = "NewsItemPanel"
        Me.NewsItemPanel.Size = New System.Drawing.Size(378, 319)
        Me.NewsItemPanel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.NewsItemPanel.TabIndex = 46
        Me.NewsItemPanel.Text = "ItemPanel2"
        Me.NewsItemPanel.ThemeAware = True
        '
        'CheckUpdatesBackgroundWorker
        '
        '
        'GetNewsItemsBackgroundWorker
        '
        '
        'PanelUpToDate
        '
        Me.PanelUpToDate.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelUpToDate.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelUpToDate.Controls.Add(Me.lblUpToDate)
        Me.PanelUpToDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUpToDate.Location = New System.Drawing.Point(0, 0)
        Me.PanelUpToDate.Name = "PanelUpToDate"
        Me.PanelUpToDate.ShowFocusRectangle = True
        Me.PanelUpToDate.Size = New System.Drawing.Size(362, 114)
        '
        '
        '
        Me.PanelUpToDate.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelUpToDate.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelUpToDate.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelUpToDate.Style.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.Tile
        Me.PanelUpToDate.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelUpToDate.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelUpToDate.Style.CornerDiameter = 3
        Me.PanelUpToDate.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelUpToDate.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelUpToDate.Style.GradientAngle = 90
        Me.PanelUpToDate.TabIndex = 50
        '
        'lblUpToDate
        '
        '
        '
        '
        Me.lblUpToDate.BackgroundStyle.Class = ""
        Me.lblUpToDate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblUpToDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUpToDate.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.lblUpToDate.ForeColor = System.Drawing.Color.Black
        Me.lblUpToDate.Location = New System.Drawing.Point(0, 0)
        Me.lblUpToDate.Name = "lblUpToDate"
        Me.lblUpToDate.Size = New System.Drawing.Size(362, 114)
        Me.lblUpToDate.TabIndex = 32
        Me.lblUpToDate.Text = "Your software is up to date."
        Me.lblUpToDate.TextAlignment = System.Drawing.StringAlignment.Center
        Me.lblUpToDate.WordWrap = True
        '
        'PanelUpToDateShadow
        '
        Me.PanelUpToDateShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelUpToDateShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelUpToDateShadow.Controls.Add(Me.PanelUpToDate)
        Me.PanelUpToDateShadow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUpToDateShadow.Location = New System.Drawing.Point(0, 52)
        Me.PanelUpToDateShadow.Name = "PanelUpToDateShadow"
        Me.PanelUpToDateShadow.Padding = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.PanelUpToDateShadow.Size = New System.Drawing.Size(364, 116)
        '
        '
        '
        Me.PanelUpToDateShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.PanelUpToDateShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.PanelUpToDateShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelUpToDateShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelUpToDateShadow.Style.CornerDiameter = 3
        Me.PanelUpToDateShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelUpToDateShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelUpToDateShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.PanelUpToDateShadow.Style.MarginLeft = 60
        Me.PanelUpToDateShadow.TabIndex = 51
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.LeftHeaderPicture)
        Me.Panel1.Controls.Add(Me.RightHeaderPicture)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1600, 97)
        Me.Panel1.TabIndex = 42
        '
        'LeftHeaderPicture
        '
        Me.LeftHeaderPicture.BackColor = System.Drawing.Color.White
        Me.LeftHeaderPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LeftHeaderPicture.Image = My.Resources.Resources.LoopCAD_2023_Pro
        Me.LeftHeaderPicture.Location = New System.Drawing.Point(26, 15)
        Me.LeftHeaderPicture.Name = "LeftHeaderPicture"
        Me.LeftHeaderPicture.Size = New System.Drawing.Size(281, 66)
        Me.LeftHeaderPicture.TabIndex = 22
        Me.LeftHeaderPicture.TabStop = False
        '
        'RightHeaderPicture
        '
        Me.RightHeaderPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RightHeaderPicture.Image = My.Resources.Resources.R_Header_LoopCAD_Pro
        Me.RightHeaderPicture.Location = New System.Drawing.Point(1450, 3)
        Me.RightHeaderPicture.Name = "RightHeaderPicture"
        Me.RightHeaderPicture.Size = New System.Drawing.Size(147, 88)
        Me.RightHeaderPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.RightHeaderPicture.TabIndex = 21
        Me.RightHeaderPicture.TabStop = False
        '
        'calculationHeading
        '
        Me.calculationHeading.CanvasColor = System.Drawing.SystemColors.Control
        Me.calculationHeading.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.calculationHeading.Controls.Add(Me.LabelX4)
        Me.calculationHeading.Controls.Add(Me.HeatlossMethodsPanel)
        Me.calculationHeading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.calculationHeading.Location = New System.Drawing.Point(0, 0)
        Me.calculationHeading.Name = "calculationHeading"
        Me.calculationHeading.Size = New System.Drawing.Size(378, 51)
        '
        '
        '
        Me.calculationHeading.Style.BackColor1.Color = System.Drawing.Color.White
        Me.calculationHeading.Style.BackColor2.Color = System.Drawing.Color.White
        Me.calculationHeading.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.calculationHeading.Style.BorderColor.Color = System.Drawing.Color.White
        Me.calculationHeading.Style.CornerDiameter = 3
        Me.calculationHeading.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.calculationHeading.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calculationHeading.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.calculationHeading.Style.MarginLeft = 25
        Me.calculationHeading.TabIndex = 53
        Me.calculationHeading.Text = "CALCULATIONS"
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = System.Windows.Forms.AnchorStyles.Right
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelX4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX4.ForeColor = System.Drawing.Color.Black
        Me.LabelX4.Location = New System.Drawing.Point(23, 195)
        Me.LabelX4.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(114, 24)
        Me.LabelX4.TabIndex = 54
        Me.LabelX4.Text = "CALCULATIONS"
        '
        'HeatlossMethodsPanel
        '
        '
        '
        '
        Me.HeatlossMethodsPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderColor = System.Drawing.Color.White
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderRightWidth = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.BorderTopWidth = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.Class = ""
        Me.HeatlossMethodsPanel.BackgroundStyle.CornerDiameter = 3
        Me.HeatlossMethodsPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.HeatlossMethodsPanel.BackgroundStyle.PaddingBottom = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.PaddingLeft = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.PaddingRight = 1
        Me.HeatlossMethodsPanel.BackgroundStyle.PaddingTop = 1
        Me.HeatlossMethodsPanel.ContainerControlProcessDialogKey = True
        Me.HeatlossMethodsPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.HeatlossMethodsPanel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeatlossMethodsPanel.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right
        Me.HeatlossMethodsPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.HeatlossMethodsPanel.Location = New System.Drawing.Point(164, 0)
        Me.HeatlossMethodsPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeatlossMethodsPanel.Name = "HeatlossMethodsPanel"
        Me.HeatlossMethodsPanel.Size = New System.Drawing.Size(214, 51)
        Me.HeatlossMethodsPanel.TabIndex = 52
        Me.HeatlossMethodsPanel.Text = "ItemPanel2"
        '
        'calculationHeadingShadow
        '
        Me.calculationHeadingShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.calculationHeadingShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.calculationHeadingShadow.Controls.Add(Me.calculationHeading)
        Me.calculationHeadingShadow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.calculationHeadingShadow.Location = New System.Drawing.Point(0, 0)
        Me.calculationHeadingShadow.Name = "calculationHeadingShadow"
        Me.calculationHeadingShadow.Padding = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.calculationHeadingShadow.Size = New System.Drawing.Size(380, 53)
        '
        '
        '
        Me.calculationHeadingShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.calculationHeadingShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.calculationHeadingShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.calculationHeadingShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.calculationHeadingShadow.Style.CornerDiameter = 3
        Me.calculationHeadingShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.calculationHeadingShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calculationHeadingShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.calculationHeadingShadow.Style.MarginLeft = 60
        Me.calculationHeadingShadow.TabIndex = 54
        '
        'PanelMoreNews
        '
        Me.PanelMoreNews.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelMoreNews.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelMoreNews.Controls.Add(Me.LabelMoreNews)
        Me.PanelMoreNews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMoreNews.Location = New System.Drawing.Point(0, 0)
        Me.PanelMoreNews.Name = "PanelMoreNews"
        Me.PanelMoreNews.Size = New System.Drawing.Size(378, 25)
        '
        '
        '
        Me.PanelMoreNews.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelMoreNews.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelMoreNews.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelMoreNews.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelMoreNews.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.PanelMoreNews.Style.CornerDiameter = 3
        Me.PanelMoreNews.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelMoreNews.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelMoreNews.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.PanelMoreNews.Style.MarginLeft = 25
        Me.PanelMoreNews.TabIndex = 55
        '
        'LabelMoreNews
        '
        '
        '
        '
        Me.LabelMoreNews.BackgroundStyle.Class = ""
        Me.LabelMoreNews.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMoreNews.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelMoreNews.Dock = System.Windows.Forms.DockStyle.Right
        Me.LabelMoreNews.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMoreNews.Location = New System.Drawing.Point(305, 0)
        Me.LabelMoreNews.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelMoreNews.Name = "LabelMoreNews"
        Me.LabelMoreNews.Size = New System.Drawing.Size(73, 25)
        Me.LabelMoreNews.TabIndex = 0
        Me.LabelMoreNews.Text = "MORE NEWS..."
        '
        'PanelMoreNewsShadow
        '
        Me.PanelMoreNewsShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelMoreNewsShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelMoreNewsShadow.Controls.Add(Me.PanelMoreNews)
        Me.PanelMoreNewsShadow.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelMoreNewsShadow.Location = New System.Drawing.Point(0, 368)
        Me.PanelMoreNewsShadow.Name = "PanelMoreNewsShadow"
        Me.PanelMoreNewsShadow.Padding = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.PanelMoreNewsShadow.Size = New System.Drawing.Size(380, 27)
        '
        '
        '
        Me.PanelMoreNewsShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.PanelMoreNewsShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.PanelMoreNewsShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelMoreNewsShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelMoreNewsShadow.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.PanelMoreNewsShadow.Style.CornerDiameter = 3
        Me.PanelMoreNewsShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelMoreNewsShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelMoreNewsShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.PanelMoreNewsShadow.Style.MarginLeft = 25
        Me.PanelMoreNewsShadow.TabIndex = 56
        '
        'NewsPanel
        '
        Me.NewsPanel.Controls.Add(Me.newsItemPanelShadow)
        Me.NewsPanel.Controls.Add(Me.newsHeadingShadow)
        Me.NewsPanel.Controls.Add(Me.PanelMoreNewsShadow)
        Me.NewsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NewsPanel.Location = New System.Drawing.Point(0, 0)
        Me.NewsPanel.Name = "NewsPanel"
        Me.NewsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.NewsPanel.Size = New System.Drawing.Size(380, 402)
        Me.NewsPanel.TabIndex = 57
        '
        'PanelColumn3
        '
        Me.PanelColumn3.Controls.Add(Me.NewsPanel)
        Me.PanelColumn3.Controls.Add(Me.CalculationMethodsPanel)
        Me.PanelColumn3.Location = New System.Drawing.Point(762, 0)
        Me.PanelColumn3.Name = "PanelColumn3"
        Me.PanelColumn3.Size = New System.Drawing.Size(380, 482)
        Me.PanelColumn3.TabIndex = 58
        '
        'CalculationMethodsPanel
        '
        Me.CalculationMethodsPanel.Controls.Add(Me.calculationHeadingShadow)
        Me.CalculationMethodsPanel.Controls.Add(Me.CalculationMethodMoreNewShadow)
        Me.CalculationMethodsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CalculationMethodsPanel.Location = New System.Drawing.Point(0, 402)
        Me.CalculationMethodsPanel.Name = "CalculationMethodsPanel"
        Me.CalculationMethodsPanel.Size = New System.Drawing.Size(380, 80)
        Me.CalculationMethodsPanel.TabIndex = 62
        '
        'CalculationMethodMoreNewShadow
        '
        Me.CalculationMethodMoreNewShadow.CanvasColor = System.Drawing.SystemColors.Control
        Me.CalculationMethodMoreNewShadow.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.CalculationMethodMoreNewShadow.Controls.Add(Me.CalculationMethodMoreNewsContent)
        Me.CalculationMethodMoreNewShadow.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CalculationMethodMoreNewShadow.Location = New System.Drawing.Point(0, 53)
        Me.CalculationMethodMoreNewShadow.Name = "CalculationMethodMoreNewShadow"
        Me.CalculationMethodMoreNewShadow.Padding = New System.Windows.Forms.Padding(0, 0, 2, 2)
        Me.CalculationMethodMoreNewShadow.Size = New System.Drawing.Size(380, 27)
        '
        '
        '
        Me.CalculationMethodMoreNewShadow.Style.BackColor1.Color = System.Drawing.Color.DarkGray
        Me.CalculationMethodMoreNewShadow.Style.BackColor2.Color = System.Drawing.Color.DarkGray
        Me.CalculationMethodMoreNewShadow.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.CalculationMethodMoreNewShadow.Style.BorderColor.Color = System.Drawing.Color.White
        Me.CalculationMethodMoreNewShadow.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.CalculationMethodMoreNewShadow.Style.CornerDiameter = 3
        Me.CalculationMethodMoreNewShadow.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.CalculationMethodMoreNewShadow.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalculationMethodMoreNewShadow.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.CalculationMethodMoreNewShadow.Style.MarginLeft = 25
        Me.CalculationMethodMoreNewShadow.TabIndex = 56
        '
        'CalculationMethodMoreNewsContent
        '
        Me.CalculationMethodMoreNewsContent.CanvasColor = System.Drawing.SystemColors.Control
        Me.CalculationMethodMoreNewsContent.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.CalculationMethodMoreNewsContent.Controls.Add(Me.LabelX3)
        Me.CalculationMethodMoreNewsContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CalculationMethodMoreNewsContent.Location = New System.Drawing.Point(0, 0)
        Me.CalculationMethodMoreNewsContent.Name = "CalculationMethodMoreNewsContent"
        Me.CalculationMethodMoreNewsContent.Size = New System.Drawing.Size(378, 25)
        '
        '
        '
        Me.CalculationMethodMoreNewsContent.Style.BackColor1.Color = System.Drawing.Color.White
        Me.CalculationMethodMoreNewsContent.Style.BackColor2.Color = System.Drawing.Color.White
        Me.CalculationMethodMoreNewsContent.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.CalculationMethodMoreNewsContent.Style.BorderColor.Color = System.Drawing.Color.White
        Me.CalculationMethodMoreNewsContent.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.CalculationMethodMoreNewsContent.Style.CornerDiameter = 3
        Me.CalculationMethodMoreNewsContent.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.CalculationMethodMoreNewsContent.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalculationMethodMoreNewsContent.Style.ForeColor.Color = System.Drawing.Color.Black
        Me.CalculationMethodMoreNewsContent.Style.MarginLeft = 25
        Me.CalculationMethodMoreNewsContent.TabIndex = 55
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelX3.Dock = System.Windows.Forms.DockStyle.Right
        Me.LabelX3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX3.Location = New System.Drawing.Point(305, 0)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingRight = 3
        Me.LabelX3.Size = New System.Drawing.Size(73, 25)
        Me.LabelX3.TabIndex = 0
        Me.LabelX3.Text = "MORE INFO..."
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'PanelCheckForUpdates
        '
        Me.PanelCheckForUpdates.Controls.Add(Me.PanelUpdateAvailableShadow)
        Me.PanelCheckForUpdates.Controls.Add(Me.PanelUpToDateShadow)
        Me.PanelCheckForUpdates.Controls.Add(Me.PricingPanel)
        Me.PanelCheckForUpdates.Controls.Add(Me.PanelUpdatesShadow)
        Me.PanelCheckForUpdates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCheckForUpdates.Location = New System.Drawing.Point(0, 287)
        Me.PanelCheckForUpdates.Name = "PanelCheckForUpdates"
        Me.PanelCheckForUpdates.Padding = New System.Windows.Forms.Padding(0, 7, 0, 0)
        Me.PanelCheckForUpdates.Size = New System.Drawing.Size(364, 195)
        Me.PanelCheckForUpdates.TabIndex = 59
        '
        'PanelProgramStatus
        '
        Me.PanelProgramStatus.Controls.Add(Me.PanelProgramStatusShadow)
        Me.PanelProgramStatus.Controls.Add(Me.programOptionsShadow)
        Me.PanelProgramStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelProgramStatus.Location = New System.Drawing.Point(0, 0)
        Me.PanelProgramStatus.Name = "PanelProgramStatus"
        Me.PanelProgramStatus.Size = New System.Drawing.Size(364, 287)
        Me.PanelProgramStatus.TabIndex = 60
        '
        'PanelColumn2
        '
        Me.PanelColumn2.Controls.Add(Me.PanelCheckForUpdates)
        Me.PanelColumn2.Controls.Add(Me.PanelProgramStatus)
        Me.PanelColumn2.Location = New System.Drawing.Point(390, 0)
        Me.PanelColumn2.Name = "PanelColumn2"
        Me.PanelColumn2.Size = New System.Drawing.Size(364, 482)
        Me.PanelColumn2.TabIndex = 61
        '
        'TimerPricingBlink
        '
        Me.TimerPricingBlink.Interval = 500
        '
        'PricingPanel
        '
        Me.PricingPanel.AutoSize = True
        Me.PricingPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PricingPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PricingPanel.Location = New System.Drawing.Point(0, 168)
        Me.PricingPanel.Name = "PricingPanel"
        Me.PricingPanel.Size = New System.Drawing.Size(364, 27)
        Me.PricingPanel.TabIndex = 62
        '
        'LoopCADMainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "Introduction.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "LoopCADMainMenu"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(1600, 850)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.CenteringPanel, 0)
        Me.RecentDocumentShadow.ResumeLayout(False)
        Me.RecentShadow.ResumeLayout(False)
        Me.ActionItemPanelShadow.ResumeLayout(False)
        Me.CenteringPanel.ResumeLayout(False)
        Me.MoreRecentProjectsShadowPanel.ResumeLayout(False)
        Me.programOptionsHeading.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.newHeading.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LicenseItemPanel.ResumeLayout(False)
        Me.PanelSubsctiption.ResumeLayout(False)
        CType(Me.PictureSubWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureProgramStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCheckUpdates.ResumeLayout(False)
        CType(Me.pictureCheckUpdates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureUpdateWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUpdateAvailable.ResumeLayout(False)
        Me.PanelUpdateAvailableShadow.ResumeLayout(False)
        Me.PanelUpdatesShadow.ResumeLayout(False)
        Me.PanelProgramStatusShadow.ResumeLayout(False)
        Me.programOptionsShadow.ResumeLayout(False)
        Me.newsHeadingShadow.ResumeLayout(False)
        Me.newsItemPanelShadow.ResumeLayout(False)
        Me.PanelUpToDate.ResumeLayout(False)
        Me.PanelUpToDateShadow.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.LeftHeaderPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightHeaderPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.calculationHeading.ResumeLayout(False)
        Me.calculationHeadingShadow.ResumeLayout(False)
        Me.PanelMoreNews.ResumeLayout(False)
        Me.PanelMoreNewsShadow.ResumeLayout(False)
        Me.NewsPanel.ResumeLayout(False)
        Me.PanelColumn3.ResumeLayout(False)
        Me.CalculationMethodsPanel.ResumeLayout(False)
        Me.CalculationMethodMoreNewShadow.ResumeLayout(False)
        Me.CalculationMethodMoreNewsContent.ResumeLayout(False)
        Me.PanelCheckForUpdates.ResumeLayout(False)
        Me.PanelCheckForUpdates.PerformLayout()
        Me.PanelProgramStatus.ResumeLayout(False)
        Me.PanelColumn2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
