<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJDoorPropertyControl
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.InsectCoverageCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.InsectCoverageLabel = New DevComponents.DotNetBar.LabelX()
        Me.InsectScreenCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.InternalShadingCoverageCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.InternalShadingCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.InternalShadingCoverageLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ExternalShadingCoverageCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ExternalShadeFactor = New DevComponents.Editors.DoubleInput()
        Me.ExternalShadingCoverageLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ForegroundCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.HeightAboveInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.OverhangInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.lblRVal = New DevComponents.DotNetBar.LabelX()
        Me.HeightTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.DoorConstructionInputBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.lblWidth = New DevComponents.DotNetBar.LabelX()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.WidthTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LoadPanel = New System.Windows.Forms.Panel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.HeatLossLabel = New Belderio.UI.MeasureLabel()
        Me.PeakLoadLabel = New Belderio.UI.MeasureLabel()
        Me.CoolingLoadLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.MicroChart1 = New DevComponents.DotNetBar.MicroChart()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.MeasureLabel3 = New Belderio.UI.MeasureLabel()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.WindowTab = New System.Windows.Forms.TabPage()
        Me.ShadingPanel = New System.Windows.Forms.Panel()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.ExternalShadeFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.LoadPanel.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.WindowTab.SuspendLayout()
        Me.ShadingPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.InsectCoverageCombo)
        Me.Panel2.Controls.Add(Me.InsectCoverageLabel)
        Me.Panel2.Controls.Add(Me.InsectScreenCombo)
        Me.Panel2.Controls.Add(Me.LabelX2)
        Me.Panel2.Location = New System.Drawing.Point(16, 31)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(532, 31)
        Me.Panel2.TabIndex = 5
        '
        'InsectCoverageCombo
        '
        Me.InsectCoverageCombo.DisplayMember = "Text"
        Me.InsectCoverageCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.InsectCoverageCombo.FormattingEnabled = True
        Me.InsectCoverageCombo.ItemHeight = 14
        Me.InsectCoverageCombo.Location = New System.Drawing.Point(383, 7)
        Me.InsectCoverageCombo.Name = "InsectCoverageCombo"
        Me.InsectCoverageCombo.Size = New System.Drawing.Size(54, 20)
        Me.InsectCoverageCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.InsectCoverageCombo.TabIndex = 55
        '
        'InsectCoverageLabel
        '
        '
        '
        '
        Me.InsectCoverageLabel.BackgroundStyle.Class = ""
        Me.InsectCoverageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InsectCoverageLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.InsectCoverageLabel.Location = New System.Drawing.Point(319, 5)
        Me.InsectCoverageLabel.Name = "InsectCoverageLabel"
        Me.InsectCoverageLabel.Size = New System.Drawing.Size(58, 23)
        Me.InsectCoverageLabel.TabIndex = 0
        Me.InsectCoverageLabel.Text = "Coverage:"
        '
        'InsectScreenCombo
        '
        Me.InsectScreenCombo.DisplayMember = "Text"
        Me.InsectScreenCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.InsectScreenCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InsectScreenCombo.FormattingEnabled = True
        Me.InsectScreenCombo.ItemHeight = 14
        Me.InsectScreenCombo.Location = New System.Drawing.Point(103, 7)
        Me.InsectScreenCombo.Name = "InsectScreenCombo"
        Me.InsectScreenCombo.Size = New System.Drawing.Size(158, 20)
        Me.InsectScreenCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.InsectScreenCombo.TabIndex = 54
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelX2.Location = New System.Drawing.Point(4, 4)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(93, 23)
        Me.LabelX2.TabIndex = 0
        Me.LabelX2.Text = "Insect Screen:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.InternalShadingCoverageCombo)
        Me.Panel3.Controls.Add(Me.InternalShadingCombo)
        Me.Panel3.Controls.Add(Me.InternalShadingCoverageLabel)
        Me.Panel3.Controls.Add(Me.LabelX5)
        Me.Panel3.Location = New System.Drawing.Point(16, 61)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(532, 31)
        Me.Panel3.TabIndex = 6
        '
        'InternalShadingCoverageCombo
        '
        Me.InternalShadingCoverageCombo.DisplayMember = "Text"
        Me.InternalShadingCoverageCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.InternalShadingCoverageCombo.FormattingEnabled = True
        Me.InternalShadingCoverageCombo.ItemHeight = 14
        Me.InternalShadingCoverageCombo.Location = New System.Drawing.Point(383, 7)
        Me.InternalShadingCoverageCombo.Name = "InternalShadingCoverageCombo"
        Me.InternalShadingCoverageCombo.Size = New System.Drawing.Size(54, 20)
        Me.InternalShadingCoverageCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.InternalShadingCoverageCombo.TabIndex = 57
        '
        'InternalShadingCombo
        '
        Me.InternalShadingCombo.DisplayMember = "Text"
        Me.InternalShadingCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.InternalShadingCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InternalShadingCombo.FormattingEnabled = True
        Me.InternalShadingCombo.ItemHeight = 14
        Me.InternalShadingCombo.Location = New System.Drawing.Point(103, 7)
        Me.InternalShadingCombo.Name = "InternalShadingCombo"
        Me.InternalShadingCombo.Size = New System.Drawing.Size(158, 20)
        Me.InternalShadingCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.InternalShadingCombo.TabIndex = 56
        '
        'InternalShadingCoverageLabel
        '
        '
        '
        '
        Me.InternalShadingCoverageLabel.BackgroundStyle.Class = ""
        Me.InternalShadingCoverageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InternalShadingCoverageLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.InternalShadingCoverageLabel.Location = New System.Drawing.Point(319, 4)
        Me.InternalShadingCoverageLabel.Name = "InternalShadingCoverageLabel"
        Me.InternalShadingCoverageLabel.Size = New System.Drawing.Size(58, 23)
        Me.InternalShadingCoverageLabel.TabIndex = 0
        Me.InternalShadingCoverageLabel.Text = "Coverage:"
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelX5.Location = New System.Drawing.Point(4, 4)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(93, 23)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.Text = "Internal Shading:"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.ExternalShadingCoverageCombo)
        Me.Panel4.Controls.Add(Me.ExternalShadeFactor)
        Me.Panel4.Controls.Add(Me.ExternalShadingCoverageLabel)
        Me.Panel4.Controls.Add(Me.LabelX7)
        Me.Panel4.Location = New System.Drawing.Point(16, 91)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(532, 31)
        Me.Panel4.TabIndex = 7
        '
        'ExternalShadingCoverageCombo
        '
        Me.ExternalShadingCoverageCombo.DisplayMember = "Text"
        Me.ExternalShadingCoverageCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ExternalShadingCoverageCombo.FormattingEnabled = True
        Me.ExternalShadingCoverageCombo.ItemHeight = 14
        Me.ExternalShadingCoverageCombo.Location = New System.Drawing.Point(383, 7)
        Me.ExternalShadingCoverageCombo.Name = "ExternalShadingCoverageCombo"
        Me.ExternalShadingCoverageCombo.Size = New System.Drawing.Size(54, 20)
        Me.ExternalShadingCoverageCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ExternalShadingCoverageCombo.TabIndex = 59
        '
        'ExternalShadeFactor
        '
        '
        '
        '
        Me.ExternalShadeFactor.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ExternalShadeFactor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ExternalShadeFactor.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ExternalShadeFactor.Increment = 1.0R
        Me.ExternalShadeFactor.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Left
        Me.ExternalShadeFactor.Location = New System.Drawing.Point(104, 6)
        Me.ExternalShadeFactor.MaxValue = 1.0R
        Me.ExternalShadeFactor.MinValue = 0.1R
        Me.ExternalShadeFactor.Name = "ExternalShadeFactor"
        Me.ExternalShadeFactor.Size = New System.Drawing.Size(157, 20)
        Me.ExternalShadeFactor.TabIndex = 58
        Me.ExternalShadeFactor.Value = 1.0R
        '
        'ExternalShadingCoverageLabel
        '
        '
        '
        '
        Me.ExternalShadingCoverageLabel.BackgroundStyle.Class = ""
        Me.ExternalShadingCoverageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ExternalShadingCoverageLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ExternalShadingCoverageLabel.Location = New System.Drawing.Point(319, 4)
        Me.ExternalShadingCoverageLabel.Name = "ExternalShadingCoverageLabel"
        Me.ExternalShadingCoverageLabel.Size = New System.Drawing.Size(58, 23)
        Me.ExternalShadingCoverageLabel.TabIndex = 0
        Me.ExternalShadingCoverageLabel.Text = "Coverage:"
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.Class = ""
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelX7.Location = New System.Drawing.Point(4, 4)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(93, 23)
        Me.LabelX7.TabIndex = 0
        Me.LabelX7.Text = "External Shading:"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.ForegroundCombo)
        Me.Panel5.Controls.Add(Me.LabelX9)
        Me.Panel5.Location = New System.Drawing.Point(16, 151)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(532, 31)
        Me.Panel5.TabIndex = 9
        '
        'ForegroundCombo
        '
        Me.ForegroundCombo.DisplayMember = "Text"
        Me.ForegroundCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ForegroundCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ForegroundCombo.FormattingEnabled = True
        Me.ForegroundCombo.ItemHeight = 14
        Me.ForegroundCombo.Location = New System.Drawing.Point(103, 7)
        Me.ForegroundCombo.Name = "ForegroundCombo"
        Me.ForegroundCombo.Size = New System.Drawing.Size(158, 20)
        Me.ForegroundCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ForegroundCombo.TabIndex = 62
        '
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.Class = ""
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelX9.Location = New System.Drawing.Point(4, 4)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(93, 23)
        Me.LabelX9.TabIndex = 0
        Me.LabelX9.Text = "Foreground:"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.LabelX15)
        Me.Panel6.Controls.Add(Me.LabelX8)
        Me.Panel6.Controls.Add(Me.HeightAboveInputBox)
        Me.Panel6.Controls.Add(Me.OverhangInputBox)
        Me.Panel6.Location = New System.Drawing.Point(16, 121)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(532, 31)
        Me.Panel6.TabIndex = 8
        '
        'LabelX15
        '
        '
        '
        '
        Me.LabelX15.BackgroundStyle.Class = ""
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelX15.Location = New System.Drawing.Point(254, 4)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Size = New System.Drawing.Size(121, 23)
        Me.LabelX15.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX15.TabIndex = 0
        Me.LabelX15.Text = "Distance To Overhang:"
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.Class = ""
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelX8.Location = New System.Drawing.Point(4, 4)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(93, 23)
        Me.LabelX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX8.TabIndex = 0
        Me.LabelX8.Text = "Overhang:"
        '
        'HeightAboveInputBox
        '
        Me.HeightAboveInputBox.AdditionalText = Nothing
        Me.HeightAboveInputBox.AllowEmpty = True
        Me.HeightAboveInputBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.HeightAboveInputBox.AutoSize = True
        Me.HeightAboveInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeightAboveInputBox.Location = New System.Drawing.Point(383, 5)
        Me.HeightAboveInputBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.HeightAboveInputBox.Name = "HeightAboveInputBox"
        Me.HeightAboveInputBox.ShowButton = False
        Me.HeightAboveInputBox.ShowUnits = True
        Me.HeightAboveInputBox.Size = New System.Drawing.Size(126, 22)
        Me.HeightAboveInputBox.TabIndex = 61
        Me.HeightAboveInputBox.Template = Nothing
        Me.HeightAboveInputBox.TextBoxWidth = 85
        Me.HeightAboveInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeightAboveInputBox.WatermarkEnabled = True
        Me.HeightAboveInputBox.WatermarkFont = Nothing
        Me.HeightAboveInputBox.WaterMarkText = ""
        '
        'OverhangInputBox
        '
        Me.OverhangInputBox.AdditionalText = Nothing
        Me.OverhangInputBox.AllowEmpty = True
        Me.OverhangInputBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.OverhangInputBox.AutoSize = True
        Me.OverhangInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OverhangInputBox.Location = New System.Drawing.Point(104, 5)
        Me.OverhangInputBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.OverhangInputBox.Name = "OverhangInputBox"
        Me.OverhangInputBox.ShowButton = False
        Me.OverhangInputBox.ShowUnits = True
        Me.OverhangInputBox.Size = New System.Drawing.Size(126, 22)
        Me.OverhangInputBox.TabIndex = 60
        Me.OverhangInputBox.Template = Nothing
        Me.OverhangInputBox.TextBoxWidth = 85
        Me.OverhangInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.OverhangInputBox.WatermarkEnabled = True
        Me.OverhangInputBox.WatermarkFont = Nothing
        Me.OverhangInputBox.WaterMarkText = ""
        '
        'lblRVal
        '
        Me.lblRVal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblRVal.AutoSize = True
        '
        '
        '
        Me.lblRVal.BackgroundStyle.Class = ""
        Me.lblRVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblRVal.Location = New System.Drawing.Point(4, 8)
        Me.lblRVal.Name = "lblRVal"
        Me.lblRVal.Size = New System.Drawing.Size(67, 15)
        Me.lblRVal.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.lblRVal.TabIndex = 0
        Me.lblRVal.Text = "Construction:"
        Me.lblRVal.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'HeightTextBox
        '
        Me.HeightTextBox.AdditionalText = Nothing
        Me.HeightTextBox.AllowEmpty = True
        Me.HeightTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.HeightTextBox.AutoSize = True
        Me.HeightTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeightTextBox.Location = New System.Drawing.Point(103, 6)
        Me.HeightTextBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.HeightTextBox.Name = "HeightTextBox"
        Me.HeightTextBox.ShowButton = False
        Me.HeightTextBox.ShowUnits = True
        Me.HeightTextBox.Size = New System.Drawing.Size(126, 22)
        Me.HeightTextBox.TabIndex = 53
        Me.HeightTextBox.Template = Nothing
        Me.HeightTextBox.TextBoxWidth = 85
        Me.HeightTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeightTextBox.WatermarkEnabled = True
        Me.HeightTextBox.WatermarkFont = Nothing
        Me.HeightTextBox.WaterMarkText = ""
        '
        'DoorConstructionInputBox
        '
        Me.DoorConstructionInputBox.AdditionalText = Nothing
        Me.DoorConstructionInputBox.AllowEmpty = True
        Me.DoorConstructionInputBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DoorConstructionInputBox.AutoSize = True
        Me.DoorConstructionInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DoorConstructionInputBox.Location = New System.Drawing.Point(103, 6)
        Me.DoorConstructionInputBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.DoorConstructionInputBox.Name = "DoorConstructionInputBox"
        Me.DoorConstructionInputBox.Selected = Nothing
        Me.DoorConstructionInputBox.ShowButton = False
        Me.DoorConstructionInputBox.ShowUnits = True
        Me.DoorConstructionInputBox.Size = New System.Drawing.Size(391, 22)
        Me.DoorConstructionInputBox.TabIndex = 51
        Me.DoorConstructionInputBox.Template = Nothing
        Me.DoorConstructionInputBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.DoorConstructionInputBox.TextBoxReadonly = False
        Me.DoorConstructionInputBox.TextBoxWidth = 350
        Me.DoorConstructionInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.DoorConstructionInputBox.WatermarkEnabled = True
        Me.DoorConstructionInputBox.WatermarkFont = Nothing
        Me.DoorConstructionInputBox.WaterMarkText = ""
        '
        'lblWidth
        '
        Me.lblWidth.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblWidth.AutoSize = True
        '
        '
        '
        Me.lblWidth.BackgroundStyle.Class = ""
        Me.lblWidth.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblWidth.Location = New System.Drawing.Point(4, 8)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(37, 15)
        Me.lblWidth.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.lblWidth.TabIndex = 0
        Me.lblWidth.Text = "Height:"
        Me.lblWidth.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.Controls.Add(Me.lblWidth)
        Me.Panel7.Controls.Add(Me.HeightTextBox)
        Me.Panel7.Location = New System.Drawing.Point(22, 95)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(532, 31)
        Me.Panel7.TabIndex = 3
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.Controls.Add(Me.DoorConstructionInputBox)
        Me.Panel8.Controls.Add(Me.lblRVal)
        Me.Panel8.Location = New System.Drawing.Point(22, 35)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(532, 31)
        Me.Panel8.TabIndex = 1
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.Controls.Add(Me.LabelX10)
        Me.Panel9.Controls.Add(Me.WidthTextBox)
        Me.Panel9.Location = New System.Drawing.Point(22, 65)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(532, 31)
        Me.Panel9.TabIndex = 2
        '
        'LabelX10
        '
        Me.LabelX10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX10.AutoSize = True
        '
        '
        '
        Me.LabelX10.BackgroundStyle.Class = ""
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Location = New System.Drawing.Point(4, 6)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(34, 15)
        Me.LabelX10.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.LabelX10.TabIndex = 0
        Me.LabelX10.Text = "Width:"
        Me.LabelX10.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'WidthTextBox
        '
        Me.WidthTextBox.AdditionalText = Nothing
        Me.WidthTextBox.AllowEmpty = True
        Me.WidthTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.WidthTextBox.AutoSize = True
        Me.WidthTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WidthTextBox.Location = New System.Drawing.Point(103, 6)
        Me.WidthTextBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.WidthTextBox.Name = "WidthTextBox"
        Me.WidthTextBox.ShowButton = False
        Me.WidthTextBox.ShowUnits = True
        Me.WidthTextBox.Size = New System.Drawing.Size(126, 22)
        Me.WidthTextBox.TabIndex = 52
        Me.WidthTextBox.Template = Nothing
        Me.WidthTextBox.TextBoxWidth = 85
        Me.WidthTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WidthTextBox.WatermarkEnabled = True
        Me.WidthTextBox.WatermarkFont = Nothing
        Me.WidthTextBox.WaterMarkText = ""
        '
        'LoadPanel
        '
        Me.LoadPanel.BackColor = System.Drawing.Color.White
        Me.LoadPanel.Controls.Add(Me.LabelX1)
        Me.LoadPanel.Controls.Add(Me.LabelX18)
        Me.LoadPanel.Controls.Add(Me.HeatLossLabel)
        Me.LoadPanel.Controls.Add(Me.PeakLoadLabel)
        Me.LoadPanel.Controls.Add(Me.CoolingLoadLabel)
        Me.LoadPanel.Controls.Add(Me.LabelX19)
        Me.LoadPanel.Controls.Add(Me.LabelX13)
        Me.LoadPanel.Controls.Add(Me.LabelX12)
        Me.LoadPanel.Controls.Add(Me.MicroChart1)
        Me.LoadPanel.Location = New System.Drawing.Point(6, 325)
        Me.LoadPanel.Name = "LoadPanel"
        Me.LoadPanel.Size = New System.Drawing.Size(532, 122)
        Me.LoadPanel.TabIndex = 0
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(415, 96)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(75, 23)
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Glazing Only"
        '
        'LabelX18
        '
        '
        '
        '
        Me.LabelX18.BackgroundStyle.Class = ""
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX18.Location = New System.Drawing.Point(0, 3)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(125, 23)
        Me.LabelX18.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.LabelX18.TabIndex = 0
        Me.LabelX18.Text = "Load"
        '
        'HeatLossLabel
        '
        Me.HeatLossLabel.AutoSize = True
        Me.HeatLossLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatLossLabel.Location = New System.Drawing.Point(50, 28)
        Me.HeatLossLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeatLossLabel.Name = "HeatLossLabel"
        Me.HeatLossLabel.Size = New System.Drawing.Size(125, 23)
        Me.HeatLossLabel.TabIndex = 100
        '
        'PeakLoadLabel
        '
        Me.PeakLoadLabel.AutoSize = True
        Me.PeakLoadLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PeakLoadLabel.Location = New System.Drawing.Point(232, 54)
        Me.PeakLoadLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.PeakLoadLabel.Name = "PeakLoadLabel"
        Me.PeakLoadLabel.Size = New System.Drawing.Size(121, 23)
        Me.PeakLoadLabel.TabIndex = 100
        '
        'CoolingLoadLabel
        '
        Me.CoolingLoadLabel.AutoSize = True
        Me.CoolingLoadLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingLoadLabel.Location = New System.Drawing.Point(232, 28)
        Me.CoolingLoadLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CoolingLoadLabel.Name = "CoolingLoadLabel"
        Me.CoolingLoadLabel.Size = New System.Drawing.Size(121, 23)
        Me.CoolingLoadLabel.TabIndex = 100
        '
        'LabelX19
        '
        '
        '
        '
        Me.LabelX19.BackgroundStyle.Class = ""
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Location = New System.Drawing.Point(179, 54)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(51, 23)
        Me.LabelX19.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.LabelX19.TabIndex = 0
        Me.LabelX19.Text = "Peak:"
        '
        'LabelX13
        '
        '
        '
        '
        Me.LabelX13.BackgroundStyle.Class = ""
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Location = New System.Drawing.Point(178, 28)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(51, 23)
        Me.LabelX13.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.LabelX13.TabIndex = 0
        Me.LabelX13.Text = "Cooling:"
        '
        'LabelX12
        '
        '
        '
        '
        Me.LabelX12.BackgroundStyle.Class = ""
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Location = New System.Drawing.Point(4, 29)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(65, 23)
        Me.LabelX12.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.LabelX12.TabIndex = 0
        Me.LabelX12.Text = "Heating:"
        '
        'MicroChart1
        '
        '
        '
        '
        Me.MicroChart1.BackgroundStyle.Class = ""
        Me.MicroChart1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MicroChart1.LineChartStyle.ControlLine1Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MicroChart1.LineChartStyle.ControlLine1EndValue = 100.0R
        Me.MicroChart1.LineChartStyle.ControlLine1StartValue = 1.0R
        Me.MicroChart1.LineChartStyle.ControlLine2Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.MicroChart1.LineChartStyle.ControlLine2EndValue = 1.0R
        Me.MicroChart1.LineChartStyle.ControlLine2StartValue = 50.0R
        Me.MicroChart1.LineChartStyle.DrawControlLine1 = True
        Me.MicroChart1.LineChartStyle.DrawControlLine2 = True
        Me.MicroChart1.LineChartStyle.DrawZeroLine = False
        Me.MicroChart1.LineChartStyle.HighPointColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MicroChart1.LineChartStyle.LineColor = System.Drawing.Color.RoyalBlue
        Me.MicroChart1.Location = New System.Drawing.Point(356, 29)
        Me.MicroChart1.Name = "MicroChart1"
        Me.MicroChart1.Size = New System.Drawing.Size(173, 68)
        Me.MicroChart1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.MicroChart1.TabIndex = 100
        Me.MicroChart1.Text = "MicroChart1"
        Me.MicroChart1.TooltipValueFormatString = "###,###0"
        '
        'LabelX14
        '
        '
        '
        '
        Me.LabelX14.BackgroundStyle.Class = ""
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Location = New System.Drawing.Point(598, 272)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(54, 23)
        Me.LabelX14.TabIndex = 2
        Me.LabelX14.Text = "Peak:"
        '
        'MeasureLabel3
        '
        Me.MeasureLabel3.AutoSize = True
        Me.MeasureLabel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabel3.Location = New System.Drawing.Point(611, 305)
        Me.MeasureLabel3.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabel3.Name = "MeasureLabel3"
        Me.MeasureLabel3.Size = New System.Drawing.Size(101, 23)
        Me.MeasureLabel3.TabIndex = 1
        '
        'LabelX16
        '
        '
        '
        '
        Me.LabelX16.BackgroundStyle.Class = ""
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX16.Location = New System.Drawing.Point(6, 6)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(125, 23)
        Me.LabelX16.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.LabelX16.TabIndex = 0
        Me.LabelX16.Text = "Door Type"
        '
        'LabelX17
        '
        '
        '
        '
        Me.LabelX17.BackgroundStyle.Class = ""
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX17.Location = New System.Drawing.Point(0, 2)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(125, 23)
        Me.LabelX17.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.LabelX17.TabIndex = 0
        Me.LabelX17.Text = "Shading"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.WindowTab)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(807, 556)
        Me.TabControl1.TabIndex = 4
        '
        'WindowTab
        '
        Me.WindowTab.Controls.Add(Me.ShadingPanel)
        Me.WindowTab.Controls.Add(Me.LabelX16)
        Me.WindowTab.Controls.Add(Me.Panel7)
        Me.WindowTab.Controls.Add(Me.LoadPanel)
        Me.WindowTab.Controls.Add(Me.Panel9)
        Me.WindowTab.Controls.Add(Me.Panel8)
        Me.WindowTab.Location = New System.Drawing.Point(4, 22)
        Me.WindowTab.Name = "WindowTab"
        Me.WindowTab.Padding = New System.Windows.Forms.Padding(3)
        Me.WindowTab.Size = New System.Drawing.Size(799, 530)
        Me.WindowTab.TabIndex = 0
        Me.WindowTab.Text = "Door"
        Me.WindowTab.UseVisualStyleBackColor = True
        '
        'ShadingPanel
        '
        Me.ShadingPanel.Controls.Add(Me.LabelX17)
        Me.ShadingPanel.Controls.Add(Me.Panel2)
        Me.ShadingPanel.Controls.Add(Me.Panel3)
        Me.ShadingPanel.Controls.Add(Me.Panel6)
        Me.ShadingPanel.Controls.Add(Me.Panel4)
        Me.ShadingPanel.Controls.Add(Me.Panel5)
        Me.ShadingPanel.Location = New System.Drawing.Point(6, 130)
        Me.ShadingPanel.Name = "ShadingPanel"
        Me.ShadingPanel.Size = New System.Drawing.Size(560, 189)
        Me.ShadingPanel.TabIndex = 4
        '
        'MJDoorPropertyControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.LabelX14)
        Me.Controls.Add(Me.MeasureLabel3)
        Me.Name = "MJDoorPropertyControl"
        Me.Size = New System.Drawing.Size(807, 556)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.ExternalShadeFactor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.LoadPanel.ResumeLayout(False)
        Me.LoadPanel.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.WindowTab.ResumeLayout(False)
        Me.ShadingPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents InsectCoverageLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents InsectScreenCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents InternalShadingCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents ForegroundCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblRVal As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeightTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents DoorConstructionInputBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents lblWidth As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents WidthTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LoadPanel As System.Windows.Forms.Panel
    Friend WithEvents HeatLossLabel As Belderio.UI.MeasureLabel
    Friend WithEvents CoolingLoadLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MicroChart1 As DevComponents.DotNetBar.MicroChart
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureLabel3 As Belderio.UI.MeasureLabel
    Friend WithEvents InternalShadingCoverageLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ExternalShadingCoverageLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ExternalShadeFactor As DevComponents.Editors.DoubleInput
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeightAboveInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents OverhangInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents WindowTab As System.Windows.Forms.TabPage
    Friend WithEvents PeakLoadLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents InsectCoverageCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents InternalShadingCoverageCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ExternalShadingCoverageCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ShadingPanel As System.Windows.Forms.Panel


End Class
