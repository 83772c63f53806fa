Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MJRadiantRoomsDlgControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanelTypePanel = New System.Windows.Forms.Panel()
        Me.PanelTypeTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PanelTypeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FloorCoveringPanel = New System.Windows.Forms.Panel()
        Me.CoveringBuildingConstructionInputTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.CoveringLabelX = New DevComponents.DotNetBar.LabelX()
        Me.InsulationSlabPanel = New System.Windows.Forms.Panel()
        Me.SlabInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SlabInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.BasementInsulationPanel = New System.Windows.Forms.Panel()
        Me.BasementInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.BasementInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.PanelInsualtionPanel = New System.Windows.Forms.Panel()
        Me.PanelInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.PanelInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.SlabPanelInsulationPanel = New System.Windows.Forms.Panel()
        Me.SlabPanelInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SlabPanelInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.DesignSpacingPanel = New System.Windows.Forms.Panel()
        Me.DesignSpacingMeasureInputComboBox = New Belderio.UI.MeasureInputComboBox()
        Me.DesignSpacingLabelX = New DevComponents.DotNetBar.LabelX()
        Me.MaxSurfaceTempPanel = New System.Windows.Forms.Panel()
        Me.MaxSurfaceTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.MaxSurTempLabelX = New DevComponents.DotNetBar.LabelX()
        Me.AutoSupplementalPanel = New System.Windows.Forms.Panel()
        Me.AutoSupplementalCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SupplementalMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.SupplementalReadOnlyLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.BaclossUnitsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.IsAutoBackLossCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.BackLossPercentComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.RequiredWaterTempMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RequiredWaterTempLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.ActualSurfaceTempLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ActualSurfaceTempMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RequiredSurfaceTempMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.SurfaceTempLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.ActualSpacingMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ActualSpacingLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.RequiredPanelUnitOutputMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RequiredPanelOutputMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RequiredPanelOutputLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.ActualPanelOutputMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.ActualPanelUnitOutputMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.ActualPanelOutputLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.BackLossesUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.BackLossesMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.BackLossesLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.RecoveredBackLossMeasureLabel2 = New Belderio.UI.MeasureLabel()
        Me.RecoveredBackLossUnitMeasureLabel2 = New Belderio.UI.MeasureLabel()
        Me.RecoveredBackLossLabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.IncludeBackLossesPanel = New System.Windows.Forms.Panel()
        Me.IncludbacklossCheckboxX2 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CircuitLayoutPanel = New System.Windows.Forms.Panel()
        Me.LineLabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.CircuitLayoutDescriptionLabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LayoutSettingsButton2 = New System.Windows.Forms.Button()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.QuickDesignPanel = New System.Windows.Forms.Panel()
        Me.QuickDesignRoomSettings1 = New Belderio.LoopCAD.PropertyControls.QuickDesignRoomSettings()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.RadiantNotAvailableLabelX = New DevComponents.DotNetBar.LabelX()
        Me.NoPanelsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.PanelTypePanel.SuspendLayout()
        Me.FloorCoveringPanel.SuspendLayout()
        Me.InsulationSlabPanel.SuspendLayout()
        Me.BasementInsulationPanel.SuspendLayout()
        Me.PanelInsualtionPanel.SuspendLayout()
        Me.SlabPanelInsulationPanel.SuspendLayout()
        Me.DesignSpacingPanel.SuspendLayout()
        Me.MaxSurfaceTempPanel.SuspendLayout()
        Me.AutoSupplementalPanel.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.IncludeBackLossesPanel.SuspendLayout()
        Me.CircuitLayoutPanel.SuspendLayout()
        Me.QuickDesignPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelTypePanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.FloorCoveringPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.InsulationSlabPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.BasementInsulationPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelInsualtionPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.SlabPanelInsulationPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.DesignSpacingPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.MaxSurfaceTempPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.AutoSupplementalPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel10)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel11)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel12)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel13)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel14)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel15)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel16)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel17)
        Me.FlowLayoutPanel2.Controls.Add(Me.IncludeBackLossesPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.CircuitLayoutPanel)
        Me.FlowLayoutPanel2.Controls.Add(Me.QuickDesignPanel)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(671, 644)
        Me.FlowLayoutPanel2.TabIndex = 1
        '
        'PanelTypePanel
        '
        Me.PanelTypePanel.Controls.Add(Me.PanelTypeTextBox)
        Me.PanelTypePanel.Controls.Add(Me.PanelTypeLabelX)
        Me.PanelTypePanel.Location = New System.Drawing.Point(3, 1)
        Me.PanelTypePanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.PanelTypePanel.Name = "PanelTypePanel"
        Me.PanelTypePanel.Size = New System.Drawing.Size(631, 24)
        Me.PanelTypePanel.TabIndex = 0
        '
        'PanelTypeTextBox
        '
        Me.PanelTypeTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PanelTypeTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.PanelTypeTextBox.Border.Class = "TextBoxBorder"
        Me.PanelTypeTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelTypeTextBox.ButtonCustom.Visible = True
        Me.PanelTypeTextBox.Location = New System.Drawing.Point(147, 2)
        Me.PanelTypeTextBox.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.PanelTypeTextBox.Name = "PanelTypeTextBox"
        Me.PanelTypeTextBox.ReadOnly = True
        Me.PanelTypeTextBox.Size = New System.Drawing.Size(325, 20)
        Me.PanelTypeTextBox.TabIndex = 3
        '
        'PanelTypeLabelX
        '
        Me.PanelTypeLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PanelTypeLabelX.AutoSize = True
        '
        '
        '
        Me.PanelTypeLabelX.BackgroundStyle.Class = ""
        Me.PanelTypeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelTypeLabelX.Location = New System.Drawing.Point(82, 4)
        Me.PanelTypeLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.PanelTypeLabelX.Name = "PanelTypeLabelX"
        Me.PanelTypeLabelX.Size = New System.Drawing.Size(61, 15)
        Me.PanelTypeLabelX.TabIndex = 2
        Me.PanelTypeLabelX.Text = "Panel Type:"
        Me.PanelTypeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FloorCoveringPanel
        '
        Me.FloorCoveringPanel.Controls.Add(Me.CoveringBuildingConstructionInputTextBox)
        Me.FloorCoveringPanel.Controls.Add(Me.CoveringLabelX)
        Me.FloorCoveringPanel.Location = New System.Drawing.Point(3, 27)
        Me.FloorCoveringPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.FloorCoveringPanel.Name = "FloorCoveringPanel"
        Me.FloorCoveringPanel.Size = New System.Drawing.Size(631, 24)
        Me.FloorCoveringPanel.TabIndex = 0
        '
        'CoveringBuildingConstructionInputTextBox
        '
        Me.CoveringBuildingConstructionInputTextBox.AdditionalText = Nothing
        Me.CoveringBuildingConstructionInputTextBox.AfterConstructionSelectionOperations = Nothing
        Me.CoveringBuildingConstructionInputTextBox.AllowEmpty = True
        Me.CoveringBuildingConstructionInputTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CoveringBuildingConstructionInputTextBox.AutoSize = True
        Me.CoveringBuildingConstructionInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoveringBuildingConstructionInputTextBox.Location = New System.Drawing.Point(147, 2)
        Me.CoveringBuildingConstructionInputTextBox.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.CoveringBuildingConstructionInputTextBox.Name = "CoveringBuildingConstructionInputTextBox"
        Me.CoveringBuildingConstructionInputTextBox.Selected = Nothing
        Me.CoveringBuildingConstructionInputTextBox.ShowButton = False
        Me.CoveringBuildingConstructionInputTextBox.ShowUnits = True
        Me.CoveringBuildingConstructionInputTextBox.Size = New System.Drawing.Size(325, 20)
        Me.CoveringBuildingConstructionInputTextBox.TabIndex = 36
        Me.CoveringBuildingConstructionInputTextBox.Template = Nothing
        Me.CoveringBuildingConstructionInputTextBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.CoveringBuildingConstructionInputTextBox.TextBoxReadonly = False
        Me.CoveringBuildingConstructionInputTextBox.TextBoxWidth = 325
        Me.CoveringBuildingConstructionInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CoveringBuildingConstructionInputTextBox.WatermarkEnabled = True
        Me.CoveringBuildingConstructionInputTextBox.WatermarkFont = Nothing
        Me.CoveringBuildingConstructionInputTextBox.WaterMarkText = ""
        '
        'CoveringLabelX
        '
        Me.CoveringLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CoveringLabelX.AutoSize = True
        '
        '
        '
        Me.CoveringLabelX.BackgroundStyle.Class = ""
        Me.CoveringLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoveringLabelX.Location = New System.Drawing.Point(65, 4)
        Me.CoveringLabelX.Name = "CoveringLabelX"
        Me.CoveringLabelX.Size = New System.Drawing.Size(78, 15)
        Me.CoveringLabelX.TabIndex = 35
        Me.CoveringLabelX.Text = "Floor Covering:"
        Me.CoveringLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'InsulationSlabPanel
        '
        Me.InsulationSlabPanel.Controls.Add(Me.SlabInsulationLabelX)
        Me.InsulationSlabPanel.Controls.Add(Me.SlabInsulationMeasureInputTextBox)
        Me.InsulationSlabPanel.Location = New System.Drawing.Point(3, 53)
        Me.InsulationSlabPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.InsulationSlabPanel.Name = "InsulationSlabPanel"
        Me.InsulationSlabPanel.Size = New System.Drawing.Size(631, 24)
        Me.InsulationSlabPanel.TabIndex = 0
        '
        'SlabInsulationLabelX
        '
        Me.SlabInsulationLabelX.AutoSize = True
        '
        '
        '
        Me.SlabInsulationLabelX.BackgroundStyle.Class = ""
        Me.SlabInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlabInsulationLabelX.Location = New System.Drawing.Point(65, 4)
        Me.SlabInsulationLabelX.Name = "SlabInsulationLabelX"
        Me.SlabInsulationLabelX.Size = New System.Drawing.Size(78, 15)
        Me.SlabInsulationLabelX.TabIndex = 7
        Me.SlabInsulationLabelX.Text = "Slab Insulation:"
        '
        'SlabInsulationMeasureInputTextBox
        '
        Me.SlabInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.SlabInsulationMeasureInputTextBox.AllowEmpty = True
        Me.SlabInsulationMeasureInputTextBox.AutoSize = True
        Me.SlabInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SlabInsulationMeasureInputTextBox.Location = New System.Drawing.Point(147, 2)
        Me.SlabInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SlabInsulationMeasureInputTextBox.Name = "SlabInsulationMeasureInputTextBox"
        Me.SlabInsulationMeasureInputTextBox.ShowButton = False
        Me.SlabInsulationMeasureInputTextBox.ShowUnits = True
        Me.SlabInsulationMeasureInputTextBox.Size = New System.Drawing.Size(325, 20)
        Me.SlabInsulationMeasureInputTextBox.TabIndex = 5
        Me.SlabInsulationMeasureInputTextBox.Template = Nothing
        Me.SlabInsulationMeasureInputTextBox.TextBoxWidth = 325
        Me.SlabInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SlabInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.SlabInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.SlabInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'BasementInsulationPanel
        '
        Me.BasementInsulationPanel.Controls.Add(Me.BasementInsulationLabelX)
        Me.BasementInsulationPanel.Controls.Add(Me.BasementInsulationMeasureInputTextBox)
        Me.BasementInsulationPanel.Location = New System.Drawing.Point(3, 79)
        Me.BasementInsulationPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.BasementInsulationPanel.Name = "BasementInsulationPanel"
        Me.BasementInsulationPanel.Size = New System.Drawing.Size(631, 24)
        Me.BasementInsulationPanel.TabIndex = 0
        '
        'BasementInsulationLabelX
        '
        Me.BasementInsulationLabelX.AutoSize = True
        '
        '
        '
        Me.BasementInsulationLabelX.BackgroundStyle.Class = ""
        Me.BasementInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementInsulationLabelX.Location = New System.Drawing.Point(35, 4)
        Me.BasementInsulationLabelX.Name = "BasementInsulationLabelX"
        Me.BasementInsulationLabelX.Size = New System.Drawing.Size(108, 15)
        Me.BasementInsulationLabelX.TabIndex = 2
        Me.BasementInsulationLabelX.Text = "Basement  Insulation:"
        Me.BasementInsulationLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'BasementInsulationMeasureInputTextBox
        '
        Me.BasementInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.BasementInsulationMeasureInputTextBox.AllowEmpty = True
        Me.BasementInsulationMeasureInputTextBox.AutoSize = True
        Me.BasementInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementInsulationMeasureInputTextBox.Location = New System.Drawing.Point(147, 2)
        Me.BasementInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BasementInsulationMeasureInputTextBox.Name = "BasementInsulationMeasureInputTextBox"
        Me.BasementInsulationMeasureInputTextBox.ShowButton = False
        Me.BasementInsulationMeasureInputTextBox.ShowUnits = True
        Me.BasementInsulationMeasureInputTextBox.Size = New System.Drawing.Size(325, 20)
        Me.BasementInsulationMeasureInputTextBox.TabIndex = 3
        Me.BasementInsulationMeasureInputTextBox.Template = Nothing
        Me.BasementInsulationMeasureInputTextBox.TextBoxWidth = 325
        Me.BasementInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.BasementInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.BasementInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'PanelInsualtionPanel
        '
        Me.PanelInsualtionPanel.Controls.Add(Me.PanelInsulationLabelX)
        Me.PanelInsualtionPanel.Controls.Add(Me.PanelInsulationMeasureInputTextBox)
        Me.PanelInsualtionPanel.Location = New System.Drawing.Point(3, 105)
        Me.PanelInsualtionPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.PanelInsualtionPanel.Name = "PanelInsualtionPanel"
        Me.PanelInsualtionPanel.Size = New System.Drawing.Size(631, 24)
        Me.PanelInsualtionPanel.TabIndex = 0
        '
        'PanelInsulationLabelX
        '
        Me.PanelInsulationLabelX.AutoSize = True
        '
        '
        '
        Me.PanelInsulationLabelX.BackgroundStyle.Class = ""
        Me.PanelInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelInsulationLabelX.Location = New System.Drawing.Point(59, 4)
        Me.PanelInsulationLabelX.Name = "PanelInsulationLabelX"
        Me.PanelInsulationLabelX.Size = New System.Drawing.Size(84, 15)
        Me.PanelInsulationLabelX.TabIndex = 7
        Me.PanelInsulationLabelX.Text = "Panel Insulation:"
        '
        'PanelInsulationMeasureInputTextBox
        '
        Me.PanelInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.PanelInsulationMeasureInputTextBox.AllowEmpty = True
        Me.PanelInsulationMeasureInputTextBox.AutoSize = True
        Me.PanelInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelInsulationMeasureInputTextBox.Location = New System.Drawing.Point(147, 2)
        Me.PanelInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelInsulationMeasureInputTextBox.Name = "PanelInsulationMeasureInputTextBox"
        Me.PanelInsulationMeasureInputTextBox.ShowButton = False
        Me.PanelInsulationMeasureInputTextBox.ShowUnits = True
        Me.PanelInsulationMeasureInputTextBox.Size = New System.Drawing.Size(325, 20)
        Me.PanelInsulationMeasureInputTextBox.TabIndex = 6
        Me.PanelInsulationMeasureInputTextBox.Template = Nothing
        Me.PanelInsulationMeasureInputTextBox.TextBoxWidth = 325
        Me.PanelInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.PanelInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.PanelInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.PanelInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'SlabPanelInsulationPanel
        '
        Me.SlabPanelInsulationPanel.Controls.Add(Me.SlabPanelInsulationLabelX)
        Me.SlabPanelInsulationPanel.Controls.Add(Me.SlabPanelInsulationMeasureInputTextBox)
        Me.SlabPanelInsulationPanel.Location = New System.Drawing.Point(3, 131)
        Me.SlabPanelInsulationPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SlabPanelInsulationPanel.Name = "SlabPanelInsulationPanel"
        Me.SlabPanelInsulationPanel.Size = New System.Drawing.Size(631, 24)
        Me.SlabPanelInsulationPanel.TabIndex = 1
        '
        'SlabPanelInsulationLabelX
        '
        Me.SlabPanelInsulationLabelX.AutoSize = True
        '
        '
        '
        Me.SlabPanelInsulationLabelX.BackgroundStyle.Class = ""
        Me.SlabPanelInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlabPanelInsulationLabelX.Location = New System.Drawing.Point(59, 4)
        Me.SlabPanelInsulationLabelX.Name = "SlabPanelInsulationLabelX"
        Me.SlabPanelInsulationLabelX.Size = New System.Drawing.Size(84, 15)
        Me.SlabPanelInsulationLabelX.TabIndex = 7
        Me.SlabPanelInsulationLabelX.Text = "Panel Insulation:"
        '
        'SlabPanelInsulationMeasureInputTextBox
        '
        Me.SlabPanelInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.SlabPanelInsulationMeasureInputTextBox.AllowEmpty = True
        Me.SlabPanelInsulationMeasureInputTextBox.AutoSize = True
        Me.SlabPanelInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SlabPanelInsulationMeasureInputTextBox.Location = New System.Drawing.Point(148, 2)
        Me.SlabPanelInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SlabPanelInsulationMeasureInputTextBox.Name = "SlabPanelInsulationMeasureInputTextBox"
        Me.SlabPanelInsulationMeasureInputTextBox.ShowButton = False
        Me.SlabPanelInsulationMeasureInputTextBox.ShowUnits = True
        Me.SlabPanelInsulationMeasureInputTextBox.Size = New System.Drawing.Size(325, 20)
        Me.SlabPanelInsulationMeasureInputTextBox.TabIndex = 6
        Me.SlabPanelInsulationMeasureInputTextBox.Template = Nothing
        Me.SlabPanelInsulationMeasureInputTextBox.TextBoxWidth = 325
        Me.SlabPanelInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SlabPanelInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.SlabPanelInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.SlabPanelInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'DesignSpacingPanel
        '
        Me.DesignSpacingPanel.Controls.Add(Me.DesignSpacingMeasureInputComboBox)
        Me.DesignSpacingPanel.Controls.Add(Me.DesignSpacingLabelX)
        Me.DesignSpacingPanel.Location = New System.Drawing.Point(3, 157)
        Me.DesignSpacingPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DesignSpacingPanel.Name = "DesignSpacingPanel"
        Me.DesignSpacingPanel.Size = New System.Drawing.Size(631, 24)
        Me.DesignSpacingPanel.TabIndex = 0
        '
        'DesignSpacingMeasureInputComboBox
        '
        Me.DesignSpacingMeasureInputComboBox.AdditionalText = Nothing
        Me.DesignSpacingMeasureInputComboBox.AllowEmpty = True
        Me.DesignSpacingMeasureInputComboBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DesignSpacingMeasureInputComboBox.AutoSize = True
        Me.DesignSpacingMeasureInputComboBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DesignSpacingMeasureInputComboBox.AutoValidateOnSelectionChanged = True
        Me.DesignSpacingMeasureInputComboBox.Location = New System.Drawing.Point(147, 2)
        Me.DesignSpacingMeasureInputComboBox.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.DesignSpacingMeasureInputComboBox.Name = "DesignSpacingMeasureInputComboBox"
        Me.DesignSpacingMeasureInputComboBox.Size = New System.Drawing.Size(126, 22)
        Me.DesignSpacingMeasureInputComboBox.Sorted = False
        Me.DesignSpacingMeasureInputComboBox.TabIndex = 7
        Me.DesignSpacingMeasureInputComboBox.TextBoxWidth = 85
        '
        'DesignSpacingLabelX
        '
        Me.DesignSpacingLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DesignSpacingLabelX.AutoSize = True
        '
        '
        '
        Me.DesignSpacingLabelX.BackgroundStyle.Class = ""
        Me.DesignSpacingLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DesignSpacingLabelX.Location = New System.Drawing.Point(60, 4)
        Me.DesignSpacingLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.DesignSpacingLabelX.Name = "DesignSpacingLabelX"
        Me.DesignSpacingLabelX.Size = New System.Drawing.Size(83, 15)
        Me.DesignSpacingLabelX.TabIndex = 3
        Me.DesignSpacingLabelX.Text = "Design Spacing:"
        Me.DesignSpacingLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'MaxSurfaceTempPanel
        '
        Me.MaxSurfaceTempPanel.Controls.Add(Me.MaxSurfaceTempMeasureInputTextBox)
        Me.MaxSurfaceTempPanel.Controls.Add(Me.MaxSurTempLabelX)
        Me.MaxSurfaceTempPanel.Location = New System.Drawing.Point(3, 183)
        Me.MaxSurfaceTempPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.MaxSurfaceTempPanel.Name = "MaxSurfaceTempPanel"
        Me.MaxSurfaceTempPanel.Size = New System.Drawing.Size(631, 24)
        Me.MaxSurfaceTempPanel.TabIndex = 0
        '
        'MaxSurfaceTempMeasureInputTextBox
        '
        Me.MaxSurfaceTempMeasureInputTextBox.AdditionalText = Nothing
        Me.MaxSurfaceTempMeasureInputTextBox.AllowEmpty = True
        Me.MaxSurfaceTempMeasureInputTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MaxSurfaceTempMeasureInputTextBox.AutoSize = True
        Me.MaxSurfaceTempMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MaxSurfaceTempMeasureInputTextBox.Location = New System.Drawing.Point(147, 2)
        Me.MaxSurfaceTempMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.MaxSurfaceTempMeasureInputTextBox.Name = "MaxSurfaceTempMeasureInputTextBox"
        Me.MaxSurfaceTempMeasureInputTextBox.ShowButton = False
        Me.MaxSurfaceTempMeasureInputTextBox.ShowUnits = True
        Me.MaxSurfaceTempMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.MaxSurfaceTempMeasureInputTextBox.TabIndex = 8
        Me.MaxSurfaceTempMeasureInputTextBox.Template = Nothing
        Me.MaxSurfaceTempMeasureInputTextBox.TextBoxWidth = 85
        Me.MaxSurfaceTempMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MaxSurfaceTempMeasureInputTextBox.WatermarkEnabled = True
        Me.MaxSurfaceTempMeasureInputTextBox.WatermarkFont = Nothing
        Me.MaxSurfaceTempMeasureInputTextBox.WaterMarkText = ""
        '
        'MaxSurTempLabelX
        '
        Me.MaxSurTempLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MaxSurTempLabelX.AutoSize = True
        '
        '
        '
        Me.MaxSurTempLabelX.BackgroundStyle.Class = ""
        Me.MaxSurTempLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MaxSurTempLabelX.Location = New System.Drawing.Point(45, 4)
        Me.MaxSurTempLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.MaxSurTempLabelX.Name = "MaxSurTempLabelX"
        Me.MaxSurTempLabelX.Size = New System.Drawing.Size(98, 15)
        Me.MaxSurTempLabelX.TabIndex = 3
        Me.MaxSurTempLabelX.Text = "Max Surface Temp:"
        Me.MaxSurTempLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'AutoSupplementalPanel
        '
        Me.AutoSupplementalPanel.Controls.Add(Me.AutoSupplementalCheckBox)
        Me.AutoSupplementalPanel.Controls.Add(Me.SupplementalMeasureInputTextBox)
        Me.AutoSupplementalPanel.Controls.Add(Me.SupplementalReadOnlyLabelX)
        Me.AutoSupplementalPanel.Location = New System.Drawing.Point(3, 209)
        Me.AutoSupplementalPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.AutoSupplementalPanel.Name = "AutoSupplementalPanel"
        Me.AutoSupplementalPanel.Size = New System.Drawing.Size(631, 24)
        Me.AutoSupplementalPanel.TabIndex = 0
        '
        'AutoSupplementalCheckBox
        '
        Me.AutoSupplementalCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.AutoSupplementalCheckBox.BackgroundStyle.Class = ""
        Me.AutoSupplementalCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AutoSupplementalCheckBox.Checked = True
        Me.AutoSupplementalCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoSupplementalCheckBox.CheckValue = "Y"
        Me.AutoSupplementalCheckBox.Location = New System.Drawing.Point(335, 1)
        Me.AutoSupplementalCheckBox.Name = "AutoSupplementalCheckBox"
        Me.AutoSupplementalCheckBox.Size = New System.Drawing.Size(135, 23)
        Me.AutoSupplementalCheckBox.TabIndex = 25
        Me.AutoSupplementalCheckBox.Text = "Calculate Automatically"
        '
        'SupplementalMeasureInputTextBox
        '
        Me.SupplementalMeasureInputTextBox.AdditionalText = Nothing
        Me.SupplementalMeasureInputTextBox.AllowEmpty = True
        Me.SupplementalMeasureInputTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SupplementalMeasureInputTextBox.AutoSize = True
        Me.SupplementalMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SupplementalMeasureInputTextBox.Location = New System.Drawing.Point(147, 2)
        Me.SupplementalMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.SupplementalMeasureInputTextBox.Name = "SupplementalMeasureInputTextBox"
        Me.SupplementalMeasureInputTextBox.ShowButton = False
        Me.SupplementalMeasureInputTextBox.ShowUnits = True
        Me.SupplementalMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.SupplementalMeasureInputTextBox.TabIndex = 24
        Me.SupplementalMeasureInputTextBox.Template = Nothing
        Me.SupplementalMeasureInputTextBox.TextBoxWidth = 85
        Me.SupplementalMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SupplementalMeasureInputTextBox.WatermarkEnabled = True
        Me.SupplementalMeasureInputTextBox.WatermarkFont = Nothing
        Me.SupplementalMeasureInputTextBox.WaterMarkText = ""
        '
        'SupplementalReadOnlyLabelX
        '
        Me.SupplementalReadOnlyLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SupplementalReadOnlyLabelX.AutoSize = True
        '
        '
        '
        Me.SupplementalReadOnlyLabelX.BackgroundStyle.Class = ""
        Me.SupplementalReadOnlyLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SupplementalReadOnlyLabelX.Location = New System.Drawing.Point(29, 4)
        Me.SupplementalReadOnlyLabelX.Name = "SupplementalReadOnlyLabelX"
        Me.SupplementalReadOnlyLabelX.Size = New System.Drawing.Size(114, 15)
        Me.SupplementalReadOnlyLabelX.TabIndex = 23
        Me.SupplementalReadOnlyLabelX.Text = "Supplemental Heating:"
        Me.SupplementalReadOnlyLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.BaclossUnitsLabelX)
        Me.Panel10.Controls.Add(Me.IsAutoBackLossCheckBoxX)
        Me.Panel10.Controls.Add(Me.BackLossPercentComboBoxEx)
        Me.Panel10.Controls.Add(Me.LabelX9)
        Me.Panel10.Location = New System.Drawing.Point(3, 235)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(631, 24)
        Me.Panel10.TabIndex = 0
        '
        'BaclossUnitsLabelX
        '
        Me.BaclossUnitsLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BaclossUnitsLabelX.AutoSize = True
        '
        '
        '
        Me.BaclossUnitsLabelX.BackgroundStyle.Class = ""
        Me.BaclossUnitsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BaclossUnitsLabelX.Location = New System.Drawing.Point(271, 5)
        Me.BaclossUnitsLabelX.Name = "BaclossUnitsLabelX"
        Me.BaclossUnitsLabelX.Size = New System.Drawing.Size(12, 15)
        Me.BaclossUnitsLabelX.TabIndex = 56
        Me.BaclossUnitsLabelX.Text = "%"
        '
        'IsAutoBackLossCheckBoxX
        '
        Me.IsAutoBackLossCheckBoxX.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.IsAutoBackLossCheckBoxX.BackgroundStyle.Class = ""
        Me.IsAutoBackLossCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IsAutoBackLossCheckBoxX.Location = New System.Drawing.Point(335, 1)
        Me.IsAutoBackLossCheckBoxX.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.IsAutoBackLossCheckBoxX.Name = "IsAutoBackLossCheckBoxX"
        Me.IsAutoBackLossCheckBoxX.Size = New System.Drawing.Size(138, 23)
        Me.IsAutoBackLossCheckBoxX.TabIndex = 58
        Me.IsAutoBackLossCheckBoxX.Text = "Calculate Automatically"
        '
        'BackLossPercentComboBoxEx
        '
        Me.BackLossPercentComboBoxEx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BackLossPercentComboBoxEx.DisplayMember = "Text"
        Me.BackLossPercentComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.BackLossPercentComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BackLossPercentComboBoxEx.FormattingEnabled = True
        Me.BackLossPercentComboBoxEx.ItemHeight = 14
        Me.BackLossPercentComboBoxEx.Location = New System.Drawing.Point(147, 2)
        Me.BackLossPercentComboBoxEx.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.BackLossPercentComboBoxEx.Name = "BackLossPercentComboBoxEx"
        Me.BackLossPercentComboBoxEx.Size = New System.Drawing.Size(121, 20)
        Me.BackLossPercentComboBoxEx.TabIndex = 57
        Me.BackLossPercentComboBoxEx.WatermarkText = "Automatic"
        '
        'LabelX9
        '
        Me.LabelX9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelX9.AutoSize = True
        '
        '
        '
        Me.LabelX9.BackgroundStyle.Class = ""
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Location = New System.Drawing.Point(87, 4)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(56, 15)
        Me.LabelX9.TabIndex = 55
        Me.LabelX9.Text = "Back Loss:"
        Me.LabelX9.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.RequiredWaterTempMeasureLabel)
        Me.Panel11.Controls.Add(Me.RequiredWaterTempLabelX)
        Me.Panel11.Location = New System.Drawing.Point(3, 261)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(631, 24)
        Me.Panel11.TabIndex = 0
        '
        'RequiredWaterTempMeasureLabel
        '
        Me.RequiredWaterTempMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RequiredWaterTempMeasureLabel.AutoSize = True
        Me.RequiredWaterTempMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RequiredWaterTempMeasureLabel.Location = New System.Drawing.Point(147, 0)
        Me.RequiredWaterTempMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.RequiredWaterTempMeasureLabel.Name = "RequiredWaterTempMeasureLabel"
        Me.RequiredWaterTempMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.RequiredWaterTempMeasureLabel.TabIndex = 67
        '
        'RequiredWaterTempLabelX
        '
        Me.RequiredWaterTempLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RequiredWaterTempLabelX.AutoSize = True
        '
        '
        '
        Me.RequiredWaterTempLabelX.BackgroundStyle.Class = ""
        Me.RequiredWaterTempLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RequiredWaterTempLabelX.Location = New System.Drawing.Point(30, 4)
        Me.RequiredWaterTempLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.RequiredWaterTempLabelX.Name = "RequiredWaterTempLabelX"
        Me.RequiredWaterTempLabelX.Size = New System.Drawing.Size(113, 15)
        Me.RequiredWaterTempLabelX.TabIndex = 6
        Me.RequiredWaterTempLabelX.Text = "Average Water Temp.:"
        Me.RequiredWaterTempLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.ActualSurfaceTempLabelX)
        Me.Panel12.Controls.Add(Me.ActualSurfaceTempMeasureLabel)
        Me.Panel12.Controls.Add(Me.RequiredSurfaceTempMeasureLabel)
        Me.Panel12.Controls.Add(Me.SurfaceTempLabelX)
        Me.Panel12.Location = New System.Drawing.Point(3, 287)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(631, 24)
        Me.Panel12.TabIndex = 0
        '
        'ActualSurfaceTempLabelX
        '
        Me.ActualSurfaceTempLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ActualSurfaceTempLabelX.AutoSize = True
        '
        '
        '
        Me.ActualSurfaceTempLabelX.BackgroundStyle.Class = ""
        Me.ActualSurfaceTempLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ActualSurfaceTempLabelX.Location = New System.Drawing.Point(335, 4)
        Me.ActualSurfaceTempLabelX.Name = "ActualSurfaceTempLabelX"
        Me.ActualSurfaceTempLabelX.Size = New System.Drawing.Size(108, 15)
        Me.ActualSurfaceTempLabelX.TabIndex = 68
        Me.ActualSurfaceTempLabelX.Text = "Actual Surface Temp:"
        '
        'ActualSurfaceTempMeasureLabel
        '
        Me.ActualSurfaceTempMeasureLabel.AutoSize = True
        Me.ActualSurfaceTempMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ActualSurfaceTempMeasureLabel.Location = New System.Drawing.Point(446, 1)
        Me.ActualSurfaceTempMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.ActualSurfaceTempMeasureLabel.Name = "ActualSurfaceTempMeasureLabel"
        Me.ActualSurfaceTempMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.ActualSurfaceTempMeasureLabel.TabIndex = 69
        '
        'RequiredSurfaceTempMeasureLabel
        '
        Me.RequiredSurfaceTempMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RequiredSurfaceTempMeasureLabel.AutoSize = True
        Me.RequiredSurfaceTempMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RequiredSurfaceTempMeasureLabel.Location = New System.Drawing.Point(147, 0)
        Me.RequiredSurfaceTempMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.RequiredSurfaceTempMeasureLabel.Name = "RequiredSurfaceTempMeasureLabel"
        Me.RequiredSurfaceTempMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.RequiredSurfaceTempMeasureLabel.TabIndex = 67
        '
        'SurfaceTempLabelX
        '
        Me.SurfaceTempLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SurfaceTempLabelX.AutoSize = True
        '
        '
        '
        Me.SurfaceTempLabelX.BackgroundStyle.Class = ""
        Me.SurfaceTempLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SurfaceTempLabelX.Location = New System.Drawing.Point(21, 4)
        Me.SurfaceTempLabelX.Name = "SurfaceTempLabelX"
        Me.SurfaceTempLabelX.Size = New System.Drawing.Size(122, 15)
        Me.SurfaceTempLabelX.TabIndex = 33
        Me.SurfaceTempLabelX.Text = "Required Surface Temp:"
        Me.SurfaceTempLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.ActualSpacingMeasureLabel)
        Me.Panel13.Controls.Add(Me.LabelX1)
        Me.Panel13.Controls.Add(Me.ActualSpacingLabelX)
        Me.Panel13.Location = New System.Drawing.Point(3, 313)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(631, 24)
        Me.Panel13.TabIndex = 0
        '
        'ActualSpacingMeasureLabel
        '
        Me.ActualSpacingMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ActualSpacingMeasureLabel.AutoSize = True
        Me.ActualSpacingMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ActualSpacingMeasureLabel.Location = New System.Drawing.Point(147, 0)
        Me.ActualSpacingMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.ActualSpacingMeasureLabel.Name = "ActualSpacingMeasureLabel"
        Me.ActualSpacingMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.ActualSpacingMeasureLabel.TabIndex = 69
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(335, 0)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(204, 23)
        Me.LabelX1.TabIndex = 68
        Me.LabelX1.Text = "(based on the estimated heated area)"
        '
        'ActualSpacingLabelX
        '
        Me.ActualSpacingLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ActualSpacingLabelX.AutoSize = True
        '
        '
        '
        Me.ActualSpacingLabelX.BackgroundStyle.Class = ""
        Me.ActualSpacingLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ActualSpacingLabelX.Location = New System.Drawing.Point(54, 4)
        Me.ActualSpacingLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ActualSpacingLabelX.Name = "ActualSpacingLabelX"
        Me.ActualSpacingLabelX.Size = New System.Drawing.Size(89, 15)
        Me.ActualSpacingLabelX.TabIndex = 5
        Me.ActualSpacingLabelX.Text = "Average Spacing:"
        Me.ActualSpacingLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.RequiredPanelUnitOutputMeasureLabel)
        Me.Panel14.Controls.Add(Me.RequiredPanelOutputMeasureLabel)
        Me.Panel14.Controls.Add(Me.RequiredPanelOutputLabelX)
        Me.Panel14.Location = New System.Drawing.Point(3, 339)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(631, 24)
        Me.Panel14.TabIndex = 0
        '
        'RequiredPanelUnitOutputMeasureLabel
        '
        Me.RequiredPanelUnitOutputMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RequiredPanelUnitOutputMeasureLabel.AutoSize = True
        Me.RequiredPanelUnitOutputMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RequiredPanelUnitOutputMeasureLabel.Location = New System.Drawing.Point(335, 0)
        Me.RequiredPanelUnitOutputMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.RequiredPanelUnitOutputMeasureLabel.Name = "RequiredPanelUnitOutputMeasureLabel"
        Me.RequiredPanelUnitOutputMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.RequiredPanelUnitOutputMeasureLabel.TabIndex = 68
        '
        'RequiredPanelOutputMeasureLabel
        '
        Me.RequiredPanelOutputMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RequiredPanelOutputMeasureLabel.AutoSize = True
        Me.RequiredPanelOutputMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RequiredPanelOutputMeasureLabel.Location = New System.Drawing.Point(147, 0)
        Me.RequiredPanelOutputMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.RequiredPanelOutputMeasureLabel.Name = "RequiredPanelOutputMeasureLabel"
        Me.RequiredPanelOutputMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.RequiredPanelOutputMeasureLabel.TabIndex = 67
        '
        'RequiredPanelOutputLabelX
        '
        Me.RequiredPanelOutputLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RequiredPanelOutputLabelX.AutoSize = True
        '
        '
        '
        Me.RequiredPanelOutputLabelX.BackgroundStyle.Class = ""
        Me.RequiredPanelOutputLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RequiredPanelOutputLabelX.Location = New System.Drawing.Point(26, 4)
        Me.RequiredPanelOutputLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.RequiredPanelOutputLabelX.Name = "RequiredPanelOutputLabelX"
        Me.RequiredPanelOutputLabelX.Size = New System.Drawing.Size(117, 15)
        Me.RequiredPanelOutputLabelX.TabIndex = 7
        Me.RequiredPanelOutputLabelX.Text = "Required Panel Output:"
        Me.RequiredPanelOutputLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.ActualPanelOutputMeasureLabel)
        Me.Panel15.Controls.Add(Me.ActualPanelUnitOutputMeasureLabel)
        Me.Panel15.Controls.Add(Me.ActualPanelOutputLabelX)
        Me.Panel15.Location = New System.Drawing.Point(3, 365)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(631, 24)
        Me.Panel15.TabIndex = 0
        '
        'ActualPanelOutputMeasureLabel
        '
        Me.ActualPanelOutputMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ActualPanelOutputMeasureLabel.AutoSize = True
        Me.ActualPanelOutputMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ActualPanelOutputMeasureLabel.Location = New System.Drawing.Point(147, 0)
        Me.ActualPanelOutputMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.ActualPanelOutputMeasureLabel.Name = "ActualPanelOutputMeasureLabel"
        Me.ActualPanelOutputMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.ActualPanelOutputMeasureLabel.TabIndex = 68
        '
        'ActualPanelUnitOutputMeasureLabel
        '
        Me.ActualPanelUnitOutputMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ActualPanelUnitOutputMeasureLabel.AutoSize = True
        Me.ActualPanelUnitOutputMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ActualPanelUnitOutputMeasureLabel.Location = New System.Drawing.Point(335, 0)
        Me.ActualPanelUnitOutputMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.ActualPanelUnitOutputMeasureLabel.Name = "ActualPanelUnitOutputMeasureLabel"
        Me.ActualPanelUnitOutputMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.ActualPanelUnitOutputMeasureLabel.TabIndex = 67
        '
        'ActualPanelOutputLabelX
        '
        Me.ActualPanelOutputLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ActualPanelOutputLabelX.AutoSize = True
        '
        '
        '
        Me.ActualPanelOutputLabelX.BackgroundStyle.Class = ""
        Me.ActualPanelOutputLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ActualPanelOutputLabelX.Location = New System.Drawing.Point(45, 4)
        Me.ActualPanelOutputLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ActualPanelOutputLabelX.Name = "ActualPanelOutputLabelX"
        Me.ActualPanelOutputLabelX.Size = New System.Drawing.Size(98, 15)
        Me.ActualPanelOutputLabelX.TabIndex = 8
        Me.ActualPanelOutputLabelX.Text = "Peak Panel Output:"
        Me.ActualPanelOutputLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.BackLossesUnitMeasureLabel)
        Me.Panel16.Controls.Add(Me.BackLossesMeasureLabel)
        Me.Panel16.Controls.Add(Me.BackLossesLabelX)
        Me.Panel16.Location = New System.Drawing.Point(3, 391)
        Me.Panel16.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(631, 24)
        Me.Panel16.TabIndex = 0
        '
        'BackLossesUnitMeasureLabel
        '
        Me.BackLossesUnitMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BackLossesUnitMeasureLabel.AutoSize = True
        Me.BackLossesUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackLossesUnitMeasureLabel.Location = New System.Drawing.Point(335, 0)
        Me.BackLossesUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.BackLossesUnitMeasureLabel.Name = "BackLossesUnitMeasureLabel"
        Me.BackLossesUnitMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.BackLossesUnitMeasureLabel.TabIndex = 68
        '
        'BackLossesMeasureLabel
        '
        Me.BackLossesMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BackLossesMeasureLabel.AutoSize = True
        Me.BackLossesMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackLossesMeasureLabel.Location = New System.Drawing.Point(147, 0)
        Me.BackLossesMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.BackLossesMeasureLabel.Name = "BackLossesMeasureLabel"
        Me.BackLossesMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.BackLossesMeasureLabel.TabIndex = 67
        '
        'BackLossesLabelX
        '
        Me.BackLossesLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BackLossesLabelX.AutoSize = True
        '
        '
        '
        Me.BackLossesLabelX.BackgroundStyle.Class = ""
        Me.BackLossesLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BackLossesLabelX.Location = New System.Drawing.Point(87, 4)
        Me.BackLossesLabelX.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.BackLossesLabelX.Name = "BackLossesLabelX"
        Me.BackLossesLabelX.Size = New System.Drawing.Size(56, 15)
        Me.BackLossesLabelX.TabIndex = 9
        Me.BackLossesLabelX.Text = "Back Loss:"
        Me.BackLossesLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.RecoveredBackLossMeasureLabel2)
        Me.Panel17.Controls.Add(Me.RecoveredBackLossUnitMeasureLabel2)
        Me.Panel17.Controls.Add(Me.RecoveredBackLossLabelX2)
        Me.Panel17.Location = New System.Drawing.Point(3, 417)
        Me.Panel17.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(631, 24)
        Me.Panel17.TabIndex = 0
        '
        'RecoveredBackLossMeasureLabel2
        '
        Me.RecoveredBackLossMeasureLabel2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RecoveredBackLossMeasureLabel2.AutoSize = True
        Me.RecoveredBackLossMeasureLabel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RecoveredBackLossMeasureLabel2.Location = New System.Drawing.Point(147, 0)
        Me.RecoveredBackLossMeasureLabel2.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.RecoveredBackLossMeasureLabel2.Name = "RecoveredBackLossMeasureLabel2"
        Me.RecoveredBackLossMeasureLabel2.Size = New System.Drawing.Size(150, 23)
        Me.RecoveredBackLossMeasureLabel2.TabIndex = 68
        '
        'RecoveredBackLossUnitMeasureLabel2
        '
        Me.RecoveredBackLossUnitMeasureLabel2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RecoveredBackLossUnitMeasureLabel2.AutoSize = True
        Me.RecoveredBackLossUnitMeasureLabel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RecoveredBackLossUnitMeasureLabel2.Location = New System.Drawing.Point(335, 0)
        Me.RecoveredBackLossUnitMeasureLabel2.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.RecoveredBackLossUnitMeasureLabel2.Name = "RecoveredBackLossUnitMeasureLabel2"
        Me.RecoveredBackLossUnitMeasureLabel2.Size = New System.Drawing.Size(150, 23)
        Me.RecoveredBackLossUnitMeasureLabel2.TabIndex = 67
        '
        'RecoveredBackLossLabelX2
        '
        Me.RecoveredBackLossLabelX2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RecoveredBackLossLabelX2.AutoSize = True
        '
        '
        '
        Me.RecoveredBackLossLabelX2.BackgroundStyle.Class = ""
        Me.RecoveredBackLossLabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RecoveredBackLossLabelX2.Location = New System.Drawing.Point(27, 4)
        Me.RecoveredBackLossLabelX2.Name = "RecoveredBackLossLabelX2"
        Me.RecoveredBackLossLabelX2.Size = New System.Drawing.Size(116, 15)
        Me.RecoveredBackLossLabelX2.TabIndex = 52
        Me.RecoveredBackLossLabelX2.Text = "Recovered Panel Loss:"
        Me.RecoveredBackLossLabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'IncludeBackLossesPanel
        '
        Me.IncludeBackLossesPanel.Controls.Add(Me.IncludbacklossCheckboxX2)
        Me.IncludeBackLossesPanel.Location = New System.Drawing.Point(3, 443)
        Me.IncludeBackLossesPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.IncludeBackLossesPanel.Name = "IncludeBackLossesPanel"
        Me.IncludeBackLossesPanel.Size = New System.Drawing.Size(631, 24)
        Me.IncludeBackLossesPanel.TabIndex = 0
        '
        'IncludbacklossCheckboxX2
        '
        Me.IncludbacklossCheckboxX2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IncludbacklossCheckboxX2.AutoSize = True
        '
        '
        '
        Me.IncludbacklossCheckboxX2.BackgroundStyle.Class = ""
        Me.IncludbacklossCheckboxX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IncludbacklossCheckboxX2.Location = New System.Drawing.Point(69, 5)
        Me.IncludbacklossCheckboxX2.Margin = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.IncludbacklossCheckboxX2.Name = "IncludbacklossCheckboxX2"
        Me.IncludbacklossCheckboxX2.Size = New System.Drawing.Size(324, 15)
        Me.IncludbacklossCheckboxX2.TabIndex = 13
        Me.IncludbacklossCheckboxX2.Text = "Include internal radiant panel back losses in the total heat loss"
        '
        'CircuitLayoutPanel
        '
        Me.CircuitLayoutPanel.AutoSize = True
        Me.CircuitLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CircuitLayoutPanel.Controls.Add(Me.LineLabelX2)
        Me.CircuitLayoutPanel.Controls.Add(Me.CircuitLayoutDescriptionLabelX2)
        Me.CircuitLayoutPanel.Controls.Add(Me.LayoutSettingsButton2)
        Me.CircuitLayoutPanel.Controls.Add(Me.LabelX7)
        Me.CircuitLayoutPanel.Location = New System.Drawing.Point(3, 469)
        Me.CircuitLayoutPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CircuitLayoutPanel.Name = "CircuitLayoutPanel"
        Me.CircuitLayoutPanel.Size = New System.Drawing.Size(631, 41)
        Me.CircuitLayoutPanel.TabIndex = 0
        '
        'LineLabelX2
        '
        Me.LineLabelX2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.LineLabelX2.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.LineLabelX2.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.LineLabelX2.BackgroundStyle.BorderBottomWidth = 1
        Me.LineLabelX2.BackgroundStyle.Class = ""
        Me.LineLabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LineLabelX2.Location = New System.Drawing.Point(0, 2)
        Me.LineLabelX2.Name = "LineLabelX2"
        Me.LineLabelX2.Size = New System.Drawing.Size(628, 5)
        Me.LineLabelX2.TabIndex = 70
        '
        'CircuitLayoutDescriptionLabelX2
        '
        Me.CircuitLayoutDescriptionLabelX2.AutoSize = True
        '
        '
        '
        Me.CircuitLayoutDescriptionLabelX2.BackgroundStyle.Class = ""
        Me.CircuitLayoutDescriptionLabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitLayoutDescriptionLabelX2.Location = New System.Drawing.Point(30, 23)
        Me.CircuitLayoutDescriptionLabelX2.Name = "CircuitLayoutDescriptionLabelX2"
        Me.CircuitLayoutDescriptionLabelX2.Size = New System.Drawing.Size(49, 15)
        Me.CircuitLayoutDescriptionLabelX2.TabIndex = 69
        Me.CircuitLayoutDescriptionLabelX2.Text = "LabelX11"
        '
        'LayoutSettingsButton2
        '
        Me.LayoutSettingsButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayoutSettingsButton2.Location = New System.Drawing.Point(515, 9)
        Me.LayoutSettingsButton2.Margin = New System.Windows.Forms.Padding(5, 5, 0, 5)
        Me.LayoutSettingsButton2.Name = "LayoutSettingsButton2"
        Me.LayoutSettingsButton2.Size = New System.Drawing.Size(114, 23)
        Me.LayoutSettingsButton2.TabIndex = 68
        Me.LayoutSettingsButton2.Text = "Edit"
        Me.LayoutSettingsButton2.UseVisualStyleBackColor = True
        '
        'LabelX7
        '
        Me.LabelX7.AutoSize = True
        '
        '
        '
        Me.LabelX7.BackgroundStyle.Class = ""
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(3, 8)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(164, 15)
        Me.LabelX7.TabIndex = 67
        Me.LabelX7.Text = "Automatic Circuit Layout Settings"
        '
        'QuickDesignPanel
        '
        Me.QuickDesignPanel.AutoSize = True
        Me.QuickDesignPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.QuickDesignPanel.Controls.Add(Me.QuickDesignRoomSettings1)
        Me.QuickDesignPanel.Controls.Add(Me.LabelX2)
        Me.QuickDesignPanel.Location = New System.Drawing.Point(3, 512)
        Me.QuickDesignPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.QuickDesignPanel.Name = "QuickDesignPanel"
        Me.QuickDesignPanel.Size = New System.Drawing.Size(665, 131)
        Me.QuickDesignPanel.TabIndex = 2
        '
        'QuickDesignRoomSettings1
        '
        Me.QuickDesignRoomSettings1.AutoSize = True
        Me.QuickDesignRoomSettings1.Location = New System.Drawing.Point(4, 11)
        Me.QuickDesignRoomSettings1.Name = "QuickDesignRoomSettings1"
        Me.QuickDesignRoomSettings1.Size = New System.Drawing.Size(658, 117)
        Me.QuickDesignRoomSettings1.TabIndex = 71
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.LabelX2.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.LabelX2.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.LabelX2.BackgroundStyle.BorderBottomWidth = 1
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(0, 2)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(662, 5)
        Me.LabelX2.TabIndex = 70
        '
        'RadiantNotAvailableLabelX
        '
        Me.RadiantNotAvailableLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RadiantNotAvailableLabelX.AutoSize = True
        '
        '
        '
        Me.RadiantNotAvailableLabelX.BackgroundStyle.Class = ""
        Me.RadiantNotAvailableLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadiantNotAvailableLabelX.Location = New System.Drawing.Point(3, 550)
        Me.RadiantNotAvailableLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RadiantNotAvailableLabelX.Name = "RadiantNotAvailableLabelX"
        Me.RadiantNotAvailableLabelX.Size = New System.Drawing.Size(358, 15)
        Me.RadiantNotAvailableLabelX.TabIndex = 67
        Me.RadiantNotAvailableLabelX.Text = "Radiant properties are not available until the room(s) have been updated."
        '
        'NoPanelsLabelX
        '
        Me.NoPanelsLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NoPanelsLabelX.AutoSize = True
        '
        '
        '
        Me.NoPanelsLabelX.BackgroundStyle.Class = ""
        Me.NoPanelsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NoPanelsLabelX.Location = New System.Drawing.Point(3, 567)
        Me.NoPanelsLabelX.Name = "NoPanelsLabelX"
        Me.NoPanelsLabelX.Size = New System.Drawing.Size(566, 15)
        Me.NoPanelsLabelX.TabIndex = 68
        Me.NoPanelsLabelX.Text = "There are no rooms with radiant heating.  To see the radiant properties tab pleas" & _
    "e select rooms with radiant heating."
        Me.NoPanelsLabelX.WordWrap = True
        '
        'MJRadiantRoomsDlgControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.RadiantNotAvailableLabelX)
        Me.Controls.Add(Me.NoPanelsLabelX)
        Me.Name = "MJRadiantRoomsDlgControl"
        Me.Size = New System.Drawing.Size(1164, 652)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.PanelTypePanel.ResumeLayout(False)
        Me.PanelTypePanel.PerformLayout()
        Me.FloorCoveringPanel.ResumeLayout(False)
        Me.FloorCoveringPanel.PerformLayout()
        Me.InsulationSlabPanel.ResumeLayout(False)
        Me.InsulationSlabPanel.PerformLayout()
        Me.BasementInsulationPanel.ResumeLayout(False)
        Me.BasementInsulationPanel.PerformLayout()
        Me.PanelInsualtionPanel.ResumeLayout(False)
        Me.PanelInsualtionPanel.PerformLayout()
        Me.SlabPanelInsulationPanel.ResumeLayout(False)
        Me.SlabPanelInsulationPanel.PerformLayout()
        Me.DesignSpacingPanel.ResumeLayout(False)
        Me.DesignSpacingPanel.PerformLayout()
        Me.MaxSurfaceTempPanel.ResumeLayout(False)
        Me.MaxSurfaceTempPanel.PerformLayout()
        Me.AutoSupplementalPanel.ResumeLayout(False)
        Me.AutoSupplementalPanel.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.IncludeBackLossesPanel.ResumeLayout(False)
        Me.IncludeBackLossesPanel.PerformLayout()
        Me.CircuitLayoutPanel.ResumeLayout(False)
        Me.CircuitLayoutPanel.PerformLayout()
        Me.QuickDesignPanel.ResumeLayout(False)
        Me.QuickDesignPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelTypePanel As System.Windows.Forms.Panel
    Friend WithEvents PanelTypeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FloorCoveringPanel As System.Windows.Forms.Panel
    Friend WithEvents CoveringLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents InsulationSlabPanel As System.Windows.Forms.Panel
    Friend WithEvents BasementInsulationPanel As System.Windows.Forms.Panel
    Friend WithEvents PanelInsualtionPanel As System.Windows.Forms.Panel
    Friend WithEvents DesignSpacingPanel As System.Windows.Forms.Panel
    Friend WithEvents DesignSpacingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents MaxSurfaceTempPanel As System.Windows.Forms.Panel
    Friend WithEvents MaxSurTempLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AutoSupplementalPanel As System.Windows.Forms.Panel
    Friend WithEvents SupplementalReadOnlyLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents RequiredWaterTempLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents SurfaceTempLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents ActualSpacingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents RequiredPanelOutputLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents ActualPanelOutputLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents BackLossesLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents RecoveredBackLossLabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents IncludeBackLossesPanel As System.Windows.Forms.Panel
    Friend WithEvents IncludbacklossCheckboxX2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CircuitLayoutPanel As System.Windows.Forms.Panel
    Friend WithEvents CircuitLayoutDescriptionLabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LayoutSettingsButton2 As System.Windows.Forms.Button
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RadiantNotAvailableLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelTypeTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents BaclossUnitsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents IsAutoBackLossCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BackLossPercentComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ActualSurfaceTempLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ActualSurfaceTempMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RequiredSurfaceTempMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DesignSpacingMeasureInputComboBox As Belderio.UI.MeasureInputComboBox
    Friend WithEvents MaxSurfaceTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents AutoSupplementalCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SupplementalMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents RequiredWaterTempMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents ActualSpacingMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RequiredPanelUnitOutputMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RequiredPanelOutputMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents ActualPanelOutputMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents ActualPanelUnitOutputMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents BackLossesUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents BackLossesMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RecoveredBackLossMeasureLabel2 As Belderio.UI.MeasureLabel
    Friend WithEvents RecoveredBackLossUnitMeasureLabel2 As Belderio.UI.MeasureLabel
    Friend WithEvents CoveringBuildingConstructionInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents NoPanelsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LineLabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SlabInsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SlabInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents PanelInsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents BasementInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents BasementInsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SlabPanelInsulationPanel As System.Windows.Forms.Panel
    Friend WithEvents SlabPanelInsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SlabPanelInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents QuickDesignPanel As System.Windows.Forms.Panel
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents QuickDesignRoomSettings1 As Belderio.LoopCAD.PropertyControls.QuickDesignRoomSettings
End Class
End Namespace
