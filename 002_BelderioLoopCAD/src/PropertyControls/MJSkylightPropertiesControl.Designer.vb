Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJSkylightPropertiesControl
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
        Me.ConstructionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.LengthLabelX = New DevComponents.DotNetBar.LabelX()
        Me.WidthLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SkylightConstructionInputTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.LengthMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.WidthMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.AreaMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.AreaLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TiltLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ExposureLabelX = New DevComponents.DotNetBar.LabelX()
        Me.InternalShadingLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TiltUnitsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TiltTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ExposureComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.InternalShadingComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.InternalShadingCoverageLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SkylightNameLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.NamePanel = New System.Windows.Forms.Panel()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.ConstructionPanel = New System.Windows.Forms.Panel()
        Me.LengthPanel = New System.Windows.Forms.Panel()
        Me.WidthPanel = New System.Windows.Forms.Panel()
        Me.AreaPanel = New System.Windows.Forms.Panel()
        Me.TiltExposurePanel = New System.Windows.Forms.Panel()
        Me.InternalShadingPanel = New System.Windows.Forms.Panel()
        Me.InternalCoverageComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LineLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.NamePanel.SuspendLayout()
        Me.ConstructionPanel.SuspendLayout()
        Me.LengthPanel.SuspendLayout()
        Me.WidthPanel.SuspendLayout()
        Me.AreaPanel.SuspendLayout()
        Me.TiltExposurePanel.SuspendLayout()
        Me.InternalShadingPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ConstructionLabelX
        '
        Me.ConstructionLabelX.AutoSize = True
        '
        '
        '
        Me.ConstructionLabelX.BackgroundStyle.Class = ""
        Me.ConstructionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ConstructionLabelX.Location = New System.Drawing.Point(76, 5)
        Me.ConstructionLabelX.Name = "ConstructionLabelX"
        Me.ConstructionLabelX.Size = New System.Drawing.Size(67, 15)
        Me.ConstructionLabelX.TabIndex = 10
        Me.ConstructionLabelX.Text = "Construction:"
        Me.ConstructionLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LengthLabelX
        '
        Me.LengthLabelX.AutoSize = True
        '
        '
        '
        Me.LengthLabelX.BackgroundStyle.Class = ""
        Me.LengthLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LengthLabelX.Location = New System.Drawing.Point(104, 5)
        Me.LengthLabelX.Name = "LengthLabelX"
        Me.LengthLabelX.Size = New System.Drawing.Size(39, 15)
        Me.LengthLabelX.TabIndex = 11
        Me.LengthLabelX.Text = "Length:"
        Me.LengthLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'WidthLabelX
        '
        Me.WidthLabelX.AutoSize = True
        '
        '
        '
        Me.WidthLabelX.BackgroundStyle.Class = ""
        Me.WidthLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WidthLabelX.Location = New System.Drawing.Point(109, 5)
        Me.WidthLabelX.Name = "WidthLabelX"
        Me.WidthLabelX.Size = New System.Drawing.Size(34, 15)
        Me.WidthLabelX.TabIndex = 12
        Me.WidthLabelX.Text = "Width:"
        Me.WidthLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SkylightConstructionInputTextBox
        '
        Me.SkylightConstructionInputTextBox.AdditionalText = Nothing
        Me.SkylightConstructionInputTextBox.AllowEmpty = True
        Me.SkylightConstructionInputTextBox.AutoSize = True
        Me.SkylightConstructionInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SkylightConstructionInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.SkylightConstructionInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SkylightConstructionInputTextBox.Name = "SkylightConstructionInputTextBox"
        Me.SkylightConstructionInputTextBox.Selected = Nothing
        Me.SkylightConstructionInputTextBox.ShowButton = True
        Me.SkylightConstructionInputTextBox.ShowUnits = True
        Me.SkylightConstructionInputTextBox.Size = New System.Drawing.Size(341, 22)
        Me.SkylightConstructionInputTextBox.TabIndex = 1
        Me.SkylightConstructionInputTextBox.Template = Nothing
        Me.SkylightConstructionInputTextBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.SkylightConstructionInputTextBox.TextBoxReadonly = False
        Me.SkylightConstructionInputTextBox.TextBoxWidth = 300
        Me.SkylightConstructionInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SkylightConstructionInputTextBox.WatermarkEnabled = True
        Me.SkylightConstructionInputTextBox.WatermarkFont = Nothing
        Me.SkylightConstructionInputTextBox.WaterMarkText = ""
        '
        'LengthMeasureInputTextBox
        '
        Me.LengthMeasureInputTextBox.AdditionalText = Nothing
        Me.LengthMeasureInputTextBox.AllowEmpty = False
        Me.LengthMeasureInputTextBox.AutoSize = True
        Me.LengthMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LengthMeasureInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.LengthMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LengthMeasureInputTextBox.Name = "LengthMeasureInputTextBox"
        Me.LengthMeasureInputTextBox.ShowButton = False
        Me.LengthMeasureInputTextBox.ShowUnits = True
        Me.LengthMeasureInputTextBox.Size = New System.Drawing.Size(146, 22)
        Me.LengthMeasureInputTextBox.TabIndex = 2
        Me.LengthMeasureInputTextBox.Template = Nothing
        Me.LengthMeasureInputTextBox.TextBoxWidth = 105
        Me.LengthMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.LengthMeasureInputTextBox.WatermarkEnabled = True
        Me.LengthMeasureInputTextBox.WatermarkFont = Nothing
        Me.LengthMeasureInputTextBox.WaterMarkText = ""
        '
        'WidthMeasureInputTextBox
        '
        Me.WidthMeasureInputTextBox.AdditionalText = Nothing
        Me.WidthMeasureInputTextBox.AllowEmpty = False
        Me.WidthMeasureInputTextBox.AutoSize = True
        Me.WidthMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WidthMeasureInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.WidthMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.WidthMeasureInputTextBox.Name = "WidthMeasureInputTextBox"
        Me.WidthMeasureInputTextBox.ShowButton = False
        Me.WidthMeasureInputTextBox.ShowUnits = True
        Me.WidthMeasureInputTextBox.Size = New System.Drawing.Size(146, 22)
        Me.WidthMeasureInputTextBox.TabIndex = 3
        Me.WidthMeasureInputTextBox.Template = Nothing
        Me.WidthMeasureInputTextBox.TextBoxWidth = 105
        Me.WidthMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WidthMeasureInputTextBox.WatermarkEnabled = True
        Me.WidthMeasureInputTextBox.WatermarkFont = Nothing
        Me.WidthMeasureInputTextBox.WaterMarkText = ""
        '
        'AreaMeasureLabel
        '
        Me.AreaMeasureLabel.AutoSize = True
        Me.AreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AreaMeasureLabel.Location = New System.Drawing.Point(147, 2)
        Me.AreaMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.AreaMeasureLabel.Name = "AreaMeasureLabel"
        Me.AreaMeasureLabel.Size = New System.Drawing.Size(200, 20)
        Me.AreaMeasureLabel.TabIndex = 4
        '
        'AreaLabelX
        '
        Me.AreaLabelX.AutoSize = True
        '
        '
        '
        Me.AreaLabelX.BackgroundStyle.Class = ""
        Me.AreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AreaLabelX.Location = New System.Drawing.Point(114, 5)
        Me.AreaLabelX.Name = "AreaLabelX"
        Me.AreaLabelX.Size = New System.Drawing.Size(29, 15)
        Me.AreaLabelX.TabIndex = 13
        Me.AreaLabelX.Text = "Area:"
        Me.AreaLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TiltLabelX
        '
        Me.TiltLabelX.AutoSize = True
        '
        '
        '
        Me.TiltLabelX.BackgroundStyle.Class = ""
        Me.TiltLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TiltLabelX.Location = New System.Drawing.Point(123, 5)
        Me.TiltLabelX.Name = "TiltLabelX"
        Me.TiltLabelX.Size = New System.Drawing.Size(20, 15)
        Me.TiltLabelX.TabIndex = 14
        Me.TiltLabelX.Text = "Tilt:"
        Me.TiltLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ExposureLabelX
        '
        Me.ExposureLabelX.AutoSize = True
        '
        '
        '
        Me.ExposureLabelX.BackgroundStyle.Class = ""
        Me.ExposureLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ExposureLabelX.Location = New System.Drawing.Point(396, 5)
        Me.ExposureLabelX.Name = "ExposureLabelX"
        Me.ExposureLabelX.Size = New System.Drawing.Size(52, 15)
        Me.ExposureLabelX.TabIndex = 15
        Me.ExposureLabelX.Text = "Exposure:"
        Me.ExposureLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'InternalShadingLabelX
        '
        Me.InternalShadingLabelX.AutoSize = True
        '
        '
        '
        Me.InternalShadingLabelX.BackgroundStyle.Class = ""
        Me.InternalShadingLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InternalShadingLabelX.Location = New System.Drawing.Point(57, 5)
        Me.InternalShadingLabelX.Name = "InternalShadingLabelX"
        Me.InternalShadingLabelX.Size = New System.Drawing.Size(86, 15)
        Me.InternalShadingLabelX.TabIndex = 16
        Me.InternalShadingLabelX.Text = "Internal Shading:"
        Me.InternalShadingLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TiltUnitsLabelX
        '
        Me.TiltUnitsLabelX.AutoSize = True
        '
        '
        '
        Me.TiltUnitsLabelX.BackgroundStyle.Class = ""
        Me.TiltUnitsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TiltUnitsLabelX.Location = New System.Drawing.Point(258, 5)
        Me.TiltUnitsLabelX.Name = "TiltUnitsLabelX"
        Me.TiltUnitsLabelX.Size = New System.Drawing.Size(24, 15)
        Me.TiltUnitsLabelX.TabIndex = 0
        Me.TiltUnitsLabelX.Text = "deg."
        '
        'TiltTextBoxX
        '
        '
        '
        '
        Me.TiltTextBoxX.Border.Class = "TextBoxBorder"
        Me.TiltTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TiltTextBoxX.Location = New System.Drawing.Point(147, 2)
        Me.TiltTextBoxX.Name = "TiltTextBoxX"
        Me.TiltTextBoxX.Size = New System.Drawing.Size(105, 20)
        Me.TiltTextBoxX.TabIndex = 5
        '
        'ExposureComboBoxEx
        '
        Me.ExposureComboBoxEx.DisplayMember = "Text"
        Me.ExposureComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ExposureComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExposureComboBoxEx.FormattingEnabled = True
        Me.ExposureComboBoxEx.ItemHeight = 14
        Me.ExposureComboBoxEx.Location = New System.Drawing.Point(453, 2)
        Me.ExposureComboBoxEx.Name = "ExposureComboBoxEx"
        Me.ExposureComboBoxEx.Size = New System.Drawing.Size(105, 20)
        Me.ExposureComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ExposureComboBoxEx.TabIndex = 6
        '
        'InternalShadingComboBoxEx
        '
        Me.InternalShadingComboBoxEx.DisplayMember = "Text"
        Me.InternalShadingComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.InternalShadingComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InternalShadingComboBoxEx.FormattingEnabled = True
        Me.InternalShadingComboBoxEx.ItemHeight = 14
        Me.InternalShadingComboBoxEx.Location = New System.Drawing.Point(147, 2)
        Me.InternalShadingComboBoxEx.Name = "InternalShadingComboBoxEx"
        Me.InternalShadingComboBoxEx.Size = New System.Drawing.Size(105, 20)
        Me.InternalShadingComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.InternalShadingComboBoxEx.TabIndex = 7
        '
        'InternalShadingCoverageLabelX
        '
        Me.InternalShadingCoverageLabelX.AutoSize = True
        '
        '
        '
        Me.InternalShadingCoverageLabelX.BackgroundStyle.Class = ""
        Me.InternalShadingCoverageLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InternalShadingCoverageLabelX.Location = New System.Drawing.Point(312, 5)
        Me.InternalShadingCoverageLabelX.Name = "InternalShadingCoverageLabelX"
        Me.InternalShadingCoverageLabelX.Size = New System.Drawing.Size(136, 15)
        Me.InternalShadingCoverageLabelX.TabIndex = 17
        Me.InternalShadingCoverageLabelX.Text = "Internal Shading Coverage:"
        Me.InternalShadingCoverageLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SkylightNameLabelX
        '
        Me.SkylightNameLabelX.AutoSize = True
        '
        '
        '
        Me.SkylightNameLabelX.BackgroundStyle.Class = ""
        Me.SkylightNameLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SkylightNameLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SkylightNameLabelX.Location = New System.Drawing.Point(4, 3)
        Me.SkylightNameLabelX.Name = "SkylightNameLabelX"
        Me.SkylightNameLabelX.Size = New System.Drawing.Size(49, 18)
        Me.SkylightNameLabelX.TabIndex = 9
        Me.SkylightNameLabelX.Text = "Skylight"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.NamePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.ConstructionPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.LengthPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.WidthPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.AreaPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.TiltExposurePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.InternalShadingPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(574, 200)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'NamePanel
        '
        Me.NamePanel.Controls.Add(Me.RemoveButton)
        Me.NamePanel.Controls.Add(Me.SkylightNameLabelX)
        Me.NamePanel.Location = New System.Drawing.Point(3, 1)
        Me.NamePanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.NamePanel.Name = "NamePanel"
        Me.NamePanel.Size = New System.Drawing.Size(568, 24)
        Me.NamePanel.TabIndex = 1
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(503, 4)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(62, 20)
        Me.RemoveButton.TabIndex = 0
        Me.RemoveButton.Text = "Remove"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'ConstructionPanel
        '
        Me.ConstructionPanel.Controls.Add(Me.ConstructionLabelX)
        Me.ConstructionPanel.Controls.Add(Me.SkylightConstructionInputTextBox)
        Me.ConstructionPanel.Location = New System.Drawing.Point(3, 27)
        Me.ConstructionPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ConstructionPanel.Name = "ConstructionPanel"
        Me.ConstructionPanel.Size = New System.Drawing.Size(568, 24)
        Me.ConstructionPanel.TabIndex = 1
        '
        'LengthPanel
        '
        Me.LengthPanel.Controls.Add(Me.LengthLabelX)
        Me.LengthPanel.Controls.Add(Me.LengthMeasureInputTextBox)
        Me.LengthPanel.Location = New System.Drawing.Point(3, 53)
        Me.LengthPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.LengthPanel.Name = "LengthPanel"
        Me.LengthPanel.Size = New System.Drawing.Size(568, 24)
        Me.LengthPanel.TabIndex = 1
        '
        'WidthPanel
        '
        Me.WidthPanel.Controls.Add(Me.WidthLabelX)
        Me.WidthPanel.Controls.Add(Me.WidthMeasureInputTextBox)
        Me.WidthPanel.Location = New System.Drawing.Point(3, 79)
        Me.WidthPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.WidthPanel.Name = "WidthPanel"
        Me.WidthPanel.Size = New System.Drawing.Size(568, 24)
        Me.WidthPanel.TabIndex = 1
        '
        'AreaPanel
        '
        Me.AreaPanel.Controls.Add(Me.AreaLabelX)
        Me.AreaPanel.Controls.Add(Me.AreaMeasureLabel)
        Me.AreaPanel.Location = New System.Drawing.Point(3, 105)
        Me.AreaPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.AreaPanel.Name = "AreaPanel"
        Me.AreaPanel.Size = New System.Drawing.Size(568, 24)
        Me.AreaPanel.TabIndex = 1
        '
        'TiltExposurePanel
        '
        Me.TiltExposurePanel.Controls.Add(Me.TiltUnitsLabelX)
        Me.TiltExposurePanel.Controls.Add(Me.TiltLabelX)
        Me.TiltExposurePanel.Controls.Add(Me.TiltTextBoxX)
        Me.TiltExposurePanel.Controls.Add(Me.ExposureLabelX)
        Me.TiltExposurePanel.Controls.Add(Me.ExposureComboBoxEx)
        Me.TiltExposurePanel.Location = New System.Drawing.Point(3, 131)
        Me.TiltExposurePanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.TiltExposurePanel.Name = "TiltExposurePanel"
        Me.TiltExposurePanel.Size = New System.Drawing.Size(568, 24)
        Me.TiltExposurePanel.TabIndex = 1
        '
        'InternalShadingPanel
        '
        Me.InternalShadingPanel.Controls.Add(Me.InternalShadingLabelX)
        Me.InternalShadingPanel.Controls.Add(Me.InternalShadingComboBoxEx)
        Me.InternalShadingPanel.Controls.Add(Me.InternalShadingCoverageLabelX)
        Me.InternalShadingPanel.Controls.Add(Me.InternalCoverageComboBoxEx)
        Me.InternalShadingPanel.Location = New System.Drawing.Point(3, 157)
        Me.InternalShadingPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.InternalShadingPanel.Name = "InternalShadingPanel"
        Me.InternalShadingPanel.Size = New System.Drawing.Size(568, 24)
        Me.InternalShadingPanel.TabIndex = 1
        '
        'InternalCoverageComboBoxEx
        '
        Me.InternalCoverageComboBoxEx.DisplayMember = "Text"
        Me.InternalCoverageComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.InternalCoverageComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InternalCoverageComboBoxEx.FormattingEnabled = True
        Me.InternalCoverageComboBoxEx.ItemHeight = 14
        Me.InternalCoverageComboBoxEx.Location = New System.Drawing.Point(453, 2)
        Me.InternalCoverageComboBoxEx.Name = "InternalCoverageComboBoxEx"
        Me.InternalCoverageComboBoxEx.Size = New System.Drawing.Size(105, 20)
        Me.InternalCoverageComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.InternalCoverageComboBoxEx.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LineLabelX)
        Me.Panel1.Location = New System.Drawing.Point(3, 183)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(568, 16)
        Me.Panel1.TabIndex = 0
        '
        'LineLabelX
        '
        '
        '
        '
        Me.LineLabelX.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.LineLabelX.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.LineLabelX.BackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.LineLabelX.BackgroundStyle.BorderTopWidth = 1
        Me.LineLabelX.BackgroundStyle.Class = ""
        Me.LineLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LineLabelX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LineLabelX.Location = New System.Drawing.Point(0, 0)
        Me.LineLabelX.Name = "LineLabelX"
        Me.LineLabelX.Size = New System.Drawing.Size(568, 16)
        Me.LineLabelX.TabIndex = 2
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'MJSkylightPropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "MJSkylightPropertiesControl"
        Me.Size = New System.Drawing.Size(577, 203)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.NamePanel.ResumeLayout(False)
        Me.NamePanel.PerformLayout()
        Me.ConstructionPanel.ResumeLayout(False)
        Me.ConstructionPanel.PerformLayout()
        Me.LengthPanel.ResumeLayout(False)
        Me.LengthPanel.PerformLayout()
        Me.WidthPanel.ResumeLayout(False)
        Me.WidthPanel.PerformLayout()
        Me.AreaPanel.ResumeLayout(False)
        Me.AreaPanel.PerformLayout()
        Me.TiltExposurePanel.ResumeLayout(False)
        Me.TiltExposurePanel.PerformLayout()
        Me.InternalShadingPanel.ResumeLayout(False)
        Me.InternalShadingPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ConstructionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LengthLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents WidthLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SkylightConstructionInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents LengthMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents WidthMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents AreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents AreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TiltLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ExposureLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents InternalShadingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TiltUnitsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TiltTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ExposureComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents InternalShadingComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents InternalShadingCoverageLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SkylightNameLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents NamePanel As System.Windows.Forms.Panel
    Friend WithEvents ConstructionPanel As System.Windows.Forms.Panel
    Friend WithEvents LengthPanel As System.Windows.Forms.Panel
    Friend WithEvents WidthPanel As System.Windows.Forms.Panel
    Friend WithEvents AreaPanel As System.Windows.Forms.Panel
    Friend WithEvents TiltExposurePanel As System.Windows.Forms.Panel
    Friend WithEvents InternalShadingPanel As System.Windows.Forms.Panel
    Friend WithEvents InternalCoverageComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LineLabelX As DevComponents.DotNetBar.LabelX
End Class
End Namespace
