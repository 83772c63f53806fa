<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FloorplanSettingsControlx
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
        Me.components = New System.ComponentModel.Container
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.NameTextBox = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.FloorplanTypeComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.WallHeightLabel = New DevComponents.DotNetBar.LabelX
        Me.DeleteLabel = New DevComponents.DotNetBar.LabelX
        Me.SpaceBelowCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.SpaceBelowPanel = New System.Windows.Forms.Panel
        Me.IncludeBackLossesCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.BelowWallHeightInputBox = New Belderio.UI.MeasureInputTextBox
        Me.BelowWallHeightLabelX = New DevComponents.DotNetBar.LabelX
        Me.SpaceBelowLabelX = New DevComponents.DotNetBar.LabelX
        Me.NameLabel = New DevComponents.DotNetBar.LabelX
        Me.SpaceAboveLabelX = New DevComponents.DotNetBar.LabelX
        Me.SpaceAboveCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.ComboItem1 = New DevComponents.Editors.ComboItem
        Me.ComboItem2 = New DevComponents.Editors.ComboItem
        Me.HeatingTypeLabel = New DevComponents.DotNetBar.LabelX
        Me.HeatingTypeCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.IncludeBacklossCheckbox2 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.BacklossModeCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.CoveringInputTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox
        Me.DepthBelowGradeLabelX = New DevComponents.DotNetBar.LabelX
        Me.DepthBelowGradeMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox
        Me.JoistSpacingLabelX = New DevComponents.DotNetBar.LabelX
        Me.JoistSpacingMeasureInputComboBox = New Belderio.UI.MeasureInputComboBox
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.WallthicknessLabel = New DevComponents.DotNetBar.LabelX
        Me.WallThicknessInputBox = New Belderio.UI.MeasureInputTextBox
        Me.WallHeightInputBox = New Belderio.UI.MeasureInputTextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider
        Me.SpaceBelowPanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(99, 5)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(35, 15)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Name:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(104, 31)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(30, 15)
        Me.LabelX2.TabIndex = 1
        Me.LabelX2.Text = "Type:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'NameTextBox
        '
        Me.NameTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.NameTextBox.Border.Class = "TextBoxBorder"
        Me.NameTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NameTextBox.Location = New System.Drawing.Point(137, 3)
        Me.NameTextBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(208, 20)
        Me.NameTextBox.TabIndex = 0
        '
        'FloorplanTypeComboBox
        '
        Me.FloorplanTypeComboBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FloorplanTypeComboBox.DisplayMember = "Text"
        Me.FloorplanTypeComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.FloorplanTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FloorplanTypeComboBox.FormattingEnabled = True
        Me.FloorplanTypeComboBox.ItemHeight = 14
        Me.FloorplanTypeComboBox.Location = New System.Drawing.Point(137, 29)
        Me.FloorplanTypeComboBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.FloorplanTypeComboBox.Name = "FloorplanTypeComboBox"
        Me.FloorplanTypeComboBox.Size = New System.Drawing.Size(208, 20)
        Me.FloorplanTypeComboBox.TabIndex = 1
        '
        'WallHeightLabel
        '
        Me.WallHeightLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.WallHeightLabel.AutoSize = True
        '
        '
        '
        Me.WallHeightLabel.BackgroundStyle.Class = ""
        Me.WallHeightLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WallHeightLabel.Location = New System.Drawing.Point(72, 84)
        Me.WallHeightLabel.Name = "WallHeightLabel"
        Me.WallHeightLabel.Size = New System.Drawing.Size(62, 15)
        Me.WallHeightLabel.TabIndex = 5
        Me.WallHeightLabel.Text = "Wall Height:"
        Me.WallHeightLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DeleteLabel
        '
        Me.DeleteLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteLabel.AutoSize = True
        '
        '
        '
        Me.DeleteLabel.BackgroundStyle.Class = ""
        Me.DeleteLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DeleteLabel.Location = New System.Drawing.Point(695, 31)
        Me.DeleteLabel.Name = "DeleteLabel"
        Me.DeleteLabel.Size = New System.Drawing.Size(32, 15)
        Me.DeleteLabel.TabIndex = 80
        Me.DeleteLabel.Text = "<a>Delete</a>"
        Me.DeleteLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SpaceBelowCombo
        '
        Me.SpaceBelowCombo.DisplayMember = "Text"
        Me.SpaceBelowCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SpaceBelowCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SpaceBelowCombo.FormattingEnabled = True
        Me.SpaceBelowCombo.ItemHeight = 14
        Me.SpaceBelowCombo.Location = New System.Drawing.Point(0, 1)
        Me.SpaceBelowCombo.Name = "SpaceBelowCombo"
        Me.SpaceBelowCombo.Size = New System.Drawing.Size(208, 20)
        Me.SpaceBelowCombo.TabIndex = 7
        '
        'SpaceBelowPanel
        '
        Me.SpaceBelowPanel.Controls.Add(Me.IncludeBackLossesCheckBox)
        Me.SpaceBelowPanel.Controls.Add(Me.BelowWallHeightInputBox)
        Me.SpaceBelowPanel.Controls.Add(Me.BelowWallHeightLabelX)
        Me.SpaceBelowPanel.Controls.Add(Me.SpaceBelowCombo)
        Me.SpaceBelowPanel.Location = New System.Drawing.Point(137, 191)
        Me.SpaceBelowPanel.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.SpaceBelowPanel.Name = "SpaceBelowPanel"
        Me.SpaceBelowPanel.Size = New System.Drawing.Size(571, 53)
        Me.SpaceBelowPanel.TabIndex = 50
        '
        'IncludeBackLossesCheckBox
        '
        '
        '
        '
        Me.IncludeBackLossesCheckBox.BackgroundStyle.Class = ""
        Me.IncludeBackLossesCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IncludeBackLossesCheckBox.Location = New System.Drawing.Point(0, 26)
        Me.IncludeBackLossesCheckBox.Name = "IncludeBackLossesCheckBox"
        Me.IncludeBackLossesCheckBox.Size = New System.Drawing.Size(284, 23)
        Me.IncludeBackLossesCheckBox.TabIndex = 9
        Me.IncludeBackLossesCheckBox.Text = "Include Radiant Panel Back Losses In Total Heat Loss"
        '
        'BelowWallHeightInputBox
        '
        Me.BelowWallHeightInputBox.AdditionalText = Nothing
        Me.BelowWallHeightInputBox.AllowEmpty = True
        Me.BelowWallHeightInputBox.AutoSize = True
        Me.BelowWallHeightInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BelowWallHeightInputBox.Location = New System.Drawing.Point(402, 0)
        Me.BelowWallHeightInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BelowWallHeightInputBox.Name = "BelowWallHeightInputBox"
        Me.BelowWallHeightInputBox.ShowButton = False
        Me.BelowWallHeightInputBox.Size = New System.Drawing.Size(126, 22)
        Me.BelowWallHeightInputBox.TabIndex = 8
        Me.BelowWallHeightInputBox.Template = Nothing
        Me.BelowWallHeightInputBox.TextBoxWidth = 85
        Me.BelowWallHeightInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BelowWallHeightInputBox.WatermarkEnabled = True
        Me.BelowWallHeightInputBox.WatermarkFont = Nothing
        Me.BelowWallHeightInputBox.WaterMarkText = ""
        '
        'BelowWallHeightLabelX
        '
        Me.BelowWallHeightLabelX.AutoSize = True
        '
        '
        '
        Me.BelowWallHeightLabelX.BackgroundStyle.Class = ""
        Me.BelowWallHeightLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BelowWallHeightLabelX.Location = New System.Drawing.Point(276, 4)
        Me.BelowWallHeightLabelX.Name = "BelowWallHeightLabelX"
        Me.BelowWallHeightLabelX.Size = New System.Drawing.Size(122, 15)
        Me.BelowWallHeightLabelX.TabIndex = 20
        Me.BelowWallHeightLabelX.Text = "Crawlspace Wall Height:"
        Me.BelowWallHeightLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SpaceBelowLabelX
        '
        Me.SpaceBelowLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpaceBelowLabelX.AutoSize = True
        '
        '
        '
        Me.SpaceBelowLabelX.BackgroundStyle.Class = ""
        Me.SpaceBelowLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SpaceBelowLabelX.Location = New System.Drawing.Point(15, 191)
        Me.SpaceBelowLabelX.Name = "SpaceBelowLabelX"
        Me.SpaceBelowLabelX.PaddingTop = 4
        Me.SpaceBelowLabelX.Size = New System.Drawing.Size(119, 19)
        Me.SpaceBelowLabelX.TabIndex = 18
        Me.SpaceBelowLabelX.Text = "Space/Floorplan Below:"
        Me.SpaceBelowLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'NameLabel
        '
        Me.NameLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.NameLabel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.NameLabel.BackgroundStyle.BorderBottomColorSchemePart = CType(2, DevComponents.DotNetBar.eColorSchemePart)
        Me.NameLabel.BackgroundStyle.BorderBottomWidth = 2
        Me.NameLabel.BackgroundStyle.Class = ""
        Me.NameLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.Location = New System.Drawing.Point(7, 4)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(721, 23)
        Me.NameLabel.TabIndex = 19
        Me.NameLabel.Text = "LabelX7"
        '
        'SpaceAboveLabelX
        '
        Me.SpaceAboveLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SpaceAboveLabelX.AutoSize = True
        '
        '
        '
        Me.SpaceAboveLabelX.BackgroundStyle.Class = ""
        Me.SpaceAboveLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SpaceAboveLabelX.Location = New System.Drawing.Point(63, 167)
        Me.SpaceAboveLabelX.Name = "SpaceAboveLabelX"
        Me.SpaceAboveLabelX.Size = New System.Drawing.Size(71, 15)
        Me.SpaceAboveLabelX.TabIndex = 20
        Me.SpaceAboveLabelX.Text = "Space Above:"
        Me.SpaceAboveLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SpaceAboveCombo
        '
        Me.SpaceAboveCombo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SpaceAboveCombo.DisplayMember = "Text"
        Me.SpaceAboveCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SpaceAboveCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SpaceAboveCombo.FormattingEnabled = True
        Me.SpaceAboveCombo.ItemHeight = 14
        Me.SpaceAboveCombo.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.SpaceAboveCombo.Location = New System.Drawing.Point(137, 165)
        Me.SpaceAboveCombo.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.SpaceAboveCombo.Name = "SpaceAboveCombo"
        Me.SpaceAboveCombo.Size = New System.Drawing.Size(208, 20)
        Me.SpaceAboveCombo.TabIndex = 6
        '
        'ComboItem1
        '
        Me.ComboItem1.Text = "Conditioned"
        '
        'ComboItem2
        '
        Me.ComboItem2.Text = "Exposed / Unconditioned"
        '
        'HeatingTypeLabel
        '
        Me.HeatingTypeLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.HeatingTypeLabel.AutoSize = True
        '
        '
        '
        Me.HeatingTypeLabel.BackgroundStyle.Class = ""
        Me.HeatingTypeLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingTypeLabel.Location = New System.Drawing.Point(63, 57)
        Me.HeatingTypeLabel.Name = "HeatingTypeLabel"
        Me.HeatingTypeLabel.Size = New System.Drawing.Size(71, 15)
        Me.HeatingTypeLabel.TabIndex = 21
        Me.HeatingTypeLabel.Text = "Heating Type:"
        Me.HeatingTypeLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'HeatingTypeCombo
        '
        Me.HeatingTypeCombo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.HeatingTypeCombo.DisplayMember = "Text"
        Me.HeatingTypeCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.HeatingTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HeatingTypeCombo.FormattingEnabled = True
        Me.HeatingTypeCombo.ItemHeight = 14
        Me.HeatingTypeCombo.Location = New System.Drawing.Point(137, 55)
        Me.HeatingTypeCombo.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.HeatingTypeCombo.Name = "HeatingTypeCombo"
        Me.HeatingTypeCombo.Size = New System.Drawing.Size(208, 20)
        Me.HeatingTypeCombo.TabIndex = 2
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 137.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.CoveringInputTextBox, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.SpaceAboveLabelX, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SpaceAboveCombo, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.HeatingTypeCombo, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.NameTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SpaceBelowLabelX, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.HeatingTypeLabel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FloorplanTypeComboBox, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.SpaceBelowPanel, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.WallHeightLabel, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.DepthBelowGradeLabelX, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.DepthBelowGradeMeasureInputTextBox, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.JoistSpacingLabelX, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.JoistSpacingMeasureInputComboBox, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX4, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX5, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.WallthicknessLabel, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.WallThicknessInputBox, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.WallHeightInputBox, 1, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 49)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 11
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(714, 329)
        Me.TableLayoutPanel1.TabIndex = 23
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.IncludeBacklossCheckbox2)
        Me.Panel1.Controls.Add(Me.BacklossModeCombo)
        Me.Panel1.Location = New System.Drawing.Point(137, 247)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(568, 26)
        Me.Panel1.TabIndex = 81
        '
        'IncludeBacklossCheckbox2
        '
        '
        '
        '
        Me.IncludeBacklossCheckbox2.BackgroundStyle.Class = ""
        Me.IncludeBacklossCheckbox2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IncludeBacklossCheckbox2.Location = New System.Drawing.Point(214, 0)
        Me.IncludeBacklossCheckbox2.Name = "IncludeBacklossCheckbox2"
        Me.IncludeBacklossCheckbox2.Size = New System.Drawing.Size(284, 23)
        Me.IncludeBacklossCheckbox2.TabIndex = 9
        Me.IncludeBacklossCheckbox2.Text = "Include Radiant Panel Back losses in total Heatloss"
        '
        'BacklossModeCombo
        '
        Me.BacklossModeCombo.DisplayMember = "Text"
        Me.BacklossModeCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.BacklossModeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BacklossModeCombo.FormattingEnabled = True
        Me.BacklossModeCombo.ItemHeight = 14
        Me.BacklossModeCombo.Location = New System.Drawing.Point(0, 3)
        Me.BacklossModeCombo.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.BacklossModeCombo.Name = "BacklossModeCombo"
        Me.BacklossModeCombo.Size = New System.Drawing.Size(208, 20)
        Me.BacklossModeCombo.TabIndex = 10
        '
        'CoveringInputTextBox
        '
        Me.CoveringInputTextBox.AdditionalText = Nothing
        Me.CoveringInputTextBox.AllowEmpty = True
        Me.CoveringInputTextBox.AutoSize = True
        Me.CoveringInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoveringInputTextBox.Location = New System.Drawing.Point(137, 304)
        Me.CoveringInputTextBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.CoveringInputTextBox.Name = "CoveringInputTextBox"
        Me.CoveringInputTextBox.Selected = Nothing
        Me.CoveringInputTextBox.ShowButton = True
        Me.CoveringInputTextBox.Size = New System.Drawing.Size(326, 22)
        Me.CoveringInputTextBox.TabIndex = 12
        Me.CoveringInputTextBox.Template = Nothing
        Me.CoveringInputTextBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.CoveringInputTextBox.TextBoxReadonly = True
        Me.CoveringInputTextBox.TextBoxWidth = 285
        Me.CoveringInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CoveringInputTextBox.WatermarkEnabled = True
        Me.CoveringInputTextBox.WatermarkFont = Nothing
        Me.CoveringInputTextBox.WaterMarkText = ""
        '
        'DepthBelowGradeLabelX
        '
        Me.DepthBelowGradeLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DepthBelowGradeLabelX.AutoSize = True
        '
        '
        '
        Me.DepthBelowGradeLabelX.BackgroundStyle.Class = ""
        Me.DepthBelowGradeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DepthBelowGradeLabelX.Location = New System.Drawing.Point(33, 279)
        Me.DepthBelowGradeLabelX.Name = "DepthBelowGradeLabelX"
        Me.DepthBelowGradeLabelX.Size = New System.Drawing.Size(101, 15)
        Me.DepthBelowGradeLabelX.TabIndex = 51
        Me.DepthBelowGradeLabelX.Text = "Depth Below Grade:"
        Me.DepthBelowGradeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DepthBelowGradeMeasureInputTextBox
        '
        Me.DepthBelowGradeMeasureInputTextBox.AdditionalText = Nothing
        Me.DepthBelowGradeMeasureInputTextBox.AllowEmpty = True
        Me.DepthBelowGradeMeasureInputTextBox.AutoSize = True
        Me.DepthBelowGradeMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DepthBelowGradeMeasureInputTextBox.Location = New System.Drawing.Point(137, 276)
        Me.DepthBelowGradeMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.DepthBelowGradeMeasureInputTextBox.Name = "DepthBelowGradeMeasureInputTextBox"
        Me.DepthBelowGradeMeasureInputTextBox.ShowButton = False
        Me.DepthBelowGradeMeasureInputTextBox.Size = New System.Drawing.Size(146, 22)
        Me.DepthBelowGradeMeasureInputTextBox.TabIndex = 11
        Me.DepthBelowGradeMeasureInputTextBox.Template = Nothing
        Me.DepthBelowGradeMeasureInputTextBox.TextBoxWidth = 105
        Me.DepthBelowGradeMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.DepthBelowGradeMeasureInputTextBox.WatermarkEnabled = True
        Me.DepthBelowGradeMeasureInputTextBox.WatermarkFont = Nothing
        Me.DepthBelowGradeMeasureInputTextBox.WaterMarkText = ""
        '
        'JoistSpacingLabelX
        '
        Me.JoistSpacingLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.JoistSpacingLabelX.AutoSize = True
        '
        '
        '
        Me.JoistSpacingLabelX.BackgroundStyle.Class = ""
        Me.JoistSpacingLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.JoistSpacingLabelX.Location = New System.Drawing.Point(63, 140)
        Me.JoistSpacingLabelX.Name = "JoistSpacingLabelX"
        Me.JoistSpacingLabelX.Size = New System.Drawing.Size(71, 15)
        Me.JoistSpacingLabelX.TabIndex = 53
        Me.JoistSpacingLabelX.Text = "Joist Spacing:"
        Me.JoistSpacingLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'JoistSpacingMeasureInputComboBox
        '
        Me.JoistSpacingMeasureInputComboBox.AdditionalText = Nothing
        Me.JoistSpacingMeasureInputComboBox.AutoSize = True
        Me.JoistSpacingMeasureInputComboBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JoistSpacingMeasureInputComboBox.AutoValidateOnSelectionChanged = True
        Me.JoistSpacingMeasureInputComboBox.Location = New System.Drawing.Point(137, 137)
        Me.JoistSpacingMeasureInputComboBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.JoistSpacingMeasureInputComboBox.Name = "JoistSpacingMeasureInputComboBox"
        Me.JoistSpacingMeasureInputComboBox.Size = New System.Drawing.Size(249, 22)
        Me.JoistSpacingMeasureInputComboBox.Sorted = True
        Me.JoistSpacingMeasureInputComboBox.TabIndex = 5
        Me.JoistSpacingMeasureInputComboBox.TextBoxWidth = 208
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX4.AutoSize = True
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(21, 252)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(113, 15)
        Me.LabelX4.TabIndex = 51
        Me.LabelX4.Text = "Radiant Backloss (%) :"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(56, 307)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(78, 15)
        Me.LabelX5.TabIndex = 51
        Me.LabelX5.Text = "Floor Covering:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'WallthicknessLabel
        '
        Me.WallthicknessLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.WallthicknessLabel.AutoSize = True
        '
        '
        '
        Me.WallthicknessLabel.BackgroundStyle.Class = ""
        Me.WallthicknessLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WallthicknessLabel.Location = New System.Drawing.Point(54, 112)
        Me.WallthicknessLabel.Name = "WallthicknessLabel"
        Me.WallthicknessLabel.Size = New System.Drawing.Size(80, 15)
        Me.WallthicknessLabel.TabIndex = 5
        Me.WallthicknessLabel.Text = "Wall Thickness:"
        Me.WallthicknessLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'WallThicknessInputBox
        '
        Me.WallThicknessInputBox.AdditionalText = Nothing
        Me.WallThicknessInputBox.AllowEmpty = True
        Me.WallThicknessInputBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.WallThicknessInputBox.AutoSize = True
        Me.WallThicknessInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WallThicknessInputBox.Location = New System.Drawing.Point(137, 109)
        Me.WallThicknessInputBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.WallThicknessInputBox.Name = "WallThicknessInputBox"
        Me.WallThicknessInputBox.ShowButton = False
        Me.WallThicknessInputBox.Size = New System.Drawing.Size(146, 22)
        Me.WallThicknessInputBox.TabIndex = 4
        Me.WallThicknessInputBox.Template = Nothing
        Me.WallThicknessInputBox.TextBoxWidth = 105
        Me.WallThicknessInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WallThicknessInputBox.WatermarkEnabled = True
        Me.WallThicknessInputBox.WatermarkFont = Nothing
        Me.WallThicknessInputBox.WaterMarkText = ""
        '
        'WallHeightInputBox
        '
        Me.WallHeightInputBox.AdditionalText = Nothing
        Me.WallHeightInputBox.AllowEmpty = True
        Me.WallHeightInputBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.WallHeightInputBox.AutoSize = True
        Me.WallHeightInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WallHeightInputBox.Location = New System.Drawing.Point(137, 81)
        Me.WallHeightInputBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.WallHeightInputBox.Name = "WallHeightInputBox"
        Me.WallHeightInputBox.ShowButton = False
        Me.WallHeightInputBox.Size = New System.Drawing.Size(146, 22)
        Me.WallHeightInputBox.TabIndex = 3
        Me.WallHeightInputBox.Template = Nothing
        Me.WallHeightInputBox.TextBoxWidth = 105
        Me.WallHeightInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WallHeightInputBox.WatermarkEnabled = True
        Me.WallHeightInputBox.WatermarkFont = Nothing
        Me.WallHeightInputBox.WaterMarkText = ""
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'FloorplanSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.DeleteLabel)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Project_Settings_RH.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Margin = New System.Windows.Forms.Padding(18, 0, 0, 6)
        Me.Name = "FloorplanSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(731, 381)
        Me.SpaceBelowPanel.ResumeLayout(False)
        Me.SpaceBelowPanel.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NameTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents FloorplanTypeComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents WallHeightLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents DeleteLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents WallHeightInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents SpaceBelowCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents SpaceBelowPanel As System.Windows.Forms.Panel
    Friend WithEvents IncludeBackLossesCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BelowWallHeightInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents BelowWallHeightLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpaceBelowLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents NameLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpaceAboveLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpaceAboveCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents HeatingTypeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeatingTypeCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents DepthBelowGradeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DepthBelowGradeMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents JoistSpacingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents JoistSpacingMeasureInputComboBox As Belderio.UI.MeasureInputComboBox
    Friend WithEvents BacklossModeCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoveringInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents WallthicknessLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents WallThicknessInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents IncludeBacklossCheckbox2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider

End Class
