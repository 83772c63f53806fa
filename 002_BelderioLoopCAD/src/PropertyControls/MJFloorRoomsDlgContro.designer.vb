Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJFloorRoomsDlgContro
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ConstructionTypePanel = New System.Windows.Forms.Panel()
        Me.ConstructionTypeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ConstructionTypeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FloorStructurePanel = New System.Windows.Forms.Panel()
        Me.FloorConstructionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.PanelTypePanel = New System.Windows.Forms.Panel()
        Me.PanelTypeTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PanelTypeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoveringRVPanel = New System.Windows.Forms.Panel()
        Me.CoveringRVLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SpaceBelowPanel = New System.Windows.Forms.Panel()
        Me.SpaceBelowNoteLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SpaceBelowComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.SpaceBelowLabelX = New DevComponents.DotNetBar.LabelX()
        Me.DesignTempOverridesPanel = New System.Windows.Forms.Panel()
        Me.TempCustomizeLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ExteriorSummerTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ExteriorWinterTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.CrawlSpaceInsPanel = New System.Windows.Forms.Panel()
        Me.CrawlSpaceMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.CrawlSpaceLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SlabInsulationPlacementPanel = New System.Windows.Forms.Panel()
        Me.InsulationPlacementTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.InsulationPlacementLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SlabInsulPanel = New System.Windows.Forms.Panel()
        Me.SlabInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.SlabInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.BasementInsulationPanel = New System.Windows.Forms.Panel()
        Me.BasementInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.BasementInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FloorInsulationPanel = New System.Windows.Forms.Panel()
        Me.FLoorInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.FloorInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FloorConstructionBuildingConstructionInputTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.CoveringRVBuildingConstructionInputTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.ConstructionTypePanel.SuspendLayout()
        Me.FloorStructurePanel.SuspendLayout()
        Me.PanelTypePanel.SuspendLayout()
        Me.CoveringRVPanel.SuspendLayout()
        Me.SpaceBelowPanel.SuspendLayout()
        Me.DesignTempOverridesPanel.SuspendLayout()
        Me.CrawlSpaceInsPanel.SuspendLayout()
        Me.SlabInsulationPlacementPanel.SuspendLayout()
        Me.SlabInsulPanel.SuspendLayout()
        Me.BasementInsulationPanel.SuspendLayout()
        Me.FloorInsulationPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.ConstructionTypePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.FloorStructurePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.PanelTypePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.CoveringRVPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.SpaceBelowPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.DesignTempOverridesPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.CrawlSpaceInsPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.SlabInsulationPlacementPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.SlabInsulPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.FloorInsulationPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.BasementInsulationPanel)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(641, 336)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'ConstructionTypePanel
        '
        Me.ConstructionTypePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConstructionTypePanel.Controls.Add(Me.ConstructionTypeComboBoxEx)
        Me.ConstructionTypePanel.Controls.Add(Me.ConstructionTypeLabelX)
        Me.ConstructionTypePanel.Location = New System.Drawing.Point(3, 1)
        Me.ConstructionTypePanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ConstructionTypePanel.Name = "ConstructionTypePanel"
        Me.ConstructionTypePanel.Size = New System.Drawing.Size(635, 24)
        Me.ConstructionTypePanel.TabIndex = 0
        '
        'ConstructionTypeComboBoxEx
        '
        Me.ConstructionTypeComboBoxEx.DisplayMember = "Text"
        Me.ConstructionTypeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ConstructionTypeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ConstructionTypeComboBoxEx.FormattingEnabled = True
        Me.ConstructionTypeComboBoxEx.ItemHeight = 14
        Me.ConstructionTypeComboBoxEx.Location = New System.Drawing.Point(147, 2)
        Me.ConstructionTypeComboBoxEx.Name = "ConstructionTypeComboBoxEx"
        Me.ConstructionTypeComboBoxEx.Size = New System.Drawing.Size(325, 20)
        Me.ConstructionTypeComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ConstructionTypeComboBoxEx.TabIndex = 1
        Me.ConstructionTypeComboBoxEx.WatermarkText = "Multiple"
        '
        'ConstructionTypeLabelX
        '
        Me.ConstructionTypeLabelX.AutoSize = True
        '
        '
        '
        Me.ConstructionTypeLabelX.BackgroundStyle.Class = ""
        Me.ConstructionTypeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ConstructionTypeLabelX.Location = New System.Drawing.Point(50, 5)
        Me.ConstructionTypeLabelX.Name = "ConstructionTypeLabelX"
        Me.ConstructionTypeLabelX.Size = New System.Drawing.Size(95, 15)
        Me.ConstructionTypeLabelX.TabIndex = 0
        Me.ConstructionTypeLabelX.Text = "Construction Type:"
        Me.ConstructionTypeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FloorStructurePanel
        '
        Me.FloorStructurePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FloorStructurePanel.Controls.Add(Me.FloorConstructionBuildingConstructionInputTextBox)
        Me.FloorStructurePanel.Controls.Add(Me.FloorConstructionLabelX)
        Me.FloorStructurePanel.Location = New System.Drawing.Point(3, 27)
        Me.FloorStructurePanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.FloorStructurePanel.Name = "FloorStructurePanel"
        Me.FloorStructurePanel.Size = New System.Drawing.Size(635, 24)
        Me.FloorStructurePanel.TabIndex = 0
        '
        'FloorConstructionLabelX
        '
        Me.FloorConstructionLabelX.AutoSize = True
        '
        '
        '
        Me.FloorConstructionLabelX.BackgroundStyle.Class = ""
        Me.FloorConstructionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FloorConstructionLabelX.Location = New System.Drawing.Point(50, 5)
        Me.FloorConstructionLabelX.Name = "FloorConstructionLabelX"
        Me.FloorConstructionLabelX.Size = New System.Drawing.Size(95, 15)
        Me.FloorConstructionLabelX.TabIndex = 0
        Me.FloorConstructionLabelX.Text = "Floor Construction:"
        Me.FloorConstructionLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'PanelTypePanel
        '
        Me.PanelTypePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelTypePanel.Controls.Add(Me.PanelTypeTextBoxX)
        Me.PanelTypePanel.Controls.Add(Me.PanelTypeLabelX)
        Me.PanelTypePanel.Location = New System.Drawing.Point(3, 53)
        Me.PanelTypePanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.PanelTypePanel.Name = "PanelTypePanel"
        Me.PanelTypePanel.Size = New System.Drawing.Size(635, 24)
        Me.PanelTypePanel.TabIndex = 0
        '
        'PanelTypeTextBoxX
        '
        Me.PanelTypeTextBoxX.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.PanelTypeTextBoxX.Border.Class = "TextBoxBorder"
        Me.PanelTypeTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelTypeTextBoxX.ButtonCustom.Visible = True
        Me.PanelTypeTextBoxX.Location = New System.Drawing.Point(147, 2)
        Me.PanelTypeTextBoxX.Name = "PanelTypeTextBoxX"
        Me.PanelTypeTextBoxX.ReadOnly = True
        Me.PanelTypeTextBoxX.Size = New System.Drawing.Size(325, 20)
        Me.PanelTypeTextBoxX.TabIndex = 1
        '
        'PanelTypeLabelX
        '
        Me.PanelTypeLabelX.AutoSize = True
        '
        '
        '
        Me.PanelTypeLabelX.BackgroundStyle.Class = ""
        Me.PanelTypeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelTypeLabelX.Location = New System.Drawing.Point(46, 5)
        Me.PanelTypeLabelX.Name = "PanelTypeLabelX"
        Me.PanelTypeLabelX.Size = New System.Drawing.Size(99, 15)
        Me.PanelTypeLabelX.TabIndex = 0
        Me.PanelTypeLabelX.Text = "Radiant Floor Type:"
        Me.PanelTypeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoveringRVPanel
        '
        Me.CoveringRVPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CoveringRVPanel.Controls.Add(Me.CoveringRVBuildingConstructionInputTextBox)
        Me.CoveringRVPanel.Controls.Add(Me.CoveringRVLabelX)
        Me.CoveringRVPanel.Location = New System.Drawing.Point(3, 79)
        Me.CoveringRVPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CoveringRVPanel.Name = "CoveringRVPanel"
        Me.CoveringRVPanel.Size = New System.Drawing.Size(635, 24)
        Me.CoveringRVPanel.TabIndex = 0
        '
        'CoveringRVLabelX
        '
        Me.CoveringRVLabelX.AutoSize = True
        '
        '
        '
        Me.CoveringRVLabelX.BackgroundStyle.Class = ""
        Me.CoveringRVLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoveringRVLabelX.Location = New System.Drawing.Point(67, 5)
        Me.CoveringRVLabelX.Name = "CoveringRVLabelX"
        Me.CoveringRVLabelX.Size = New System.Drawing.Size(78, 15)
        Me.CoveringRVLabelX.TabIndex = 0
        Me.CoveringRVLabelX.Text = "Floor Covering:"
        Me.CoveringRVLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SpaceBelowPanel
        '
        Me.SpaceBelowPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpaceBelowPanel.Controls.Add(Me.SpaceBelowNoteLabelX)
        Me.SpaceBelowPanel.Controls.Add(Me.SpaceBelowComboBoxEx)
        Me.SpaceBelowPanel.Controls.Add(Me.SpaceBelowLabelX)
        Me.SpaceBelowPanel.Location = New System.Drawing.Point(3, 105)
        Me.SpaceBelowPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SpaceBelowPanel.Name = "SpaceBelowPanel"
        Me.SpaceBelowPanel.Size = New System.Drawing.Size(635, 48)
        Me.SpaceBelowPanel.TabIndex = 0
        '
        'SpaceBelowNoteLabelX
        '
        Me.SpaceBelowNoteLabelX.AutoSize = True
        '
        '
        '
        Me.SpaceBelowNoteLabelX.BackgroundStyle.Class = ""
        Me.SpaceBelowNoteLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SpaceBelowNoteLabelX.Location = New System.Drawing.Point(145, 28)
        Me.SpaceBelowNoteLabelX.Name = "SpaceBelowNoteLabelX"
        Me.SpaceBelowNoteLabelX.Size = New System.Drawing.Size(474, 15)
        Me.SpaceBelowNoteLabelX.TabIndex = 67
        Me.SpaceBelowNoteLabelX.Text = "Note: the 'Space Below' setting applies to floor area that is exposed or over unc" &
    "onditioned space."
        '
        'SpaceBelowComboBoxEx
        '
        Me.SpaceBelowComboBoxEx.DisplayMember = "Text"
        Me.SpaceBelowComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SpaceBelowComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SpaceBelowComboBoxEx.FormattingEnabled = True
        Me.SpaceBelowComboBoxEx.ItemHeight = 14
        Me.SpaceBelowComboBoxEx.Location = New System.Drawing.Point(147, 2)
        Me.SpaceBelowComboBoxEx.Name = "SpaceBelowComboBoxEx"
        Me.SpaceBelowComboBoxEx.Size = New System.Drawing.Size(166, 20)
        Me.SpaceBelowComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SpaceBelowComboBoxEx.TabIndex = 1
        '
        'SpaceBelowLabelX
        '
        Me.SpaceBelowLabelX.AutoSize = True
        '
        '
        '
        Me.SpaceBelowLabelX.BackgroundStyle.Class = ""
        Me.SpaceBelowLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SpaceBelowLabelX.Location = New System.Drawing.Point(75, 5)
        Me.SpaceBelowLabelX.Name = "SpaceBelowLabelX"
        Me.SpaceBelowLabelX.Size = New System.Drawing.Size(70, 15)
        Me.SpaceBelowLabelX.TabIndex = 0
        Me.SpaceBelowLabelX.Text = "Space Below:"
        Me.SpaceBelowLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DesignTempOverridesPanel
        '
        Me.DesignTempOverridesPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DesignTempOverridesPanel.Controls.Add(Me.TempCustomizeLinkLabel)
        Me.DesignTempOverridesPanel.Controls.Add(Me.ExteriorSummerTempMeasureInputTextBox)
        Me.DesignTempOverridesPanel.Controls.Add(Me.LabelX3)
        Me.DesignTempOverridesPanel.Controls.Add(Me.ExteriorWinterTempMeasureInputTextBox)
        Me.DesignTempOverridesPanel.Controls.Add(Me.LabelX5)
        Me.DesignTempOverridesPanel.Location = New System.Drawing.Point(3, 155)
        Me.DesignTempOverridesPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DesignTempOverridesPanel.Name = "DesignTempOverridesPanel"
        Me.DesignTempOverridesPanel.Size = New System.Drawing.Size(635, 50)
        Me.DesignTempOverridesPanel.TabIndex = 39
        '
        'TempCustomizeLinkLabel
        '
        Me.TempCustomizeLinkLabel.AutoSize = True
        Me.TempCustomizeLinkLabel.Location = New System.Drawing.Point(403, 3)
        Me.TempCustomizeLinkLabel.Name = "TempCustomizeLinkLabel"
        Me.TempCustomizeLinkLabel.Size = New System.Drawing.Size(132, 13)
        Me.TempCustomizeLinkLabel.TabIndex = 32
        Me.TempCustomizeLinkLabel.TabStop = True
        Me.TempCustomizeLinkLabel.Text = "Customize Temperatures..."
        '
        'ExteriorSummerTempMeasureInputTextBox
        '
        Me.ExteriorSummerTempMeasureInputTextBox.AdditionalText = Nothing
        Me.ExteriorSummerTempMeasureInputTextBox.AllowEmpty = True
        Me.ExteriorSummerTempMeasureInputTextBox.AutoSize = True
        Me.ExteriorSummerTempMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ExteriorSummerTempMeasureInputTextBox.Location = New System.Drawing.Point(273, 23)
        Me.ExteriorSummerTempMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ExteriorSummerTempMeasureInputTextBox.Name = "ExteriorSummerTempMeasureInputTextBox"
        Me.ExteriorSummerTempMeasureInputTextBox.ShowButton = False
        Me.ExteriorSummerTempMeasureInputTextBox.ShowUnits = False
        Me.ExteriorSummerTempMeasureInputTextBox.Size = New System.Drawing.Size(105, 20)
        Me.ExteriorSummerTempMeasureInputTextBox.TabIndex = 31
        Me.ExteriorSummerTempMeasureInputTextBox.Template = Nothing
        Me.ExteriorSummerTempMeasureInputTextBox.TextBoxWidth = 105
        Me.ExteriorSummerTempMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.ExteriorSummerTempMeasureInputTextBox.WatermarkEnabled = True
        Me.ExteriorSummerTempMeasureInputTextBox.WatermarkFont = Nothing
        Me.ExteriorSummerTempMeasureInputTextBox.WaterMarkText = ""
        '
        'LabelX3
        '
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(149, 29)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(119, 15)
        Me.LabelX3.TabIndex = 30
        Me.LabelX3.Text = "Exterior Summer Temp:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ExteriorWinterTempMeasureInputTextBox
        '
        Me.ExteriorWinterTempMeasureInputTextBox.AdditionalText = Nothing
        Me.ExteriorWinterTempMeasureInputTextBox.AllowEmpty = True
        Me.ExteriorWinterTempMeasureInputTextBox.AutoSize = True
        Me.ExteriorWinterTempMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ExteriorWinterTempMeasureInputTextBox.Location = New System.Drawing.Point(273, 3)
        Me.ExteriorWinterTempMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ExteriorWinterTempMeasureInputTextBox.Name = "ExteriorWinterTempMeasureInputTextBox"
        Me.ExteriorWinterTempMeasureInputTextBox.ShowButton = False
        Me.ExteriorWinterTempMeasureInputTextBox.ShowUnits = False
        Me.ExteriorWinterTempMeasureInputTextBox.Size = New System.Drawing.Size(105, 20)
        Me.ExteriorWinterTempMeasureInputTextBox.TabIndex = 31
        Me.ExteriorWinterTempMeasureInputTextBox.Template = Nothing
        Me.ExteriorWinterTempMeasureInputTextBox.TextBoxWidth = 105
        Me.ExteriorWinterTempMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.ExteriorWinterTempMeasureInputTextBox.WatermarkEnabled = True
        Me.ExteriorWinterTempMeasureInputTextBox.WatermarkFont = Nothing
        Me.ExteriorWinterTempMeasureInputTextBox.WaterMarkText = ""
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(159, 8)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(109, 15)
        Me.LabelX5.TabIndex = 30
        Me.LabelX5.Text = "Exterior Winter Temp:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        Me.LabelX5.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'CrawlSpaceInsPanel
        '
        Me.CrawlSpaceInsPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CrawlSpaceInsPanel.Controls.Add(Me.CrawlSpaceMeasureInputTextBox)
        Me.CrawlSpaceInsPanel.Controls.Add(Me.CrawlSpaceLabelX)
        Me.CrawlSpaceInsPanel.Location = New System.Drawing.Point(3, 207)
        Me.CrawlSpaceInsPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CrawlSpaceInsPanel.Name = "CrawlSpaceInsPanel"
        Me.CrawlSpaceInsPanel.Size = New System.Drawing.Size(635, 24)
        Me.CrawlSpaceInsPanel.TabIndex = 4
        '
        'CrawlSpaceMeasureInputTextBox
        '
        Me.CrawlSpaceMeasureInputTextBox.AdditionalText = Nothing
        Me.CrawlSpaceMeasureInputTextBox.AllowEmpty = True
        Me.CrawlSpaceMeasureInputTextBox.AutoSize = True
        Me.CrawlSpaceMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CrawlSpaceMeasureInputTextBox.Location = New System.Drawing.Point(148, 3)
        Me.CrawlSpaceMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CrawlSpaceMeasureInputTextBox.Name = "CrawlSpaceMeasureInputTextBox"
        Me.CrawlSpaceMeasureInputTextBox.ShowButton = False
        Me.CrawlSpaceMeasureInputTextBox.ShowUnits = False
        Me.CrawlSpaceMeasureInputTextBox.Size = New System.Drawing.Size(105, 20)
        Me.CrawlSpaceMeasureInputTextBox.TabIndex = 2
        Me.CrawlSpaceMeasureInputTextBox.Template = Nothing
        Me.CrawlSpaceMeasureInputTextBox.TextBoxWidth = 105
        Me.CrawlSpaceMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CrawlSpaceMeasureInputTextBox.WatermarkEnabled = True
        Me.CrawlSpaceMeasureInputTextBox.WatermarkFont = Nothing
        Me.CrawlSpaceMeasureInputTextBox.WaterMarkText = ""
        '
        'CrawlSpaceLabelX
        '
        Me.CrawlSpaceLabelX.AutoSize = True
        '
        '
        '
        Me.CrawlSpaceLabelX.BackgroundStyle.Class = ""
        Me.CrawlSpaceLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CrawlSpaceLabelX.Location = New System.Drawing.Point(27, 5)
        Me.CrawlSpaceLabelX.Name = "CrawlSpaceLabelX"
        Me.CrawlSpaceLabelX.Size = New System.Drawing.Size(118, 15)
        Me.CrawlSpaceLabelX.TabIndex = 3
        Me.CrawlSpaceLabelX.Text = "Crawl Space Insulation:"
        '
        'SlabInsulationPlacementPanel
        '
        Me.SlabInsulationPlacementPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SlabInsulationPlacementPanel.Controls.Add(Me.InsulationPlacementTextBoxX)
        Me.SlabInsulationPlacementPanel.Controls.Add(Me.InsulationPlacementLabelX)
        Me.SlabInsulationPlacementPanel.Location = New System.Drawing.Point(3, 233)
        Me.SlabInsulationPlacementPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SlabInsulationPlacementPanel.Name = "SlabInsulationPlacementPanel"
        Me.SlabInsulationPlacementPanel.Size = New System.Drawing.Size(635, 24)
        Me.SlabInsulationPlacementPanel.TabIndex = 0
        '
        'InsulationPlacementTextBoxX
        '
        Me.InsulationPlacementTextBoxX.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.InsulationPlacementTextBoxX.Border.Class = "TextBoxBorder"
        Me.InsulationPlacementTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InsulationPlacementTextBoxX.ButtonCustom.Visible = True
        Me.InsulationPlacementTextBoxX.Location = New System.Drawing.Point(147, 2)
        Me.InsulationPlacementTextBoxX.Name = "InsulationPlacementTextBoxX"
        Me.InsulationPlacementTextBoxX.ReadOnly = True
        Me.InsulationPlacementTextBoxX.Size = New System.Drawing.Size(325, 20)
        Me.InsulationPlacementTextBoxX.TabIndex = 1
        '
        'InsulationPlacementLabelX
        '
        Me.InsulationPlacementLabelX.AutoSize = True
        '
        '
        '
        Me.InsulationPlacementLabelX.BackgroundStyle.Class = ""
        Me.InsulationPlacementLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InsulationPlacementLabelX.Location = New System.Drawing.Point(37, 5)
        Me.InsulationPlacementLabelX.Name = "InsulationPlacementLabelX"
        Me.InsulationPlacementLabelX.Size = New System.Drawing.Size(108, 15)
        Me.InsulationPlacementLabelX.TabIndex = 0
        Me.InsulationPlacementLabelX.Text = "Insulation Placement:"
        Me.InsulationPlacementLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SlabInsulPanel
        '
        Me.SlabInsulPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SlabInsulPanel.Controls.Add(Me.SlabInsulationMeasureInputTextBox)
        Me.SlabInsulPanel.Controls.Add(Me.SlabInsulationLabelX)
        Me.SlabInsulPanel.Location = New System.Drawing.Point(3, 259)
        Me.SlabInsulPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SlabInsulPanel.Name = "SlabInsulPanel"
        Me.SlabInsulPanel.Size = New System.Drawing.Size(635, 24)
        Me.SlabInsulPanel.TabIndex = 0
        '
        'SlabInsulationMeasureInputTextBox
        '
        Me.SlabInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.SlabInsulationMeasureInputTextBox.AllowEmpty = True
        Me.SlabInsulationMeasureInputTextBox.AutoSize = True
        Me.SlabInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SlabInsulationMeasureInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.SlabInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SlabInsulationMeasureInputTextBox.Name = "SlabInsulationMeasureInputTextBox"
        Me.SlabInsulationMeasureInputTextBox.ShowButton = False
        Me.SlabInsulationMeasureInputTextBox.ShowUnits = False
        Me.SlabInsulationMeasureInputTextBox.Size = New System.Drawing.Size(105, 20)
        Me.SlabInsulationMeasureInputTextBox.TabIndex = 1
        Me.SlabInsulationMeasureInputTextBox.Template = Nothing
        Me.SlabInsulationMeasureInputTextBox.TextBoxWidth = 105
        Me.SlabInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SlabInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.SlabInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.SlabInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'SlabInsulationLabelX
        '
        Me.SlabInsulationLabelX.AutoSize = True
        '
        '
        '
        Me.SlabInsulationLabelX.BackgroundStyle.Class = ""
        Me.SlabInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlabInsulationLabelX.Location = New System.Drawing.Point(67, 5)
        Me.SlabInsulationLabelX.Name = "SlabInsulationLabelX"
        Me.SlabInsulationLabelX.Size = New System.Drawing.Size(78, 15)
        Me.SlabInsulationLabelX.TabIndex = 3
        Me.SlabInsulationLabelX.Text = "Slab Insulation:"
        '
        'BasementInsulationPanel
        '
        Me.BasementInsulationPanel.Controls.Add(Me.BasementInsulationMeasureInputTextBox)
        Me.BasementInsulationPanel.Controls.Add(Me.BasementInsulationLabelX)
        Me.BasementInsulationPanel.Location = New System.Drawing.Point(3, 311)
        Me.BasementInsulationPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.BasementInsulationPanel.Name = "BasementInsulationPanel"
        Me.BasementInsulationPanel.Size = New System.Drawing.Size(619, 24)
        Me.BasementInsulationPanel.TabIndex = 0
        '
        'BasementInsulationMeasureInputTextBox
        '
        Me.BasementInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.BasementInsulationMeasureInputTextBox.AllowEmpty = True
        Me.BasementInsulationMeasureInputTextBox.AutoSize = True
        Me.BasementInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementInsulationMeasureInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.BasementInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BasementInsulationMeasureInputTextBox.Name = "BasementInsulationMeasureInputTextBox"
        Me.BasementInsulationMeasureInputTextBox.ShowButton = False
        Me.BasementInsulationMeasureInputTextBox.ShowUnits = False
        Me.BasementInsulationMeasureInputTextBox.Size = New System.Drawing.Size(325, 20)
        Me.BasementInsulationMeasureInputTextBox.TabIndex = 1
        Me.BasementInsulationMeasureInputTextBox.Template = Nothing
        Me.BasementInsulationMeasureInputTextBox.TextBoxWidth = 325
        Me.BasementInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.BasementInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.BasementInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'BasementInsulationLabelX
        '
        Me.BasementInsulationLabelX.AutoSize = True
        '
        '
        '
        Me.BasementInsulationLabelX.BackgroundStyle.Class = ""
        Me.BasementInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementInsulationLabelX.Location = New System.Drawing.Point(40, 5)
        Me.BasementInsulationLabelX.Name = "BasementInsulationLabelX"
        Me.BasementInsulationLabelX.Size = New System.Drawing.Size(105, 15)
        Me.BasementInsulationLabelX.TabIndex = 0
        Me.BasementInsulationLabelX.Text = "Basement Insulation:"
        Me.BasementInsulationLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FloorInsulationPanel
        '
        Me.FloorInsulationPanel.Controls.Add(Me.FLoorInsulationMeasureInputTextBox)
        Me.FloorInsulationPanel.Controls.Add(Me.FloorInsulationLabelX)
        Me.FloorInsulationPanel.Location = New System.Drawing.Point(3, 285)
        Me.FloorInsulationPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.FloorInsulationPanel.Name = "FloorInsulationPanel"
        Me.FloorInsulationPanel.Size = New System.Drawing.Size(619, 24)
        Me.FloorInsulationPanel.TabIndex = 0
        '
        'FLoorInsulationMeasureInputTextBox
        '
        Me.FLoorInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.FLoorInsulationMeasureInputTextBox.AllowEmpty = True
        Me.FLoorInsulationMeasureInputTextBox.AutoSize = True
        Me.FLoorInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FLoorInsulationMeasureInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.FLoorInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.FLoorInsulationMeasureInputTextBox.Name = "FLoorInsulationMeasureInputTextBox"
        Me.FLoorInsulationMeasureInputTextBox.ShowButton = False
        Me.FLoorInsulationMeasureInputTextBox.ShowUnits = False
        Me.FLoorInsulationMeasureInputTextBox.Size = New System.Drawing.Size(325, 20)
        Me.FLoorInsulationMeasureInputTextBox.TabIndex = 1
        Me.FLoorInsulationMeasureInputTextBox.Template = Nothing
        Me.FLoorInsulationMeasureInputTextBox.TextBoxWidth = 325
        Me.FLoorInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.FLoorInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.FLoorInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.FLoorInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'FloorInsulationLabelX
        '
        Me.FloorInsulationLabelX.AutoSize = True
        '
        '
        '
        Me.FloorInsulationLabelX.BackgroundStyle.Class = ""
        Me.FloorInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FloorInsulationLabelX.Location = New System.Drawing.Point(67, 5)
        Me.FloorInsulationLabelX.Name = "FloorInsulationLabelX"
        Me.FloorInsulationLabelX.Size = New System.Drawing.Size(81, 15)
        Me.FloorInsulationLabelX.TabIndex = 0
        Me.FloorInsulationLabelX.Text = "Floor Insulation:"
        Me.FloorInsulationLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FloorConstructionBuildingConstructionInputTextBox
        '
        Me.FloorConstructionBuildingConstructionInputTextBox.AdditionalText = Nothing
        Me.FloorConstructionBuildingConstructionInputTextBox.AfterConstructionSelectionOperations = Nothing
        Me.FloorConstructionBuildingConstructionInputTextBox.AllowEmpty = True
        Me.FloorConstructionBuildingConstructionInputTextBox.AutoSize = True
        Me.FloorConstructionBuildingConstructionInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FloorConstructionBuildingConstructionInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.FloorConstructionBuildingConstructionInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.FloorConstructionBuildingConstructionInputTextBox.Name = "FloorConstructionBuildingConstructionInputTextBox"
        Me.FloorConstructionBuildingConstructionInputTextBox.Selected = Nothing
        Me.FloorConstructionBuildingConstructionInputTextBox.ShowButton = False
        Me.FloorConstructionBuildingConstructionInputTextBox.ShowUnits = False
        Me.FloorConstructionBuildingConstructionInputTextBox.Size = New System.Drawing.Size(325, 20)
        Me.FloorConstructionBuildingConstructionInputTextBox.TabIndex = 1
        Me.FloorConstructionBuildingConstructionInputTextBox.Template = Nothing
        Me.FloorConstructionBuildingConstructionInputTextBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.FloorConstructionBuildingConstructionInputTextBox.TextBoxReadonly = False
        Me.FloorConstructionBuildingConstructionInputTextBox.TextBoxWidth = 325
        Me.FloorConstructionBuildingConstructionInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.FloorConstructionBuildingConstructionInputTextBox.WatermarkEnabled = True
        Me.FloorConstructionBuildingConstructionInputTextBox.WatermarkFont = Nothing
        Me.FloorConstructionBuildingConstructionInputTextBox.WaterMarkText = ""
        '
        'CoveringRVBuildingConstructionInputTextBox
        '
        Me.CoveringRVBuildingConstructionInputTextBox.AdditionalText = Nothing
        Me.CoveringRVBuildingConstructionInputTextBox.AfterConstructionSelectionOperations = Nothing
        Me.CoveringRVBuildingConstructionInputTextBox.AllowEmpty = True
        Me.CoveringRVBuildingConstructionInputTextBox.AutoSize = True
        Me.CoveringRVBuildingConstructionInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoveringRVBuildingConstructionInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.CoveringRVBuildingConstructionInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CoveringRVBuildingConstructionInputTextBox.Name = "CoveringRVBuildingConstructionInputTextBox"
        Me.CoveringRVBuildingConstructionInputTextBox.Selected = Nothing
        Me.CoveringRVBuildingConstructionInputTextBox.ShowButton = False
        Me.CoveringRVBuildingConstructionInputTextBox.ShowUnits = False
        Me.CoveringRVBuildingConstructionInputTextBox.Size = New System.Drawing.Size(325, 20)
        Me.CoveringRVBuildingConstructionInputTextBox.TabIndex = 1
        Me.CoveringRVBuildingConstructionInputTextBox.Template = Nothing
        Me.CoveringRVBuildingConstructionInputTextBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.CoveringRVBuildingConstructionInputTextBox.TextBoxReadonly = False
        Me.CoveringRVBuildingConstructionInputTextBox.TextBoxWidth = 325
        Me.CoveringRVBuildingConstructionInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CoveringRVBuildingConstructionInputTextBox.WatermarkEnabled = True
        Me.CoveringRVBuildingConstructionInputTextBox.WatermarkFont = Nothing
        Me.CoveringRVBuildingConstructionInputTextBox.WaterMarkText = ""
        '
        'MJFloorRoomsDlgContro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "MJFloorRoomsDlgContro"
        Me.Size = New System.Drawing.Size(654, 340)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ConstructionTypePanel.ResumeLayout(False)
        Me.ConstructionTypePanel.PerformLayout()
        Me.FloorStructurePanel.ResumeLayout(False)
        Me.FloorStructurePanel.PerformLayout()
        Me.PanelTypePanel.ResumeLayout(False)
        Me.PanelTypePanel.PerformLayout()
        Me.CoveringRVPanel.ResumeLayout(False)
        Me.CoveringRVPanel.PerformLayout()
        Me.SpaceBelowPanel.ResumeLayout(False)
        Me.SpaceBelowPanel.PerformLayout()
        Me.DesignTempOverridesPanel.ResumeLayout(False)
        Me.DesignTempOverridesPanel.PerformLayout()
        Me.CrawlSpaceInsPanel.ResumeLayout(False)
        Me.CrawlSpaceInsPanel.PerformLayout()
        Me.SlabInsulationPlacementPanel.ResumeLayout(False)
        Me.SlabInsulationPlacementPanel.PerformLayout()
        Me.SlabInsulPanel.ResumeLayout(False)
        Me.SlabInsulPanel.PerformLayout()
        Me.BasementInsulationPanel.ResumeLayout(False)
        Me.BasementInsulationPanel.PerformLayout()
        Me.FloorInsulationPanel.ResumeLayout(False)
        Me.FloorInsulationPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ConstructionTypePanel As System.Windows.Forms.Panel
    Friend WithEvents ConstructionTypeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ConstructionTypeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents PanelTypePanel As System.Windows.Forms.Panel
    Friend WithEvents PanelTypeTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PanelTypeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoveringRVLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoveringRVPanel As System.Windows.Forms.Panel
    Friend WithEvents SpaceBelowPanel As System.Windows.Forms.Panel
    Friend WithEvents CrawlSpaceLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CrawlSpaceMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents SpaceBelowComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents SpaceBelowLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SlabInsulationPlacementPanel As System.Windows.Forms.Panel
    Friend WithEvents InsulationPlacementTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SlabInsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SlabInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents InsulationPlacementLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents BasementInsulationPanel As System.Windows.Forms.Panel
    Friend WithEvents BasementInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents BasementInsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FloorStructurePanel As System.Windows.Forms.Panel
    Friend WithEvents FloorConstructionBuildingConstructionInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents FloorConstructionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoveringRVBuildingConstructionInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FloorInsulationPanel As System.Windows.Forms.Panel
    Friend WithEvents FLoorInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents FloorInsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CrawlSpaceInsPanel As System.Windows.Forms.Panel
    Friend WithEvents SlabInsulPanel As System.Windows.Forms.Panel
    Friend WithEvents DesignTempOverridesPanel As System.Windows.Forms.Panel
    Friend WithEvents TempCustomizeLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ExteriorSummerTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ExteriorWinterTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpaceBelowNoteLabelX As DevComponents.DotNetBar.LabelX
End Class
End Namespace
