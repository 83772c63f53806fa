Partial Class QuickDesignAreaForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UnheatedFloorConstruction1 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim SkylightConstruction1 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim RoofConstruction1 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim DoorConstruction1 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim WindowConstruction1 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim WallConstruction1 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.HeatlossTab = New System.Windows.Forms.TabPage()
        Me.ConstructionTabPage = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CsABasementSettingsControl = New Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl()
        Me.SuspendedPanelInsulationPanel = New System.Windows.Forms.Panel()
        Me.SuspendedPanelApplyAllLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.SuspendedPanelInsMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.SuspendedPanelInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.BasementPanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.BasementFloorInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.BasementTypeTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.BasementWallInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.BasementWallInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.BasementFloorInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.SlabOnGradePanel = New System.Windows.Forms.Panel()
        Me.SLabInsualtionMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.SlabTypeTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.UnheatedFloorsNote = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.UnheatedFloorConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.SkylightConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.RoofConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.DoorConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.WindowConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.WallConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.GeneralTabPage = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RoomNameTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RoomAreaInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.HeatedAreaPanel = New System.Windows.Forms.Panel()
        Me.HeatedAreaInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX()
        Me.HeightPanel = New System.Windows.Forms.Panel()
        Me.RoomHeightInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX()
        Me.DepthBelowGradePanel = New System.Windows.Forms.Panel()
        Me.DepthBelowGradeInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.AreaLabel = New DevComponents.DotNetBar.LabelX()
        Me.SpaceAbovePanel = New System.Windows.Forms.Panel()
        Me.SpaceAboveCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.SpaceBelowPanel = New System.Windows.Forms.Panel()
        Me.SpaceBelowCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.SkylightPanel = New System.Windows.Forms.Panel()
        Me.SkylightAreaInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.CeilingAreaPanel = New System.Windows.Forms.Panel()
        Me.ExposedCeilingAreaResetButton = New System.Windows.Forms.Button()
        Me.CeilingAreaInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.ManualHeatLossPanel = New System.Windows.Forms.Panel()
        Me.HeatLossResetButton = New System.Windows.Forms.Button()
        Me.ManualHeatLossInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.BasementHeightAboveGradePanel = New System.Windows.Forms.Panel()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.BasementHeightAboveGradeTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.FloorCoveringPanel = New System.Windows.Forms.Panel()
        Me.FloorCoveringInputBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.FloorCoveringLabel = New DevComponents.DotNetBar.LabelX()
        Me.MaxSurfaceTempPanel = New System.Windows.Forms.Panel()
        Me.MaxSurfaceTempTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.MaxSurfaceTempLabel = New DevComponents.DotNetBar.LabelX()
        Me.HeatingDesignTempPanel = New System.Windows.Forms.Panel()
        Me.HeatingDesignTempTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.HeatingDesignTempLabel = New DevComponents.DotNetBar.LabelX()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.MyCancelButton = New System.Windows.Forms.Button()
        Me.CSASummaryWebBrowser = New System.Windows.Forms.WebBrowser()
        Me.HeatlossSummaryControl1 = New Belderio.LoopCAD.HeatlossSummaryControl()
        Me.TabControl.SuspendLayout()
        Me.HeatlossTab.SuspendLayout()
        Me.ConstructionTabPage.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendedPanelInsulationPanel.SuspendLayout()
        Me.BasementPanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SlabOnGradePanel.SuspendLayout()
        Me.GeneralTabPage.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.HeatedAreaPanel.SuspendLayout()
        Me.HeightPanel.SuspendLayout()
        Me.DepthBelowGradePanel.SuspendLayout()
        Me.SpaceAbovePanel.SuspendLayout()
        Me.SpaceBelowPanel.SuspendLayout()
        Me.SkylightPanel.SuspendLayout()
        Me.CeilingAreaPanel.SuspendLayout()
        Me.ManualHeatLossPanel.SuspendLayout()
        Me.BasementHeightAboveGradePanel.SuspendLayout()
        Me.FloorCoveringPanel.SuspendLayout()
        Me.MaxSurfaceTempPanel.SuspendLayout()
        Me.HeatingDesignTempPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl.Controls.Add(Me.HeatlossTab)
        Me.TabControl.Controls.Add(Me.ConstructionTabPage)
        Me.TabControl.Controls.Add(Me.GeneralTabPage)
        Me.TabControl.Location = New System.Drawing.Point(12, 12)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(756, 446)
        Me.TabControl.TabIndex = 0
        '
        'HeatlossTab
        '
        Me.HeatlossTab.Controls.Add(Me.CSASummaryWebBrowser)
        Me.HeatlossTab.Controls.Add(Me.HeatlossSummaryControl1)
        Me.HeatlossTab.Location = New System.Drawing.Point(4, 22)
        Me.HeatlossTab.Name = "HeatlossTab"
        Me.HeatlossTab.Padding = New System.Windows.Forms.Padding(3)
        Me.HeatlossTab.Size = New System.Drawing.Size(748, 420)
        Me.HeatlossTab.TabIndex = 1
        Me.HeatlossTab.Text = "Heat Loss Summary"
        Me.HeatlossTab.UseVisualStyleBackColor = True
        '
        'ConstructionTabPage
        '
        Me.ConstructionTabPage.Controls.Add(Me.FlowLayoutPanel2)
        Me.ConstructionTabPage.Controls.Add(Me.LabelX19)
        Me.ConstructionTabPage.Controls.Add(Me.UnheatedFloorsNote)
        Me.ConstructionTabPage.Controls.Add(Me.LabelX8)
        Me.ConstructionTabPage.Controls.Add(Me.LabelX7)
        Me.ConstructionTabPage.Controls.Add(Me.LabelX6)
        Me.ConstructionTabPage.Controls.Add(Me.LabelX5)
        Me.ConstructionTabPage.Controls.Add(Me.LabelX2)
        Me.ConstructionTabPage.Controls.Add(Me.LabelX1)
        Me.ConstructionTabPage.Controls.Add(Me.UnheatedFloorConstructionInput)
        Me.ConstructionTabPage.Controls.Add(Me.SkylightConstructionInput)
        Me.ConstructionTabPage.Controls.Add(Me.RoofConstructionInput)
        Me.ConstructionTabPage.Controls.Add(Me.DoorConstructionInput)
        Me.ConstructionTabPage.Controls.Add(Me.WindowConstructionInput)
        Me.ConstructionTabPage.Controls.Add(Me.WallConstructionInput)
        Me.ConstructionTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ConstructionTabPage.Name = "ConstructionTabPage"
        Me.ConstructionTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ConstructionTabPage.Size = New System.Drawing.Size(748, 420)
        Me.ConstructionTabPage.TabIndex = 2
        Me.ConstructionTabPage.Text = "Construction"
        Me.ConstructionTabPage.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.Controls.Add(Me.CsABasementSettingsControl)
        Me.FlowLayoutPanel2.Controls.Add(Me.SuspendedPanelInsulationPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.BasementPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.SlabOnGradePanel)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(6, 255)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(739, 395)
        Me.FlowLayoutPanel2.TabIndex = 118
        '
        'CsABasementSettingsControl
        '
        Me.CsABasementSettingsControl.AutoSize = True
        Me.CsABasementSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CsABasementSettingsControl.Location = New System.Drawing.Point(3, 3)
        Me.CsABasementSettingsControl.Name = "CsABasementSettingsControl"
        Me.CsABasementSettingsControl.Size = New System.Drawing.Size(733, 127)
        Me.CsABasementSettingsControl.TabIndex = 117
        '
        'SuspendedPanelInsulationPanel
        '
        Me.SuspendedPanelInsulationPanel.Controls.Add(Me.SuspendedPanelApplyAllLinkLabel)
        Me.SuspendedPanelInsulationPanel.Controls.Add(Me.SuspendedPanelInsMeasureInputTextBox)
        Me.SuspendedPanelInsulationPanel.Controls.Add(Me.SuspendedPanelInsulationLabelX)
        Me.SuspendedPanelInsulationPanel.Location = New System.Drawing.Point(3, 136)
        Me.SuspendedPanelInsulationPanel.Name = "SuspendedPanelInsulationPanel"
        Me.SuspendedPanelInsulationPanel.Size = New System.Drawing.Size(733, 33)
        Me.SuspendedPanelInsulationPanel.TabIndex = 119
        '
        'SuspendedPanelApplyAllLinkLabel
        '
        Me.SuspendedPanelApplyAllLinkLabel.AutoSize = True
        Me.SuspendedPanelApplyAllLinkLabel.Location = New System.Drawing.Point(335, 10)
        Me.SuspendedPanelApplyAllLinkLabel.Name = "SuspendedPanelApplyAllLinkLabel"
        Me.SuspendedPanelApplyAllLinkLabel.Size = New System.Drawing.Size(69, 13)
        Me.SuspendedPanelApplyAllLinkLabel.TabIndex = 2
        Me.SuspendedPanelApplyAllLinkLabel.TabStop = True
        Me.SuspendedPanelApplyAllLinkLabel.Text = "(Apply To All)"
        '
        'SuspendedPanelInsMeasureInputTextBox
        '
        Me.SuspendedPanelInsMeasureInputTextBox.AdditionalText = Nothing
        Me.SuspendedPanelInsMeasureInputTextBox.AllowEmpty = True
        Me.SuspendedPanelInsMeasureInputTextBox.Location = New System.Drawing.Point(158, 6)
        Me.SuspendedPanelInsMeasureInputTextBox.Name = "SuspendedPanelInsMeasureInputTextBox"
        Me.SuspendedPanelInsMeasureInputTextBox.ShowButton = False
        Me.SuspendedPanelInsMeasureInputTextBox.ShowUnits = True
        Me.SuspendedPanelInsMeasureInputTextBox.Size = New System.Drawing.Size(148, 20)
        Me.SuspendedPanelInsMeasureInputTextBox.TabIndex = 1
        Me.SuspendedPanelInsMeasureInputTextBox.Template = Nothing
        Me.SuspendedPanelInsMeasureInputTextBox.TextBoxWidth = 105
        Me.SuspendedPanelInsMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SuspendedPanelInsMeasureInputTextBox.WatermarkEnabled = True
        Me.SuspendedPanelInsMeasureInputTextBox.WatermarkFont = Nothing
        Me.SuspendedPanelInsMeasureInputTextBox.WaterMarkText = ""
        '
        'SuspendedPanelInsulationLabelX
        '
        Me.SuspendedPanelInsulationLabelX.BackgroundStyle.Class = ""
        Me.SuspendedPanelInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuspendedPanelInsulationLabelX.Location = New System.Drawing.Point(0, 5)
        Me.SuspendedPanelInsulationLabelX.Name = "SuspendedPanelInsulationLabelX"
        Me.SuspendedPanelInsulationLabelX.Size = New System.Drawing.Size(152, 23)
        Me.SuspendedPanelInsulationLabelX.TabIndex = 0
        Me.SuspendedPanelInsulationLabelX.Text = "Suspended Insulation (Panel):"
        Me.SuspendedPanelInsulationLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'BasementPanel
        '
        Me.BasementPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.BasementPanel.Controls.Add(Me.LabelX3)
        Me.BasementPanel.Location = New System.Drawing.Point(0, 172)
        Me.BasementPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.BasementPanel.Name = "BasementPanel"
        Me.BasementPanel.Size = New System.Drawing.Size(614, 114)
        Me.BasementPanel.TabIndex = 115
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.34261!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 79.65739!))
        Me.TableLayoutPanel1.Controls.Add(Me.BasementFloorInsulationLabelX, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX10, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BasementTypeTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BasementWallInsulationMeasureInputTextBox, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BasementWallInsulationLabelX, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BasementFloorInsulationMeasureInputTextBox, 1, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(67, 28)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(467, 81)
        Me.TableLayoutPanel1.TabIndex = 120
        '
        'BasementFloorInsulationLabelX
        '
        Me.BasementFloorInsulationLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BasementFloorInsulationLabelX.AutoSize = True
        Me.BasementFloorInsulationLabelX.BackgroundStyle.Class = ""
        Me.BasementFloorInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementFloorInsulationLabelX.Location = New System.Drawing.Point(3, 31)
        Me.BasementFloorInsulationLabelX.Name = "BasementFloorInsulationLabelX"
        Me.BasementFloorInsulationLabelX.Size = New System.Drawing.Size(88, 15)
        Me.BasementFloorInsulationLabelX.TabIndex = 115
        Me.BasementFloorInsulationLabelX.Text = "Insulation (Floor):"
        Me.BasementFloorInsulationLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX10
        '
        Me.LabelX10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX10.AutoSize = True
        Me.LabelX10.BackgroundStyle.Class = ""
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Location = New System.Drawing.Point(9, 5)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(82, 15)
        Me.LabelX10.TabIndex = 114
        Me.LabelX10.Text = "Basement Type:"
        Me.LabelX10.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'BasementTypeTextBox
        '
        Me.BasementTypeTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.BasementTypeTextBox.Border.Class = "TextBoxBorder"
        Me.BasementTypeTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementTypeTextBox.ButtonCustom.Visible = True
        Me.BasementTypeTextBox.Location = New System.Drawing.Point(97, 0)
        Me.BasementTypeTextBox.Margin = New System.Windows.Forms.Padding(3, 0, 0, 6)
        Me.BasementTypeTextBox.Name = "BasementTypeTextBox"
        Me.BasementTypeTextBox.ReadOnly = True
        Me.BasementTypeTextBox.Size = New System.Drawing.Size(369, 20)
        Me.BasementTypeTextBox.TabIndex = 116
        '
        'BasementWallInsulationMeasureInputTextBox
        '
        Me.BasementWallInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.BasementWallInsulationMeasureInputTextBox.AllowEmpty = False
        Me.BasementWallInsulationMeasureInputTextBox.AutoSize = True
        Me.BasementWallInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementWallInsulationMeasureInputTextBox.Location = New System.Drawing.Point(97, 51)
        Me.BasementWallInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BasementWallInsulationMeasureInputTextBox.Name = "BasementWallInsulationMeasureInputTextBox"
        Me.BasementWallInsulationMeasureInputTextBox.ShowButton = False
        Me.BasementWallInsulationMeasureInputTextBox.ShowUnits = True
        Me.BasementWallInsulationMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.BasementWallInsulationMeasureInputTextBox.TabIndex = 119
        Me.BasementWallInsulationMeasureInputTextBox.Template = Nothing
        Me.BasementWallInsulationMeasureInputTextBox.TextBoxWidth = 85
        Me.BasementWallInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementWallInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.BasementWallInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.BasementWallInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'BasementWallInsulationLabelX
        '
        Me.BasementWallInsulationLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BasementWallInsulationLabelX.AutoSize = True
        Me.BasementWallInsulationLabelX.BackgroundStyle.Class = ""
        Me.BasementWallInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementWallInsulationLabelX.Location = New System.Drawing.Point(38, 54)
        Me.BasementWallInsulationLabelX.Name = "BasementWallInsulationLabelX"
        Me.BasementWallInsulationLabelX.Size = New System.Drawing.Size(53, 15)
        Me.BasementWallInsulationLabelX.TabIndex = 118
        Me.BasementWallInsulationLabelX.Text = "Insulation:"
        Me.BasementWallInsulationLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'BasementFloorInsulationMeasureInputTextBox
        '
        Me.BasementFloorInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.BasementFloorInsulationMeasureInputTextBox.AllowEmpty = False
        Me.BasementFloorInsulationMeasureInputTextBox.AutoSize = True
        Me.BasementFloorInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementFloorInsulationMeasureInputTextBox.Location = New System.Drawing.Point(97, 26)
        Me.BasementFloorInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(3, 0, 0, 5)
        Me.BasementFloorInsulationMeasureInputTextBox.Name = "BasementFloorInsulationMeasureInputTextBox"
        Me.BasementFloorInsulationMeasureInputTextBox.ShowButton = False
        Me.BasementFloorInsulationMeasureInputTextBox.ShowUnits = True
        Me.BasementFloorInsulationMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.BasementFloorInsulationMeasureInputTextBox.TabIndex = 117
        Me.BasementFloorInsulationMeasureInputTextBox.Template = Nothing
        Me.BasementFloorInsulationMeasureInputTextBox.TextBoxWidth = 85
        Me.BasementFloorInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementFloorInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.BasementFloorInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.BasementFloorInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX3.Location = New System.Drawing.Point(0, 0)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(75, 23)
        Me.LabelX3.TabIndex = 113
        Me.LabelX3.Text = "Basement"
        '
        'SlabOnGradePanel
        '
        Me.SlabOnGradePanel.Controls.Add(Me.SLabInsualtionMeasureInputTextBox)
        Me.SlabOnGradePanel.Controls.Add(Me.LabelX12)
        Me.SlabOnGradePanel.Controls.Add(Me.LabelX13)
        Me.SlabOnGradePanel.Controls.Add(Me.LabelX4)
        Me.SlabOnGradePanel.Controls.Add(Me.SlabTypeTextBox)
        Me.SlabOnGradePanel.Location = New System.Drawing.Point(3, 289)
        Me.SlabOnGradePanel.Name = "SlabOnGradePanel"
        Me.SlabOnGradePanel.Size = New System.Drawing.Size(614, 103)
        Me.SlabOnGradePanel.TabIndex = 116
        '
        'SLabInsualtionMeasureInputTextBox
        '
        Me.SLabInsualtionMeasureInputTextBox.AdditionalText = Nothing
        Me.SLabInsualtionMeasureInputTextBox.AllowEmpty = False
        Me.SLabInsualtionMeasureInputTextBox.AutoSize = True
        Me.SLabInsualtionMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SLabInsualtionMeasureInputTextBox.Location = New System.Drawing.Point(164, 62)
        Me.SLabInsualtionMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SLabInsualtionMeasureInputTextBox.Name = "SLabInsualtionMeasureInputTextBox"
        Me.SLabInsualtionMeasureInputTextBox.ShowButton = False
        Me.SLabInsualtionMeasureInputTextBox.ShowUnits = True
        Me.SLabInsualtionMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.SLabInsualtionMeasureInputTextBox.TabIndex = 114
        Me.SLabInsualtionMeasureInputTextBox.Template = Nothing
        Me.SLabInsualtionMeasureInputTextBox.TextBoxWidth = 85
        Me.SLabInsualtionMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SLabInsualtionMeasureInputTextBox.WatermarkEnabled = True
        Me.SLabInsualtionMeasureInputTextBox.WatermarkFont = Nothing
        Me.SLabInsualtionMeasureInputTextBox.WaterMarkText = ""
        '
        'LabelX12
        '
        Me.LabelX12.AutoSize = True
        Me.LabelX12.BackgroundStyle.Class = ""
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Location = New System.Drawing.Point(104, 63)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(53, 15)
        Me.LabelX12.TabIndex = 103
        Me.LabelX12.Text = "Insulation:"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX13
        '
        Me.LabelX13.AutoSize = True
        Me.LabelX13.BackgroundStyle.Class = ""
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Location = New System.Drawing.Point(103, 35)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(55, 15)
        Me.LabelX13.TabIndex = 100
        Me.LabelX13.Text = "Slab Type:"
        Me.LabelX13.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(4, 0)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(171, 23)
        Me.LabelX4.TabIndex = 95
        Me.LabelX4.Text = "Slab On Grade"
        '
        'SlabTypeTextBox
        '
        Me.SlabTypeTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.SlabTypeTextBox.Border.Class = "TextBoxBorder"
        Me.SlabTypeTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlabTypeTextBox.ButtonCustom.Visible = True
        Me.SlabTypeTextBox.Location = New System.Drawing.Point(164, 34)
        Me.SlabTypeTextBox.Name = "SlabTypeTextBox"
        Me.SlabTypeTextBox.ReadOnly = True
        Me.SlabTypeTextBox.Size = New System.Drawing.Size(370, 20)
        Me.SlabTypeTextBox.TabIndex = 113
        '
        'LabelX19
        '
        Me.LabelX19.AutoSize = True
        Me.LabelX19.BackgroundStyle.Class = ""
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Location = New System.Drawing.Point(111, 177)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(50, 15)
        Me.LabelX19.TabIndex = 107
        Me.LabelX19.Text = "Skylights:"
        Me.LabelX19.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'UnheatedFloorsNote
        '
        Me.UnheatedFloorsNote.AutoSize = True
        Me.UnheatedFloorsNote.BackgroundStyle.Class = ""
        Me.UnheatedFloorsNote.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnheatedFloorsNote.Location = New System.Drawing.Point(347, 234)
        Me.UnheatedFloorsNote.Name = "UnheatedFloorsNote"
        Me.UnheatedFloorsNote.Size = New System.Drawing.Size(190, 15)
        Me.UnheatedFloorsNote.TabIndex = 105
        Me.UnheatedFloorsNote.Text = "(For rooms not heated by radiant floor)"
        '
        'LabelX8
        '
        Me.LabelX8.BackgroundStyle.Class = ""
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(18, 207)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(142, 23)
        Me.LabelX8.TabIndex = 99
        Me.LabelX8.Text = "Exposed Unheated Floors:"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX7
        '
        Me.LabelX7.AutoSize = True
        Me.LabelX7.BackgroundStyle.Class = ""
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(94, 143)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(66, 15)
        Me.LabelX7.TabIndex = 98
        Me.LabelX7.Text = "Roof/Ceiling:"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        Me.LabelX6.AutoSize = True
        Me.LabelX6.BackgroundStyle.Class = ""
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(84, 107)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(76, 15)
        Me.LabelX6.TabIndex = 97
        Me.LabelX6.Text = "Exterior Doors:"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(110, 71)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(50, 15)
        Me.LabelX5.TabIndex = 96
        Me.LabelX5.Text = "Windows:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.Location = New System.Drawing.Point(6, 6)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(181, 23)
        Me.LabelX2.TabIndex = 93
        Me.LabelX2.Text = "Above Grade"
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(127, 39)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(33, 15)
        Me.LabelX1.TabIndex = 92
        Me.LabelX1.Text = "Walls:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'UnheatedFloorConstructionInput
        '
        Me.UnheatedFloorConstructionInput.AdditionalText = Nothing
        Me.UnheatedFloorConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.UnheatedFloorConstructionInput.AllowEmpty = True
        Me.UnheatedFloorConstructionInput.AutoSize = True
        Me.UnheatedFloorConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UnheatedFloorConstructionInput.Location = New System.Drawing.Point(167, 209)
        Me.UnheatedFloorConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.UnheatedFloorConstructionInput.Name = "UnheatedFloorConstructionInput"
        UnheatedFloorConstruction1.LayerNameOverride = ""
        UnheatedFloorConstruction1.Name = Nothing
        UnheatedFloorConstruction1.Rv = Nothing
        UnheatedFloorConstruction1.Source = ""
        UnheatedFloorConstruction1.StructureType = Nothing
        Me.UnheatedFloorConstructionInput.Selected = UnheatedFloorConstruction1
        Me.UnheatedFloorConstructionInput.ShowButton = True
        Me.UnheatedFloorConstructionInput.ShowUnits = True
        Me.UnheatedFloorConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.UnheatedFloorConstructionInput.TabIndex = 110
        Me.UnheatedFloorConstructionInput.Template = Nothing
        Me.UnheatedFloorConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.UnheatedFloorConstructionInput.TextBoxReadonly = True
        Me.UnheatedFloorConstructionInput.TextBoxWidth = 369
        Me.UnheatedFloorConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.UnheatedFloorConstructionInput.WatermarkEnabled = False
        Me.UnheatedFloorConstructionInput.WatermarkFont = Nothing
        Me.UnheatedFloorConstructionInput.WaterMarkText = ""
        '
        'SkylightConstructionInput
        '
        Me.SkylightConstructionInput.AdditionalText = Nothing
        Me.SkylightConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.SkylightConstructionInput.AllowEmpty = True
        Me.SkylightConstructionInput.AutoSize = True
        Me.SkylightConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SkylightConstructionInput.Location = New System.Drawing.Point(167, 175)
        Me.SkylightConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.SkylightConstructionInput.Name = "SkylightConstructionInput"
        SkylightConstruction1.LayerNameOverride = ""
        SkylightConstruction1.Name = Nothing
        SkylightConstruction1.Rv = Nothing
        SkylightConstruction1.Source = ""
        SkylightConstruction1.StructureType = Nothing
        Me.SkylightConstructionInput.Selected = SkylightConstruction1
        Me.SkylightConstructionInput.ShowButton = True
        Me.SkylightConstructionInput.ShowUnits = True
        Me.SkylightConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.SkylightConstructionInput.TabIndex = 109
        Me.SkylightConstructionInput.Template = Nothing
        Me.SkylightConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.SkylightConstructionInput.TextBoxReadonly = True
        Me.SkylightConstructionInput.TextBoxWidth = 369
        Me.SkylightConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SkylightConstructionInput.WatermarkEnabled = False
        Me.SkylightConstructionInput.WatermarkFont = Nothing
        Me.SkylightConstructionInput.WaterMarkText = ""
        '
        'RoofConstructionInput
        '
        Me.RoofConstructionInput.AdditionalText = Nothing
        Me.RoofConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.RoofConstructionInput.AllowEmpty = True
        Me.RoofConstructionInput.AutoSize = True
        Me.RoofConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RoofConstructionInput.Location = New System.Drawing.Point(167, 140)
        Me.RoofConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.RoofConstructionInput.Name = "RoofConstructionInput"
        RoofConstruction1.LayerNameOverride = ""
        RoofConstruction1.Name = Nothing
        RoofConstruction1.Rv = Nothing
        RoofConstruction1.Source = ""
        RoofConstruction1.StructureType = Nothing
        Me.RoofConstructionInput.Selected = RoofConstruction1
        Me.RoofConstructionInput.ShowButton = True
        Me.RoofConstructionInput.ShowUnits = True
        Me.RoofConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.RoofConstructionInput.TabIndex = 108
        Me.RoofConstructionInput.Template = Nothing
        Me.RoofConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.RoofConstructionInput.TextBoxReadonly = True
        Me.RoofConstructionInput.TextBoxWidth = 369
        Me.RoofConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.RoofConstructionInput.WatermarkEnabled = False
        Me.RoofConstructionInput.WatermarkFont = Nothing
        Me.RoofConstructionInput.WaterMarkText = ""
        '
        'DoorConstructionInput
        '
        Me.DoorConstructionInput.AdditionalText = Nothing
        Me.DoorConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.DoorConstructionInput.AllowEmpty = True
        Me.DoorConstructionInput.AutoSize = True
        Me.DoorConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DoorConstructionInput.Location = New System.Drawing.Point(167, 105)
        Me.DoorConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.DoorConstructionInput.Name = "DoorConstructionInput"
        DoorConstruction1.LayerNameOverride = ""
        DoorConstruction1.Name = Nothing
        DoorConstruction1.Rv = Nothing
        DoorConstruction1.Source = ""
        DoorConstruction1.StructureType = Nothing
        Me.DoorConstructionInput.Selected = DoorConstruction1
        Me.DoorConstructionInput.ShowButton = True
        Me.DoorConstructionInput.ShowUnits = True
        Me.DoorConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.DoorConstructionInput.TabIndex = 106
        Me.DoorConstructionInput.Template = Nothing
        Me.DoorConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.DoorConstructionInput.TextBoxReadonly = True
        Me.DoorConstructionInput.TextBoxWidth = 369
        Me.DoorConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.DoorConstructionInput.WatermarkEnabled = False
        Me.DoorConstructionInput.WatermarkFont = Nothing
        Me.DoorConstructionInput.WaterMarkText = ""
        '
        'WindowConstructionInput
        '
        Me.WindowConstructionInput.AdditionalText = Nothing
        Me.WindowConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.WindowConstructionInput.AllowEmpty = True
        Me.WindowConstructionInput.AutoSize = True
        Me.WindowConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WindowConstructionInput.Location = New System.Drawing.Point(167, 70)
        Me.WindowConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.WindowConstructionInput.Name = "WindowConstructionInput"
        WindowConstruction1.LayerNameOverride = ""
        WindowConstruction1.Name = Nothing
        WindowConstruction1.Rv = Nothing
        WindowConstruction1.Source = ""
        WindowConstruction1.StructureType = Nothing
        Me.WindowConstructionInput.Selected = WindowConstruction1
        Me.WindowConstructionInput.ShowButton = True
        Me.WindowConstructionInput.ShowUnits = True
        Me.WindowConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.WindowConstructionInput.TabIndex = 102
        Me.WindowConstructionInput.Template = Nothing
        Me.WindowConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.WindowConstructionInput.TextBoxReadonly = True
        Me.WindowConstructionInput.TextBoxWidth = 369
        Me.WindowConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WindowConstructionInput.WatermarkEnabled = False
        Me.WindowConstructionInput.WatermarkFont = Nothing
        Me.WindowConstructionInput.WaterMarkText = ""
        '
        'WallConstructionInput
        '
        Me.WallConstructionInput.AdditionalText = Nothing
        Me.WallConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.WallConstructionInput.AllowEmpty = True
        Me.WallConstructionInput.AutoSize = True
        Me.WallConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WallConstructionInput.Location = New System.Drawing.Point(167, 35)
        Me.WallConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.WallConstructionInput.Name = "WallConstructionInput"
        WallConstruction1.LayerNameOverride = ""
        WallConstruction1.Name = Nothing
        WallConstruction1.Rv = Nothing
        WallConstruction1.Source = ""
        WallConstruction1.StructureType = Nothing
        Me.WallConstructionInput.Selected = WallConstruction1
        Me.WallConstructionInput.ShowButton = True
        Me.WallConstructionInput.ShowUnits = True
        Me.WallConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.WallConstructionInput.TabIndex = 91
        Me.WallConstructionInput.Template = Nothing
        Me.WallConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.WallConstructionInput.TextBoxReadonly = True
        Me.WallConstructionInput.TextBoxWidth = 369
        Me.WallConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WallConstructionInput.WatermarkEnabled = False
        Me.WallConstructionInput.WatermarkFont = Nothing
        Me.WallConstructionInput.WaterMarkText = ""
        '
        'GeneralTabPage
        '
        Me.GeneralTabPage.Controls.Add(Me.FlowLayoutPanel1)
        Me.GeneralTabPage.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTabPage.Name = "GeneralTabPage"
        Me.GeneralTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTabPage.Size = New System.Drawing.Size(748, 420)
        Me.GeneralTabPage.TabIndex = 0
        Me.GeneralTabPage.Text = "More Properties"
        Me.GeneralTabPage.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.HeatedAreaPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.HeightPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.DepthBelowGradePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.SpaceAbovePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.SpaceBelowPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.SkylightPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.CeilingAreaPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.ManualHeatLossPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.BasementHeightAboveGradePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.FloorCoveringPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.MaxSurfaceTempPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.HeatingDesignTempPanel)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(20, 20)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(598, 395)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RoomNameTextBox)
        Me.Panel1.Controls.Add(Me.LabelX17)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 27)
        Me.Panel1.TabIndex = 0
        '
        'RoomNameTextBox
        '
        Me.RoomNameTextBox.Border.Class = "TextBoxBorder"
        Me.RoomNameTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RoomNameTextBox.Location = New System.Drawing.Point(123, 4)
        Me.RoomNameTextBox.Name = "RoomNameTextBox"
        Me.RoomNameTextBox.Size = New System.Drawing.Size(192, 20)
        Me.RoomNameTextBox.TabIndex = 1
        '
        'LabelX17
        '
        Me.LabelX17.BackgroundStyle.Class = ""
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.Location = New System.Drawing.Point(4, -2)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(75, 23)
        Me.LabelX17.TabIndex = 0
        Me.LabelX17.Text = "Name:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.RoomAreaInputBox)
        Me.Panel3.Controls.Add(Me.LabelX18)
        Me.Panel3.Location = New System.Drawing.Point(3, 36)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(461, 27)
        Me.Panel3.TabIndex = 1
        '
        'RoomAreaInputBox
        '
        Me.RoomAreaInputBox.AdditionalText = Nothing
        Me.RoomAreaInputBox.AllowEmpty = True
        Me.RoomAreaInputBox.AutoSize = True
        Me.RoomAreaInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RoomAreaInputBox.Location = New System.Drawing.Point(123, 1)
        Me.RoomAreaInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.RoomAreaInputBox.Name = "RoomAreaInputBox"
        Me.RoomAreaInputBox.ShowButton = False
        Me.RoomAreaInputBox.ShowUnits = True
        Me.RoomAreaInputBox.Size = New System.Drawing.Size(105, 20)
        Me.RoomAreaInputBox.TabIndex = 1
        Me.RoomAreaInputBox.Template = Nothing
        Me.RoomAreaInputBox.TextBoxWidth = 105
        Me.RoomAreaInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.RoomAreaInputBox.WatermarkEnabled = True
        Me.RoomAreaInputBox.WatermarkFont = Nothing
        Me.RoomAreaInputBox.WaterMarkText = ""
        '
        'LabelX18
        '
        Me.LabelX18.BackgroundStyle.Class = ""
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.Location = New System.Drawing.Point(4, -2)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(75, 23)
        Me.LabelX18.TabIndex = 0
        Me.LabelX18.Text = "Area:"
        '
        'HeatedAreaPanel
        '
        Me.HeatedAreaPanel.Controls.Add(Me.HeatedAreaInputBox)
        Me.HeatedAreaPanel.Controls.Add(Me.LabelX23)
        Me.HeatedAreaPanel.Location = New System.Drawing.Point(3, 69)
        Me.HeatedAreaPanel.Name = "HeatedAreaPanel"
        Me.HeatedAreaPanel.Size = New System.Drawing.Size(461, 27)
        Me.HeatedAreaPanel.TabIndex = 2
        '
        'HeatedAreaInputBox
        '
        Me.HeatedAreaInputBox.AdditionalText = Nothing
        Me.HeatedAreaInputBox.AllowEmpty = True
        Me.HeatedAreaInputBox.AutoSize = True
        Me.HeatedAreaInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatedAreaInputBox.Location = New System.Drawing.Point(123, 1)
        Me.HeatedAreaInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HeatedAreaInputBox.Name = "HeatedAreaInputBox"
        Me.HeatedAreaInputBox.ShowButton = False
        Me.HeatedAreaInputBox.ShowUnits = True
        Me.HeatedAreaInputBox.Size = New System.Drawing.Size(105, 20)
        Me.HeatedAreaInputBox.TabIndex = 1
        Me.HeatedAreaInputBox.Template = Nothing
        Me.HeatedAreaInputBox.TextBoxWidth = 105
        Me.HeatedAreaInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeatedAreaInputBox.WatermarkEnabled = True
        Me.HeatedAreaInputBox.WatermarkFont = Nothing
        Me.HeatedAreaInputBox.WaterMarkText = ""
        '
        'LabelX23
        '
        Me.LabelX23.BackgroundStyle.Class = ""
        Me.LabelX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX23.Location = New System.Drawing.Point(4, -2)
        Me.LabelX23.Name = "LabelX23"
        Me.LabelX23.Size = New System.Drawing.Size(75, 23)
        Me.LabelX23.TabIndex = 0
        Me.LabelX23.Text = "Heated Area:"
        '
        'HeightPanel
        '
        Me.HeightPanel.Controls.Add(Me.RoomHeightInputBox)
        Me.HeightPanel.Controls.Add(Me.LabelX22)
        Me.HeightPanel.Location = New System.Drawing.Point(3, 102)
        Me.HeightPanel.Name = "HeightPanel"
        Me.HeightPanel.Size = New System.Drawing.Size(461, 27)
        Me.HeightPanel.TabIndex = 1
        '
        'RoomHeightInputBox
        '
        Me.RoomHeightInputBox.AdditionalText = Nothing
        Me.RoomHeightInputBox.AllowEmpty = True
        Me.RoomHeightInputBox.AutoSize = True
        Me.RoomHeightInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RoomHeightInputBox.Location = New System.Drawing.Point(123, 1)
        Me.RoomHeightInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.RoomHeightInputBox.Name = "RoomHeightInputBox"
        Me.RoomHeightInputBox.ShowButton = False
        Me.RoomHeightInputBox.ShowUnits = True
        Me.RoomHeightInputBox.Size = New System.Drawing.Size(105, 20)
        Me.RoomHeightInputBox.TabIndex = 1
        Me.RoomHeightInputBox.Template = Nothing
        Me.RoomHeightInputBox.TextBoxWidth = 105
        Me.RoomHeightInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.RoomHeightInputBox.WatermarkEnabled = True
        Me.RoomHeightInputBox.WatermarkFont = Nothing
        Me.RoomHeightInputBox.WaterMarkText = ""
        '
        'LabelX22
        '
        Me.LabelX22.BackgroundStyle.Class = ""
        Me.LabelX22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX22.Location = New System.Drawing.Point(4, -2)
        Me.LabelX22.Name = "LabelX22"
        Me.LabelX22.Size = New System.Drawing.Size(75, 23)
        Me.LabelX22.TabIndex = 0
        Me.LabelX22.Text = "Height:"
        '
        'DepthBelowGradePanel
        '
        Me.DepthBelowGradePanel.Controls.Add(Me.DepthBelowGradeInputBox)
        Me.DepthBelowGradePanel.Controls.Add(Me.AreaLabel)
        Me.DepthBelowGradePanel.Location = New System.Drawing.Point(3, 135)
        Me.DepthBelowGradePanel.Name = "DepthBelowGradePanel"
        Me.DepthBelowGradePanel.Size = New System.Drawing.Size(461, 27)
        Me.DepthBelowGradePanel.TabIndex = 1
        '
        'DepthBelowGradeInputBox
        '
        Me.DepthBelowGradeInputBox.AdditionalText = Nothing
        Me.DepthBelowGradeInputBox.AllowEmpty = True
        Me.DepthBelowGradeInputBox.AutoSize = True
        Me.DepthBelowGradeInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DepthBelowGradeInputBox.Location = New System.Drawing.Point(123, 0)
        Me.DepthBelowGradeInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.DepthBelowGradeInputBox.Name = "DepthBelowGradeInputBox"
        Me.DepthBelowGradeInputBox.ShowButton = False
        Me.DepthBelowGradeInputBox.ShowUnits = True
        Me.DepthBelowGradeInputBox.Size = New System.Drawing.Size(105, 20)
        Me.DepthBelowGradeInputBox.TabIndex = 1
        Me.DepthBelowGradeInputBox.Template = Nothing
        Me.DepthBelowGradeInputBox.TextBoxWidth = 105
        Me.DepthBelowGradeInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.DepthBelowGradeInputBox.WatermarkEnabled = True
        Me.DepthBelowGradeInputBox.WatermarkFont = Nothing
        Me.DepthBelowGradeInputBox.WaterMarkText = ""
        '
        'AreaLabel
        '
        Me.AreaLabel.BackgroundStyle.Class = ""
        Me.AreaLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AreaLabel.Location = New System.Drawing.Point(4, -2)
        Me.AreaLabel.Name = "AreaLabel"
        Me.AreaLabel.Size = New System.Drawing.Size(105, 23)
        Me.AreaLabel.TabIndex = 0
        Me.AreaLabel.Text = "Depth Below Grade:"
        '
        'SpaceAbovePanel
        '
        Me.SpaceAbovePanel.Controls.Add(Me.SpaceAboveCombo)
        Me.SpaceAbovePanel.Controls.Add(Me.LabelX21)
        Me.SpaceAbovePanel.Location = New System.Drawing.Point(3, 168)
        Me.SpaceAbovePanel.Name = "SpaceAbovePanel"
        Me.SpaceAbovePanel.Size = New System.Drawing.Size(461, 27)
        Me.SpaceAbovePanel.TabIndex = 1
        '
        'SpaceAboveCombo
        '
        Me.SpaceAboveCombo.DisplayMember = "Text"
        Me.SpaceAboveCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SpaceAboveCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SpaceAboveCombo.FormattingEnabled = True
        Me.SpaceAboveCombo.ItemHeight = 14
        Me.SpaceAboveCombo.Location = New System.Drawing.Point(123, 4)
        Me.SpaceAboveCombo.Name = "SpaceAboveCombo"
        Me.SpaceAboveCombo.Size = New System.Drawing.Size(146, 20)
        Me.SpaceAboveCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SpaceAboveCombo.TabIndex = 1
        '
        'LabelX21
        '
        Me.LabelX21.BackgroundStyle.Class = ""
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX21.Location = New System.Drawing.Point(4, -2)
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.Size = New System.Drawing.Size(105, 23)
        Me.LabelX21.TabIndex = 0
        Me.LabelX21.Text = "Space Above:"
        '
        'SpaceBelowPanel
        '
        Me.SpaceBelowPanel.Controls.Add(Me.SpaceBelowCombo)
        Me.SpaceBelowPanel.Controls.Add(Me.LabelX20)
        Me.SpaceBelowPanel.Location = New System.Drawing.Point(3, 201)
        Me.SpaceBelowPanel.Name = "SpaceBelowPanel"
        Me.SpaceBelowPanel.Size = New System.Drawing.Size(461, 27)
        Me.SpaceBelowPanel.TabIndex = 1
        '
        'SpaceBelowCombo
        '
        Me.SpaceBelowCombo.DisplayMember = "Text"
        Me.SpaceBelowCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SpaceBelowCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SpaceBelowCombo.FormattingEnabled = True
        Me.SpaceBelowCombo.ItemHeight = 14
        Me.SpaceBelowCombo.Location = New System.Drawing.Point(123, 4)
        Me.SpaceBelowCombo.Name = "SpaceBelowCombo"
        Me.SpaceBelowCombo.Size = New System.Drawing.Size(146, 20)
        Me.SpaceBelowCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SpaceBelowCombo.TabIndex = 1
        '
        'LabelX20
        '
        Me.LabelX20.BackgroundStyle.Class = ""
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX20.Location = New System.Drawing.Point(4, -2)
        Me.LabelX20.Name = "LabelX20"
        Me.LabelX20.Size = New System.Drawing.Size(105, 23)
        Me.LabelX20.TabIndex = 0
        Me.LabelX20.Text = "Space Below:"
        '
        'SkylightPanel
        '
        Me.SkylightPanel.Controls.Add(Me.SkylightAreaInputBox)
        Me.SkylightPanel.Controls.Add(Me.LabelX9)
        Me.SkylightPanel.Location = New System.Drawing.Point(3, 234)
        Me.SkylightPanel.Name = "SkylightPanel"
        Me.SkylightPanel.Size = New System.Drawing.Size(461, 27)
        Me.SkylightPanel.TabIndex = 1
        '
        'SkylightAreaInputBox
        '
        Me.SkylightAreaInputBox.AdditionalText = Nothing
        Me.SkylightAreaInputBox.AllowEmpty = True
        Me.SkylightAreaInputBox.AutoSize = True
        Me.SkylightAreaInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SkylightAreaInputBox.Location = New System.Drawing.Point(123, 1)
        Me.SkylightAreaInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SkylightAreaInputBox.Name = "SkylightAreaInputBox"
        Me.SkylightAreaInputBox.ShowButton = False
        Me.SkylightAreaInputBox.ShowUnits = True
        Me.SkylightAreaInputBox.Size = New System.Drawing.Size(105, 20)
        Me.SkylightAreaInputBox.TabIndex = 1
        Me.SkylightAreaInputBox.Template = Nothing
        Me.SkylightAreaInputBox.TextBoxWidth = 105
        Me.SkylightAreaInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SkylightAreaInputBox.WatermarkEnabled = True
        Me.SkylightAreaInputBox.WatermarkFont = Nothing
        Me.SkylightAreaInputBox.WaterMarkText = ""
        '
        'LabelX9
        '
        Me.LabelX9.BackgroundStyle.Class = ""
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Location = New System.Drawing.Point(4, -2)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(75, 23)
        Me.LabelX9.TabIndex = 0
        Me.LabelX9.Text = "Skylight Area:"
        '
        'CeilingAreaPanel
        '
        Me.CeilingAreaPanel.Controls.Add(Me.ExposedCeilingAreaResetButton)
        Me.CeilingAreaPanel.Controls.Add(Me.CeilingAreaInputBox)
        Me.CeilingAreaPanel.Controls.Add(Me.LabelX11)
        Me.CeilingAreaPanel.Location = New System.Drawing.Point(3, 267)
        Me.CeilingAreaPanel.Name = "CeilingAreaPanel"
        Me.CeilingAreaPanel.Size = New System.Drawing.Size(461, 27)
        Me.CeilingAreaPanel.TabIndex = 2
        '
        'ExposedCeilingAreaResetButton
        '
        Me.ExposedCeilingAreaResetButton.Location = New System.Drawing.Point(318, 1)
        Me.ExposedCeilingAreaResetButton.Name = "ExposedCeilingAreaResetButton"
        Me.ExposedCeilingAreaResetButton.Size = New System.Drawing.Size(118, 23)
        Me.ExposedCeilingAreaResetButton.TabIndex = 3
        Me.ExposedCeilingAreaResetButton.Text = "Reset To Automatic"
        Me.ExposedCeilingAreaResetButton.UseVisualStyleBackColor = True
        '
        'CeilingAreaInputBox
        '
        Me.CeilingAreaInputBox.AdditionalText = Nothing
        Me.CeilingAreaInputBox.AllowEmpty = True
        Me.CeilingAreaInputBox.AutoSize = True
        Me.CeilingAreaInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CeilingAreaInputBox.Location = New System.Drawing.Point(123, 1)
        Me.CeilingAreaInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CeilingAreaInputBox.Name = "CeilingAreaInputBox"
        Me.CeilingAreaInputBox.ShowButton = False
        Me.CeilingAreaInputBox.ShowUnits = True
        Me.CeilingAreaInputBox.Size = New System.Drawing.Size(105, 20)
        Me.CeilingAreaInputBox.TabIndex = 1
        Me.CeilingAreaInputBox.Template = Nothing
        Me.CeilingAreaInputBox.TextBoxWidth = 105
        Me.CeilingAreaInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CeilingAreaInputBox.WatermarkEnabled = True
        Me.CeilingAreaInputBox.WatermarkFont = Nothing
        Me.CeilingAreaInputBox.WaterMarkText = ""
        '
        'LabelX11
        '
        Me.LabelX11.BackgroundStyle.Class = ""
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Location = New System.Drawing.Point(4, -2)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(111, 23)
        Me.LabelX11.TabIndex = 0
        Me.LabelX11.Text = "Exposed Ceiling Area:"
        '
        'ManualHeatLossPanel
        '
        Me.ManualHeatLossPanel.Controls.Add(Me.HeatLossResetButton)
        Me.ManualHeatLossPanel.Controls.Add(Me.ManualHeatLossInputBox)
        Me.ManualHeatLossPanel.Controls.Add(Me.LabelX14)
        Me.ManualHeatLossPanel.Location = New System.Drawing.Point(3, 300)
        Me.ManualHeatLossPanel.Name = "ManualHeatLossPanel"
        Me.ManualHeatLossPanel.Size = New System.Drawing.Size(461, 27)
        Me.ManualHeatLossPanel.TabIndex = 1
        '
        'HeatLossResetButton
        '
        Me.HeatLossResetButton.Location = New System.Drawing.Point(318, 1)
        Me.HeatLossResetButton.Name = "HeatLossResetButton"
        Me.HeatLossResetButton.Size = New System.Drawing.Size(118, 23)
        Me.HeatLossResetButton.TabIndex = 2
        Me.HeatLossResetButton.Text = "Reset To Automatic"
        Me.HeatLossResetButton.UseVisualStyleBackColor = True
        '
        'ManualHeatLossInputBox
        '
        Me.ManualHeatLossInputBox.AdditionalText = Nothing
        Me.ManualHeatLossInputBox.AllowEmpty = True
        Me.ManualHeatLossInputBox.AutoSize = True
        Me.ManualHeatLossInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ManualHeatLossInputBox.Location = New System.Drawing.Point(123, 1)
        Me.ManualHeatLossInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ManualHeatLossInputBox.Name = "ManualHeatLossInputBox"
        Me.ManualHeatLossInputBox.ShowButton = False
        Me.ManualHeatLossInputBox.ShowUnits = True
        Me.ManualHeatLossInputBox.Size = New System.Drawing.Size(105, 20)
        Me.ManualHeatLossInputBox.TabIndex = 1
        Me.ManualHeatLossInputBox.Template = Nothing
        Me.ManualHeatLossInputBox.TextBoxWidth = 105
        Me.ManualHeatLossInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.ManualHeatLossInputBox.WatermarkEnabled = True
        Me.ManualHeatLossInputBox.WatermarkFont = Nothing
        Me.ManualHeatLossInputBox.WaterMarkText = ""
        '
        'LabelX14
        '
        Me.LabelX14.BackgroundStyle.Class = ""
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Location = New System.Drawing.Point(4, -2)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(105, 23)
        Me.LabelX14.TabIndex = 0
        Me.LabelX14.Text = "Manual Heat Loss:"
        '
        'BasementHeightAboveGradePanel
        '
        Me.BasementHeightAboveGradePanel.Controls.Add(Me.LabelX16)
        Me.BasementHeightAboveGradePanel.Controls.Add(Me.BasementHeightAboveGradeTextBox)
        Me.BasementHeightAboveGradePanel.Controls.Add(Me.LabelX15)
        Me.BasementHeightAboveGradePanel.Location = New System.Drawing.Point(3, 333)
        Me.BasementHeightAboveGradePanel.Name = "BasementHeightAboveGradePanel"
        Me.BasementHeightAboveGradePanel.Size = New System.Drawing.Size(497, 27)
        Me.BasementHeightAboveGradePanel.TabIndex = 1
        '
        'LabelX16
        '
        Me.LabelX16.BackgroundStyle.Class = ""
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Location = New System.Drawing.Point(286, 1)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(197, 23)
        Me.LabelX16.TabIndex = 2
        Me.LabelX16.Text = "(Height of basement wall above grade.)"
        '
        'BasementHeightAboveGradeTextBox
        '
        Me.BasementHeightAboveGradeTextBox.AdditionalText = Nothing
        Me.BasementHeightAboveGradeTextBox.AllowEmpty = True
        Me.BasementHeightAboveGradeTextBox.AutoSize = True
        Me.BasementHeightAboveGradeTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementHeightAboveGradeTextBox.Location = New System.Drawing.Point(123, 0)
        Me.BasementHeightAboveGradeTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BasementHeightAboveGradeTextBox.Name = "BasementHeightAboveGradeTextBox"
        Me.BasementHeightAboveGradeTextBox.ShowButton = False
        Me.BasementHeightAboveGradeTextBox.ShowUnits = True
        Me.BasementHeightAboveGradeTextBox.Size = New System.Drawing.Size(105, 20)
        Me.BasementHeightAboveGradeTextBox.TabIndex = 1
        Me.BasementHeightAboveGradeTextBox.Template = Nothing
        Me.BasementHeightAboveGradeTextBox.TextBoxWidth = 105
        Me.BasementHeightAboveGradeTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementHeightAboveGradeTextBox.WatermarkEnabled = True
        Me.BasementHeightAboveGradeTextBox.WatermarkFont = Nothing
        Me.BasementHeightAboveGradeTextBox.WaterMarkText = ""
        '
        'LabelX15
        '
        Me.LabelX15.BackgroundStyle.Class = ""
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.Location = New System.Drawing.Point(4, -2)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Size = New System.Drawing.Size(116, 23)
        Me.LabelX15.TabIndex = 0
        Me.LabelX15.Text = "Basement Above:"
        '
        'FloorCoveringPanel
        '
        Me.FloorCoveringPanel.Controls.Add(Me.FloorCoveringInputBox)
        Me.FloorCoveringPanel.Controls.Add(Me.FloorCoveringLabel)
        Me.FloorCoveringPanel.Location = New System.Drawing.Point(3, 366)
        Me.FloorCoveringPanel.Name = "FloorCoveringPanel"
        Me.FloorCoveringPanel.Size = New System.Drawing.Size(460, 27)
        Me.FloorCoveringPanel.TabIndex = 2
        '
        'FloorCoveringInputBox
        '
        Me.FloorCoveringInputBox.AdditionalText = Nothing
        Me.FloorCoveringInputBox.AfterConstructionSelectionOperations = Nothing
        Me.FloorCoveringInputBox.AllowEmpty = True
        Me.FloorCoveringInputBox.AutoSize = True
        Me.FloorCoveringInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FloorCoveringInputBox.Location = New System.Drawing.Point(123, 3)
        Me.FloorCoveringInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.FloorCoveringInputBox.Name = "FloorCoveringInputBox"
        Me.FloorCoveringInputBox.Selected = Nothing
        Me.FloorCoveringInputBox.ShowButton = True
        Me.FloorCoveringInputBox.ShowUnits = True
        Me.FloorCoveringInputBox.Size = New System.Drawing.Size(250, 20)
        Me.FloorCoveringInputBox.TabIndex = 1
        Me.FloorCoveringInputBox.Template = Nothing
        Me.FloorCoveringInputBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.FloorCoveringInputBox.TextBoxReadonly = False
        Me.FloorCoveringInputBox.TextBoxWidth = 250
        Me.FloorCoveringInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.FloorCoveringInputBox.WatermarkEnabled = True
        Me.FloorCoveringInputBox.WatermarkFont = Nothing
        Me.FloorCoveringInputBox.WaterMarkText = ""
        '
        'FloorCoveringLabel
        '
        Me.FloorCoveringLabel.BackgroundStyle.Class = ""
        Me.FloorCoveringLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FloorCoveringLabel.Location = New System.Drawing.Point(4, 0)
        Me.FloorCoveringLabel.Name = "FloorCoveringLabel"
        Me.FloorCoveringLabel.Size = New System.Drawing.Size(116, 23)
        Me.FloorCoveringLabel.TabIndex = 0
        Me.FloorCoveringLabel.Text = "Floor Covering:"
        '
        'MaxSurfaceTempPanel
        '
        Me.MaxSurfaceTempPanel.Controls.Add(Me.MaxSurfaceTempTextBox)
        Me.MaxSurfaceTempPanel.Controls.Add(Me.MaxSurfaceTempLabel)
        Me.MaxSurfaceTempPanel.Location = New System.Drawing.Point(3, 399)
        Me.MaxSurfaceTempPanel.Name = "MaxSurfaceTempPanel"
        Me.MaxSurfaceTempPanel.Size = New System.Drawing.Size(461, 27)
        Me.MaxSurfaceTempPanel.TabIndex = 2
        '
        'MaxSurfaceTempTextBox
        '
        Me.MaxSurfaceTempTextBox.AdditionalText = Nothing
        Me.MaxSurfaceTempTextBox.AllowEmpty = True
        Me.MaxSurfaceTempTextBox.AutoSize = True
        Me.MaxSurfaceTempTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MaxSurfaceTempTextBox.Location = New System.Drawing.Point(123, 1)
        Me.MaxSurfaceTempTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MaxSurfaceTempTextBox.Name = "MaxSurfaceTempTextBox"
        Me.MaxSurfaceTempTextBox.ShowButton = False
        Me.MaxSurfaceTempTextBox.ShowUnits = True
        Me.MaxSurfaceTempTextBox.Size = New System.Drawing.Size(105, 20)
        Me.MaxSurfaceTempTextBox.TabIndex = 1
        Me.MaxSurfaceTempTextBox.Template = Nothing
        Me.MaxSurfaceTempTextBox.TextBoxWidth = 105
        Me.MaxSurfaceTempTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MaxSurfaceTempTextBox.WatermarkEnabled = True
        Me.MaxSurfaceTempTextBox.WatermarkFont = Nothing
        Me.MaxSurfaceTempTextBox.WaterMarkText = ""
        '
        'MaxSurfaceTempLabel
        '
        Me.MaxSurfaceTempLabel.BackgroundStyle.Class = ""
        Me.MaxSurfaceTempLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MaxSurfaceTempLabel.Location = New System.Drawing.Point(4, -2)
        Me.MaxSurfaceTempLabel.Name = "MaxSurfaceTempLabel"
        Me.MaxSurfaceTempLabel.Size = New System.Drawing.Size(110, 23)
        Me.MaxSurfaceTempLabel.TabIndex = 0
        Me.MaxSurfaceTempLabel.Text = "Max Surface Temp:"
        '
        'HeatingDesignTempPanel
        '
        Me.HeatingDesignTempPanel.Controls.Add(Me.HeatingDesignTempTextBox)
        Me.HeatingDesignTempPanel.Controls.Add(Me.HeatingDesignTempLabel)
        Me.HeatingDesignTempPanel.Location = New System.Drawing.Point(3, 432)
        Me.HeatingDesignTempPanel.Name = "HeatingDesignTempPanel"
        Me.HeatingDesignTempPanel.Size = New System.Drawing.Size(461, 27)
        Me.HeatingDesignTempPanel.TabIndex = 3
        '
        'HeatingDesignTempTextBox
        '
        Me.HeatingDesignTempTextBox.AdditionalText = Nothing
        Me.HeatingDesignTempTextBox.AllowEmpty = True
        Me.HeatingDesignTempTextBox.AutoSize = True
        Me.HeatingDesignTempTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatingDesignTempTextBox.Location = New System.Drawing.Point(123, 1)
        Me.HeatingDesignTempTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HeatingDesignTempTextBox.Name = "HeatingDesignTempTextBox"
        Me.HeatingDesignTempTextBox.ShowButton = False
        Me.HeatingDesignTempTextBox.ShowUnits = True
        Me.HeatingDesignTempTextBox.Size = New System.Drawing.Size(105, 20)
        Me.HeatingDesignTempTextBox.TabIndex = 1
        Me.HeatingDesignTempTextBox.Template = Nothing
        Me.HeatingDesignTempTextBox.TextBoxWidth = 105
        Me.HeatingDesignTempTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeatingDesignTempTextBox.WatermarkEnabled = True
        Me.HeatingDesignTempTextBox.WatermarkFont = Nothing
        Me.HeatingDesignTempTextBox.WaterMarkText = ""
        '
        'HeatingDesignTempLabel
        '
        Me.HeatingDesignTempLabel.BackgroundStyle.Class = ""
        Me.HeatingDesignTempLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingDesignTempLabel.Location = New System.Drawing.Point(4, -2)
        Me.HeatingDesignTempLabel.Name = "HeatingDesignTempLabel"
        Me.HeatingDesignTempLabel.Size = New System.Drawing.Size(110, 23)
        Me.HeatingDesignTempLabel.TabIndex = 0
        Me.HeatingDesignTempLabel.Text = "Room Temp:"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(612, 467)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'MyCancelButton
        '
        Me.MyCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.MyCancelButton.Location = New System.Drawing.Point(693, 467)
        Me.MyCancelButton.Name = "MyCancelButton"
        Me.MyCancelButton.Size = New System.Drawing.Size(75, 23)
        Me.MyCancelButton.TabIndex = 2
        Me.MyCancelButton.Text = "Cancel"
        Me.MyCancelButton.UseVisualStyleBackColor = True
        '
        'CSASummaryWebBrowser
        '
        Me.CSASummaryWebBrowser.Location = New System.Drawing.Point(450, 34)
        Me.CSASummaryWebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.CSASummaryWebBrowser.Name = "CSASummaryWebBrowser"
        Me.CSASummaryWebBrowser.Size = New System.Drawing.Size(250, 250)
        Me.CSASummaryWebBrowser.TabIndex = 2
        '
        'HeatlossSummaryControl1
        '
        Me.HeatlossSummaryControl1.AutoScroll = True
        Me.HeatlossSummaryControl1.AutoSize = True
        Me.HeatlossSummaryControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatlossSummaryControl1.Location = New System.Drawing.Point(19, 11)
        Me.HeatlossSummaryControl1.Mode = Belderio.LoopCAD.HeatlossSummaryControl.HLSummaryMode.FloorplanMode
        Me.HeatlossSummaryControl1.Name = "HeatlossSummaryControl1"
        Me.HeatlossSummaryControl1.ShowInteriorArea = True
        Me.HeatlossSummaryControl1.Size = New System.Drawing.Size(515, 497)
        Me.HeatlossSummaryControl1.TabIndex = 1
        '
        'QuickDesignAreaForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.MyCancelButton
        Me.ClientSize = New System.Drawing.Size(780, 499)
        Me.Controls.Add(Me.MyCancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.TabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QuickDesignAreaForm"
        Me.ShowIcon = False
        Me.Text = "Room Properties"
        Me.TabControl.ResumeLayout(False)
        Me.HeatlossTab.ResumeLayout(False)
        Me.HeatlossTab.PerformLayout()
        Me.ConstructionTabPage.ResumeLayout(False)
        Me.ConstructionTabPage.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.SuspendedPanelInsulationPanel.ResumeLayout(False)
        Me.SuspendedPanelInsulationPanel.PerformLayout()
        Me.BasementPanel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.SlabOnGradePanel.ResumeLayout(False)
        Me.SlabOnGradePanel.PerformLayout()
        Me.GeneralTabPage.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.HeatedAreaPanel.ResumeLayout(False)
        Me.HeatedAreaPanel.PerformLayout()
        Me.HeightPanel.ResumeLayout(False)
        Me.HeightPanel.PerformLayout()
        Me.DepthBelowGradePanel.ResumeLayout(False)
        Me.DepthBelowGradePanel.PerformLayout()
        Me.SpaceAbovePanel.ResumeLayout(False)
        Me.SpaceBelowPanel.ResumeLayout(False)
        Me.SkylightPanel.ResumeLayout(False)
        Me.SkylightPanel.PerformLayout()
        Me.CeilingAreaPanel.ResumeLayout(False)
        Me.CeilingAreaPanel.PerformLayout()
        Me.ManualHeatLossPanel.ResumeLayout(False)
        Me.ManualHeatLossPanel.PerformLayout()
        Me.BasementHeightAboveGradePanel.ResumeLayout(False)
        Me.BasementHeightAboveGradePanel.PerformLayout()
        Me.FloorCoveringPanel.ResumeLayout(False)
        Me.FloorCoveringPanel.PerformLayout()
        Me.MaxSurfaceTempPanel.ResumeLayout(False)
        Me.MaxSurfaceTempPanel.PerformLayout()
        Me.HeatingDesignTempPanel.ResumeLayout(False)
        Me.HeatingDesignTempPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
