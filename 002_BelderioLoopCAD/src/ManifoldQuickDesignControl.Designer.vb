<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManifoldQuickDesignControl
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
        Me.NamePanel = New System.Windows.Forms.Panel()
        Me.ManifoldNameTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.HeightInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ManifoldTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ManifoldTabPage = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FluidTypePanel = New System.Windows.Forms.Panel()
        Me.FluidTypeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FluidTypeComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.MultiplesNotePanel = New System.Windows.Forms.Panel()
        Me.DeltaTPanel = New System.Windows.Forms.Panel()
        Me.DesignDeltaTCombo = New Belderio.UI.MeasureInputComboBox()
        Me.DesignDeltaTLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ResetDesignDeltaTLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.NumActuatorsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.NumCircuitsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RoomsServedAutoSizeHeightLabelX = New Belderio.UI.AutoSizeHeightLabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.RadiantCalcPanel = New System.Windows.Forms.Panel()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.TotalLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.HeadLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.TotalFlowMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.MultipleManifoldsNoteAutoSizeHeightLabelX = New Belderio.UI.AutoSizeHeightLabelX()
        Me.SupplyReturnPage = New System.Windows.Forms.TabPage()
        Me.SupplyReturnSelectionControl1 = New Belderio.LoopCAD.SupplyReturn.SupplyReturnSelectionControl()
        Me.RCTotalLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCTotalLoadLabelX = New DevComponents.DotNetBar.LabelX()
        Me.NamePanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.ManifoldTabPage.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FluidTypePanel.SuspendLayout()
        Me.DeltaTPanel.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.RadiantCalcPanel.SuspendLayout()
        Me.SupplyReturnPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'NamePanel
        '
        Me.NamePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NamePanel.Controls.Add(Me.ManifoldNameTextBoxX)
        Me.NamePanel.Controls.Add(Me.LabelX1)
        Me.NamePanel.Location = New System.Drawing.Point(3, 3)
        Me.NamePanel.Name = "NamePanel"
        Me.NamePanel.Size = New System.Drawing.Size(556, 31)
        Me.NamePanel.TabIndex = 0
        '
        'ManifoldNameTextBoxX
        '
        '
        '
        '
        Me.ManifoldNameTextBoxX.Border.Class = "TextBoxBorder"
        Me.ManifoldNameTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.ManifoldNameTextBoxX.Location = New System.Drawing.Point(143, 4)
        Me.ManifoldNameTextBoxX.Name = "ManifoldNameTextBoxX"
        Me.ManifoldNameTextBoxX.Size = New System.Drawing.Size(318, 20)
        Me.ManifoldNameTextBoxX.TabIndex = 1
        Me.ManifoldNameTextBoxX.WatermarkText = "multiple"
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX1.Location = New System.Drawing.Point(101, 6)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(35, 15)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Name:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.HeightInputTextBox)
        Me.Panel1.Controls.Add(Me.LabelX3)
        Me.Panel1.Location = New System.Drawing.Point(3, 77)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(556, 31)
        Me.Panel1.TabIndex = 0
        '
        'HeightInputTextBox
        '
        Me.HeightInputTextBox.AdditionalText = Nothing
        Me.HeightInputTextBox.AllowEmpty = True
        Me.HeightInputTextBox.AutoSize = True
        Me.HeightInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeightInputTextBox.Location = New System.Drawing.Point(143, 3)
        Me.HeightInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HeightInputTextBox.Name = "HeightInputTextBox"
        Me.HeightInputTextBox.ShowButton = False
        Me.HeightInputTextBox.ShowUnits = True
        Me.HeightInputTextBox.Size = New System.Drawing.Size(86, 20)
        Me.HeightInputTextBox.TabIndex = 17
        Me.HeightInputTextBox.Template = Nothing
        Me.HeightInputTextBox.TextBoxWidth = 86
        Me.HeightInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeightInputTextBox.WatermarkEnabled = True
        Me.HeightInputTextBox.WatermarkFont = Nothing
        Me.HeightInputTextBox.WaterMarkText = "multiple"
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX3.Location = New System.Drawing.Point(35, 3)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(100, 15)
        Me.LabelX3.TabIndex = 0
        Me.LabelX3.Text = "Height Above Floor:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.ManifoldTextBox)
        Me.Panel2.Controls.Add(Me.LabelX4)
        Me.Panel2.Location = New System.Drawing.Point(3, 40)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(556, 31)
        Me.Panel2.TabIndex = 0
        '
        'ManifoldTextBox
        '
        Me.ManifoldTextBox.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.ManifoldTextBox.Border.Class = "TextBoxBorder"
        Me.ManifoldTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.ManifoldTextBox.ButtonCustom.Text = "..."
        Me.ManifoldTextBox.ButtonCustom.Visible = True
        Me.ManifoldTextBox.Location = New System.Drawing.Point(143, 3)
        Me.ManifoldTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ManifoldTextBox.Name = "ManifoldTextBox"
        Me.ManifoldTextBox.ReadOnly = True
        Me.ManifoldTextBox.Size = New System.Drawing.Size(318, 20)
        Me.ManifoldTextBox.TabIndex = 9
        Me.ManifoldTextBox.WatermarkText = "multiple"
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelX4.AutoSize = True
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX4.Location = New System.Drawing.Point(60, 4)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(75, 15)
        Me.LabelX4.TabIndex = 0
        Me.LabelX4.Text = "Manifold Type:"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.ManifoldTabPage)
        Me.TabControl1.Controls.Add(Me.SupplyReturnPage)
        Me.TabControl1.Location = New System.Drawing.Point(4, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(718, 453)
        Me.TabControl1.TabIndex = 1
        '
        'ManifoldTabPage
        '
        Me.ManifoldTabPage.Controls.Add(Me.FlowLayoutPanel1)
        Me.ManifoldTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ManifoldTabPage.Name = "ManifoldTabPage"
        Me.ManifoldTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ManifoldTabPage.Size = New System.Drawing.Size(710, 427)
        Me.ManifoldTabPage.TabIndex = 0
        Me.ManifoldTabPage.Text = "Manifold"
        Me.ManifoldTabPage.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.NamePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.FluidTypePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.MultiplesNotePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.DeltaTPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.RadiantCalcPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.MultipleManifoldsNoteAutoSizeHeightLabelX)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(704, 421)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'FluidTypePanel
        '
        Me.FluidTypePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FluidTypePanel.Controls.Add(Me.FluidTypeLabelX)
        Me.FluidTypePanel.Controls.Add(Me.FluidTypeComboBox)
        Me.FluidTypePanel.Location = New System.Drawing.Point(3, 114)
        Me.FluidTypePanel.Name = "FluidTypePanel"
        Me.FluidTypePanel.Size = New System.Drawing.Size(556, 31)
        Me.FluidTypePanel.TabIndex = 18
        '
        'FluidTypeLabelX
        '
        Me.FluidTypeLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FluidTypeLabelX.AutoSize = True
        '
        '
        '
        Me.FluidTypeLabelX.BackgroundStyle.Class = ""
        Me.FluidTypeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.FluidTypeLabelX.Location = New System.Drawing.Point(78, 3)
        Me.FluidTypeLabelX.Name = "FluidTypeLabelX"
        Me.FluidTypeLabelX.Size = New System.Drawing.Size(57, 15)
        Me.FluidTypeLabelX.TabIndex = 0
        Me.FluidTypeLabelX.Text = "Fluid Type:"
        Me.FluidTypeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FluidTypeComboBox
        '
        Me.FluidTypeComboBox.DisplayMember = "Text"
        Me.FluidTypeComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.FluidTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FluidTypeComboBox.FormattingEnabled = True
        Me.FluidTypeComboBox.Location = New System.Drawing.Point(143, 3)
        Me.FluidTypeComboBox.Margin = New System.Windows.Forms.Padding(0)
        Me.FluidTypeComboBox.Name = "FluidTypeComboBox"
        Me.FluidTypeComboBox.Size = New System.Drawing.Size(318, 21)
        Me.FluidTypeComboBox.TabIndex = 27
        '
        'MultiplesNotePanel
        '
        Me.MultiplesNotePanel.AutoSize = True
        Me.MultiplesNotePanel.Location = New System.Drawing.Point(565, 114)
        Me.MultiplesNotePanel.Name = "MultiplesNotePanel"
        Me.MultiplesNotePanel.Size = New System.Drawing.Size(0, 0)
        Me.MultiplesNotePanel.TabIndex = 1
        '
        'DeltaTPanel
        '
        Me.DeltaTPanel.Controls.Add(Me.DesignDeltaTCombo)
        Me.DeltaTPanel.Controls.Add(Me.DesignDeltaTLabelX)
        Me.DeltaTPanel.Controls.Add(Me.ResetDesignDeltaTLinkLabel)
        Me.DeltaTPanel.Location = New System.Drawing.Point(3, 151)
        Me.DeltaTPanel.Name = "DeltaTPanel"
        Me.DeltaTPanel.Size = New System.Drawing.Size(556, 31)
        Me.DeltaTPanel.TabIndex = 19
        '
        'DesignDeltaTCombo
        '
        Me.DesignDeltaTCombo.AdditionalText = Nothing
        Me.DesignDeltaTCombo.AllowEmpty = True
        Me.DesignDeltaTCombo.AutoSize = True
        Me.DesignDeltaTCombo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DesignDeltaTCombo.AutoValidateOnSelectionChanged = True
        Me.DesignDeltaTCombo.Location = New System.Drawing.Point(143, 3)
        Me.DesignDeltaTCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.DesignDeltaTCombo.Name = "DesignDeltaTCombo"
        Me.DesignDeltaTCombo.Size = New System.Drawing.Size(152, 22)
        Me.DesignDeltaTCombo.Sorted = False
        Me.DesignDeltaTCombo.TabIndex = 1
        Me.DesignDeltaTCombo.TextBoxWidth = 111
        '
        'DesignDeltaTLabelX
        '
        Me.DesignDeltaTLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.DesignDeltaTLabelX.BackgroundStyle.Class = ""
        Me.DesignDeltaTLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.DesignDeltaTLabelX.Location = New System.Drawing.Point(18, 3)
        Me.DesignDeltaTLabelX.Name = "DesignDeltaTLabelX"
        Me.DesignDeltaTLabelX.Size = New System.Drawing.Size(117, 15)
        Me.DesignDeltaTLabelX.TabIndex = 0
        Me.DesignDeltaTLabelX.Text = "Design DeltaT:"
        Me.DesignDeltaTLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ResetDesignDeltaTLinkLabel
        '
        Me.ResetDesignDeltaTLinkLabel.AutoSize = True
        Me.ResetDesignDeltaTLinkLabel.Location = New System.Drawing.Point(373, 5)
        Me.ResetDesignDeltaTLinkLabel.Name = "ResetDesignDeltaTLinkLabel"
        Me.ResetDesignDeltaTLinkLabel.Size = New System.Drawing.Size(88, 13)
        Me.ResetDesignDeltaTLinkLabel.TabIndex = 73
        Me.ResetDesignDeltaTLinkLabel.TabStop = True
        Me.ResetDesignDeltaTLinkLabel.Text = "Reset Design ΔT"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.AutoSize = True
        Me.Panel3.Controls.Add(Me.NumActuatorsLabelX)
        Me.Panel3.Controls.Add(Me.NumCircuitsLabelX)
        Me.Panel3.Controls.Add(Me.RoomsServedAutoSizeHeightLabelX)
        Me.Panel3.Controls.Add(Me.LabelX8)
        Me.Panel3.Controls.Add(Me.LabelX5)
        Me.Panel3.Controls.Add(Me.LabelX2)
        Me.Panel3.Location = New System.Drawing.Point(3, 188)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(539, 73)
        Me.Panel3.TabIndex = 0
        '
        'NumActuatorsLabelX
        '
        '
        '
        '
        Me.NumActuatorsLabelX.BackgroundStyle.Class = ""
        Me.NumActuatorsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.NumActuatorsLabelX.Location = New System.Drawing.Point(143, 23)
        Me.NumActuatorsLabelX.Name = "NumActuatorsLabelX"
        Me.NumActuatorsLabelX.Size = New System.Drawing.Size(75, 23)
        Me.NumActuatorsLabelX.TabIndex = 4
        Me.NumActuatorsLabelX.Text = "LabelX10"
        '
        'NumCircuitsLabelX
        '
        '
        '
        '
        Me.NumCircuitsLabelX.BackgroundStyle.Class = ""
        Me.NumCircuitsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.NumCircuitsLabelX.Location = New System.Drawing.Point(143, -1)
        Me.NumCircuitsLabelX.Name = "NumCircuitsLabelX"
        Me.NumCircuitsLabelX.Size = New System.Drawing.Size(75, 23)
        Me.NumCircuitsLabelX.TabIndex = 3
        Me.NumCircuitsLabelX.Text = "LabelX9"
        '
        'RoomsServedAutoSizeHeightLabelX
        '
        Me.RoomsServedAutoSizeHeightLabelX.EnableMarkup = True
        Me.RoomsServedAutoSizeHeightLabelX.Location = New System.Drawing.Point(143, 50)
        Me.RoomsServedAutoSizeHeightLabelX.Name = "RoomsServedAutoSizeHeightLabelX"
        Me.RoomsServedAutoSizeHeightLabelX.Size = New System.Drawing.Size(393, 20)
        Me.RoomsServedAutoSizeHeightLabelX.TabIndex = 2
        Me.RoomsServedAutoSizeHeightLabelX.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX8
        '
        Me.LabelX8.AutoSize = True
        '
        '
        '
        Me.LabelX8.BackgroundStyle.Class = ""
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX8.Location = New System.Drawing.Point(58, 53)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(78, 15)
        Me.LabelX8.TabIndex = 0
        Me.LabelX8.Text = "Rooms Served:"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX5.Location = New System.Drawing.Point(37, 27)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(99, 15)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.Text = "Requires Actuators:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX2.Location = New System.Drawing.Point(72, 3)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(63, 15)
        Me.LabelX2.TabIndex = 0
        Me.LabelX2.Text = "# of Circuits:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RadiantCalcPanel
        '
        Me.RadiantCalcPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadiantCalcPanel.AutoSize = True
        Me.RadiantCalcPanel.Controls.Add(Me.LabelX13)
        Me.RadiantCalcPanel.Controls.Add(Me.RCTotalLoadLabelX)
        Me.RadiantCalcPanel.Controls.Add(Me.LabelX14)
        Me.RadiantCalcPanel.Controls.Add(Me.RCTotalLoadMeasureLabel)
        Me.RadiantCalcPanel.Controls.Add(Me.LabelX16)
        Me.RadiantCalcPanel.Controls.Add(Me.TotalLoadMeasureLabel)
        Me.RadiantCalcPanel.Controls.Add(Me.HeadLossMeasureLabel)
        Me.RadiantCalcPanel.Controls.Add(Me.TotalFlowMeasureLabel)
        Me.RadiantCalcPanel.Location = New System.Drawing.Point(3, 267)
        Me.RadiantCalcPanel.Name = "RadiantCalcPanel"
        Me.RadiantCalcPanel.Size = New System.Drawing.Size(343, 97)
        Me.RadiantCalcPanel.TabIndex = 0
        '
        'LabelX13
        '
        Me.LabelX13.AutoSize = True
        '
        '
        '
        Me.LabelX13.BackgroundStyle.Class = ""
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX13.Location = New System.Drawing.Point(53, 28)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(82, 15)
        Me.LabelX13.TabIndex = 0
        Me.LabelX13.Text = "Max Head Loss:"
        Me.LabelX13.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX14
        '
        Me.LabelX14.AutoSize = True
        '
        '
        '
        Me.LabelX14.BackgroundStyle.Class = ""
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX14.Location = New System.Drawing.Point(37, 53)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(98, 15)
        Me.LabelX14.TabIndex = 0
        Me.LabelX14.Text = "Heating Total Load:"
        Me.LabelX14.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX16
        '
        Me.LabelX16.AutoSize = True
        '
        '
        '
        Me.LabelX16.BackgroundStyle.Class = ""
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX16.Location = New System.Drawing.Point(79, 3)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(56, 15)
        Me.LabelX16.TabIndex = 0
        Me.LabelX16.Text = "Total Flow:"
        Me.LabelX16.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TotalLoadMeasureLabel
        '
        Me.TotalLoadMeasureLabel.AutoSize = True
        Me.TotalLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalLoadMeasureLabel.Location = New System.Drawing.Point(143, 49)
        Me.TotalLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TotalLoadMeasureLabel.Name = "TotalLoadMeasureLabel"
        Me.TotalLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.TotalLoadMeasureLabel.TabIndex = 1
        '
        'HeadLossMeasureLabel
        '
        Me.HeadLossMeasureLabel.AutoSize = True
        Me.HeadLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeadLossMeasureLabel.Location = New System.Drawing.Point(143, 24)
        Me.HeadLossMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeadLossMeasureLabel.Name = "HeadLossMeasureLabel"
        Me.HeadLossMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.HeadLossMeasureLabel.TabIndex = 1
        '
        'TotalFlowMeasureLabel
        '
        Me.TotalFlowMeasureLabel.AutoSize = True
        Me.TotalFlowMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalFlowMeasureLabel.Location = New System.Drawing.Point(143, -1)
        Me.TotalFlowMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TotalFlowMeasureLabel.Name = "TotalFlowMeasureLabel"
        Me.TotalFlowMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.TotalFlowMeasureLabel.TabIndex = 1
        '
        'MultipleManifoldsNoteAutoSizeHeightLabelX
        '
        Me.MultipleManifoldsNoteAutoSizeHeightLabelX.EnableMarkup = True
        Me.MultipleManifoldsNoteAutoSizeHeightLabelX.Location = New System.Drawing.Point(3, 370)
        Me.MultipleManifoldsNoteAutoSizeHeightLabelX.Name = "MultipleManifoldsNoteAutoSizeHeightLabelX"
        Me.MultipleManifoldsNoteAutoSizeHeightLabelX.Size = New System.Drawing.Size(541, 20)
        Me.MultipleManifoldsNoteAutoSizeHeightLabelX.TabIndex = 2
        Me.MultipleManifoldsNoteAutoSizeHeightLabelX.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'SupplyReturnPage
        '
        Me.SupplyReturnPage.Controls.Add(Me.SupplyReturnSelectionControl1)
        Me.SupplyReturnPage.Location = New System.Drawing.Point(4, 22)
        Me.SupplyReturnPage.Name = "SupplyReturnPage"
        Me.SupplyReturnPage.Size = New System.Drawing.Size(710, 427)
        Me.SupplyReturnPage.TabIndex = 1
        Me.SupplyReturnPage.Text = "Supply/Return Settings"
        Me.SupplyReturnPage.UseVisualStyleBackColor = True
        '
        'SupplyReturnSelectionControl1
        '
        Me.SupplyReturnSelectionControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SupplyReturnSelectionControl1.AutoScroll = True
        Me.SupplyReturnSelectionControl1.Location = New System.Drawing.Point(3, 3)
        Me.SupplyReturnSelectionControl1.Name = "SupplyReturnSelectionControl1"
        Me.SupplyReturnSelectionControl1.Size = New System.Drawing.Size(704, 468)
        Me.SupplyReturnSelectionControl1.TabIndex = 0
        '
        'RCTotalLoadMeasureLabel
        '
        Me.RCTotalLoadMeasureLabel.AutoSize = True
        Me.RCTotalLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCTotalLoadMeasureLabel.Location = New System.Drawing.Point(142, 74)
        Me.RCTotalLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCTotalLoadMeasureLabel.Name = "RCTotalLoadMeasureLabel"
        Me.RCTotalLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCTotalLoadMeasureLabel.TabIndex = 1
        '
        'RCTotalLoadLabelX
        '
        Me.RCTotalLoadLabelX.AutoSize = True
        '
        '
        '
        Me.RCTotalLoadLabelX.BackgroundStyle.Class = ""
        Me.RCTotalLoadLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.RCTotalLoadLabelX.Location = New System.Drawing.Point(37, 78)
        Me.RCTotalLoadLabelX.Name = "RCTotalLoadLabelX"
        Me.RCTotalLoadLabelX.Size = New System.Drawing.Size(98, 15)
        Me.RCTotalLoadLabelX.TabIndex = 0
        Me.RCTotalLoadLabelX.Text = "Cooling Total Load:"
        Me.RCTotalLoadLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ManifoldQuickDesignControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "ManifoldQuickDesignControl"
        Me.Size = New System.Drawing.Size(725, 459)
        Me.NamePanel.ResumeLayout(False)
        Me.NamePanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ManifoldTabPage.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FluidTypePanel.ResumeLayout(False)
        Me.FluidTypePanel.PerformLayout()
        Me.DeltaTPanel.ResumeLayout(False)
        Me.DeltaTPanel.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.RadiantCalcPanel.ResumeLayout(False)
        Me.RadiantCalcPanel.PerformLayout()
        Me.SupplyReturnPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NamePanel As System.Windows.Forms.Panel
    Friend WithEvents ManifoldNameTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeightInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents ManifoldTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ManifoldTabPage As System.Windows.Forms.TabPage
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RoomsServedAutoSizeHeightLabelX As Belderio.UI.AutoSizeHeightLabelX
    Friend WithEvents TotalLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents HeadLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents TotalFlowMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumActuatorsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumCircuitsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MultiplesNotePanel As System.Windows.Forms.Panel
    Friend WithEvents MultipleManifoldsNoteAutoSizeHeightLabelX As Belderio.UI.AutoSizeHeightLabelX
    Friend WithEvents RadiantCalcPanel As System.Windows.Forms.Panel
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SupplyReturnPage As System.Windows.Forms.TabPage
    Friend WithEvents SupplyReturnSelectionControl1 As Belderio.LoopCAD.SupplyReturn.SupplyReturnSelectionControl
    Friend WithEvents FluidTypePanel As System.Windows.Forms.Panel
    Friend WithEvents FluidTypeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FluidTypeComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents DeltaTPanel As System.Windows.Forms.Panel
    Friend WithEvents DesignDeltaTLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DesignDeltaTCombo As Belderio.UI.MeasureInputComboBox
    Friend WithEvents ResetDesignDeltaTLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents RCTotalLoadLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCTotalLoadMeasureLabel As Belderio.UI.MeasureLabel
End Class
