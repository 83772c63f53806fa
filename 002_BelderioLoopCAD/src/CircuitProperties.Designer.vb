<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CircuitProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CircuitProperties))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.DisplaySpacing2Combo = New Belderio.UI.MeasureInputComboBox()
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.DisplaySpacing1Combo = New Belderio.UI.MeasureInputComboBox()
        Me.SpacingLabel = New Belderio.UI.MeasureLabel()
        Me.Label7 = New DevComponents.DotNetBar.LabelX()
        Me.AreaCoveredLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LengthInPanelLabel = New Belderio.UI.MeasureLabel()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.Label5 = New DevComponents.DotNetBar.LabelX()
        Me.ZoneCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TubeTypeCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.Label6 = New DevComponents.DotNetBar.LabelX()
        Me.Label8 = New DevComponents.DotNetBar.LabelX()
        Me.Label9 = New DevComponents.DotNetBar.LabelX()
        Me.LengthLabel = New Belderio.UI.MeasureLabel()
        Me.FlowRateLabel = New Belderio.UI.MeasureLabel()
        Me.HeadLossLabel = New Belderio.UI.MeasureLabel()
        Me.SupplyTempLabel = New Belderio.UI.MeasureLabel()
        Me.TempDropLabel = New Belderio.UI.MeasureLabel()
        Me.RadiantOutputLabel = New Belderio.UI.MeasureLabel()
        Me.ManifoldLabel = New DevComponents.DotNetBar.LabelX()
        Me.RoomsServedLabel = New DevComponents.DotNetBar.LabelX()
        Me.CircuitNameTextBox = New DevComponents.Editors.IntegerInput()
        Me.DisplaySpacingCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Spacing1Label = New DevComponents.DotNetBar.LabelX()
        Me.Spacing2Label = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.MaxTempDropLabel = New Belderio.UI.MeasureLabel()
        Me.HeatingHeaderLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingHeaderLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingSupplyTempLabel = New Belderio.UI.MeasureLabel()
        Me.CoolingTempDropLabel = New Belderio.UI.MeasureLabel()
        Me.CoolingMaxTempDropLabel = New Belderio.UI.MeasureLabel()
        Me.CoolingRadiantOutputLabel = New Belderio.UI.MeasureLabel()
        Me.ActuatorCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ColorPickerPanel = New System.Windows.Forms.Panel()
        Me.ColorLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ColorPickerButton1 = New DevComponents.DotNetBar.ColorPickerButton()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.CircuitNameTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColorPickerPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BelderioHelpProvider1.SetHelpNavigator(Me.TabControl1, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.BelderioHelpProvider1.SetShowHelp(Me.TabControl1, True)
        Me.TabControl1.Size = New System.Drawing.Size(567, 503)
        Me.TabControl1.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage1.Controls.Add(Me.ActuatorCheckBox)
        Me.TabPage1.Controls.Add(Me.ColorPickerPanel)
        Me.TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(559, 477)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Circuit"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.DisplaySpacing2Combo, 1, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DisplaySpacing1Combo, 1, 17)
        Me.TableLayoutPanel1.Controls.Add(Me.SpacingLabel, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.AreaCoveredLabel, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LengthInPanelLabel, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.ZoneCombo, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX2, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TubeTypeCombo, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX3, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX6, 0, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX4, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX5, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.LengthLabel, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowRateLabel, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.HeadLossLabel, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.SupplyTempLabel, 1, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.TempDropLabel, 1, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.RadiantOutputLabel, 1, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.ManifoldLabel, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.RoomsServedLabel, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CircuitNameTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DisplaySpacingCheckBox, 0, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.Spacing1Label, 0, 17)
        Me.TableLayoutPanel1.Controls.Add(Me.Spacing2Label, 0, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX8, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.MaxTempDropLabel, 1, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.HeatingHeaderLabelX, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.CoolingHeaderLabelX, 2, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.CoolingSupplyTempLabel, 2, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.CoolingTempDropLabel, 2, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.CoolingMaxTempDropLabel, 2, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.CoolingRadiantOutputLabel, 2, 15)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 10)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 19
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(401, 461)
        Me.TableLayoutPanel1.TabIndex = 22
        '
        'DisplaySpacing2Combo
        '
        Me.DisplaySpacing2Combo.AdditionalText = Nothing
        Me.DisplaySpacing2Combo.AllowEmpty = True
        Me.DisplaySpacing2Combo.AutoSize = True
        Me.DisplaySpacing2Combo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DisplaySpacing2Combo.AutoValidateOnSelectionChanged = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.DisplaySpacing2Combo, 2)
        Me.DisplaySpacing2Combo.Location = New System.Drawing.Point(160, 428)
        Me.DisplaySpacing2Combo.Margin = New System.Windows.Forms.Padding(0)
        Me.DisplaySpacing2Combo.Name = "DisplaySpacing2Combo"
        Me.DisplaySpacing2Combo.Size = New System.Drawing.Size(210, 22)
        Me.DisplaySpacing2Combo.Sorted = False
        Me.DisplaySpacing2Combo.TabIndex = 26
        Me.DisplaySpacing2Combo.TextBoxWidth = 169
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        '
        '
        '
        Me.Label1.BackgroundStyle.Class = ""
        Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label1.Location = New System.Drawing.Point(105, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Number:"
        Me.Label1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DisplaySpacing1Combo
        '
        Me.DisplaySpacing1Combo.AdditionalText = Nothing
        Me.DisplaySpacing1Combo.AllowEmpty = True
        Me.DisplaySpacing1Combo.AutoSize = True
        Me.DisplaySpacing1Combo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DisplaySpacing1Combo.AutoValidateOnSelectionChanged = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.DisplaySpacing1Combo, 2)
        Me.DisplaySpacing1Combo.Location = New System.Drawing.Point(160, 404)
        Me.DisplaySpacing1Combo.Margin = New System.Windows.Forms.Padding(0)
        Me.DisplaySpacing1Combo.Name = "DisplaySpacing1Combo"
        Me.DisplaySpacing1Combo.Size = New System.Drawing.Size(210, 22)
        Me.DisplaySpacing1Combo.Sorted = False
        Me.DisplaySpacing1Combo.TabIndex = 25
        Me.DisplaySpacing1Combo.TextBoxWidth = 169
        '
        'SpacingLabel
        '
        Me.SpacingLabel.AutoSize = True
        Me.SpacingLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SpacingLabel.Location = New System.Drawing.Point(160, 192)
        Me.SpacingLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.SpacingLabel.Name = "SpacingLabel"
        Me.SpacingLabel.Size = New System.Drawing.Size(117, 23)
        Me.SpacingLabel.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        '
        '
        '
        Me.Label7.BackgroundStyle.Class = ""
        Me.Label7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label7.Location = New System.Drawing.Point(103, 27)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 15)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Manifold:"
        Me.Label7.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'AreaCoveredLabel
        '
        Me.AreaCoveredLabel.AutoSize = True
        Me.AreaCoveredLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AreaCoveredLabel.Location = New System.Drawing.Point(160, 168)
        Me.AreaCoveredLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.AreaCoveredLabel.Name = "AreaCoveredLabel"
        Me.AreaCoveredLabel.Size = New System.Drawing.Size(117, 23)
        Me.AreaCoveredLabel.TabIndex = 16
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(72, 51)
        Me.LabelX1.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(78, 15)
        Me.LabelX1.TabIndex = 6
        Me.LabelX1.Text = "Rooms Served:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LengthInPanelLabel
        '
        Me.LengthInPanelLabel.AutoSize = True
        Me.LengthInPanelLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LengthInPanelLabel.Location = New System.Drawing.Point(160, 144)
        Me.LengthInPanelLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.LengthInPanelLabel.Name = "LengthInPanelLabel"
        Me.LengthInPanelLabel.Size = New System.Drawing.Size(117, 23)
        Me.LengthInPanelLabel.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        '
        '
        '
        Me.Label3.BackgroundStyle.Class = ""
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label3.Location = New System.Drawing.Point(92, 75)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Tube Type:"
        Me.Label3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        '
        '
        '
        Me.Label4.BackgroundStyle.Class = ""
        Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label4.Location = New System.Drawing.Point(119, 99)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Zone:"
        Me.Label4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        '
        '
        '
        Me.Label5.BackgroundStyle.Class = ""
        Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label5.Location = New System.Drawing.Point(111, 123)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 15)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Length:"
        Me.Label5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ZoneCombo
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ZoneCombo, 2)
        Me.ZoneCombo.DisplayMember = "Text"
        Me.ZoneCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ZoneCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ZoneCombo.FormattingEnabled = True
        Me.ZoneCombo.Location = New System.Drawing.Point(160, 99)
        Me.ZoneCombo.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.ZoneCombo.Name = "ZoneCombo"
        Me.ZoneCombo.Size = New System.Drawing.Size(212, 21)
        Me.ZoneCombo.TabIndex = 13
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(68, 147)
        Me.LabelX2.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(82, 15)
        Me.LabelX2.TabIndex = 6
        Me.LabelX2.Text = "Length In Panel:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TubeTypeCombo
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.TubeTypeCombo, 2)
        Me.TubeTypeCombo.DisplayMember = "Text"
        Me.TubeTypeCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.TubeTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TubeTypeCombo.FormattingEnabled = True
        Me.TubeTypeCombo.Location = New System.Drawing.Point(160, 75)
        Me.TubeTypeCombo.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.TubeTypeCombo.Name = "TubeTypeCombo"
        Me.TubeTypeCombo.Size = New System.Drawing.Size(212, 21)
        Me.TubeTypeCombo.TabIndex = 1
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(77, 171)
        Me.LabelX3.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(73, 15)
        Me.LabelX3.TabIndex = 6
        Me.LabelX3.Text = "Area Covered:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.AutoSize = True
        '
        '
        '
        Me.LabelX6.BackgroundStyle.Class = ""
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(120, 359)
        Me.LabelX6.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(30, 15)
        Me.LabelX6.TabIndex = 11
        Me.LabelX6.Text = "Load:"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.AutoSize = True
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(61, 195)
        Me.LabelX4.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(89, 15)
        Me.LabelX4.TabIndex = 6
        Me.LabelX4.Text = "Average Spacing:"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(130, 315)
        Me.LabelX5.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(20, 15)
        Me.LabelX5.TabIndex = 11
        Me.LabelX5.Text = "ΔT:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        '
        '
        '
        Me.Label6.BackgroundStyle.Class = ""
        Me.Label6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label6.Location = New System.Drawing.Point(102, 219)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 15)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Flowrate:"
        Me.Label6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        '
        '
        '
        Me.Label8.BackgroundStyle.Class = ""
        Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label8.Location = New System.Drawing.Point(45, 291)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(105, 15)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Supply Temperature:"
        Me.Label8.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        '
        '
        '
        Me.Label9.BackgroundStyle.Class = ""
        Me.Label9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label9.Location = New System.Drawing.Point(92, 243)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 15)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Head Loss:"
        Me.Label9.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LengthLabel
        '
        Me.LengthLabel.AutoSize = True
        Me.LengthLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LengthLabel.Location = New System.Drawing.Point(160, 120)
        Me.LengthLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.LengthLabel.Name = "LengthLabel"
        Me.LengthLabel.Size = New System.Drawing.Size(117, 23)
        Me.LengthLabel.TabIndex = 15
        '
        'FlowRateLabel
        '
        Me.FlowRateLabel.AutoSize = True
        Me.FlowRateLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowRateLabel.Location = New System.Drawing.Point(160, 216)
        Me.FlowRateLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowRateLabel.Name = "FlowRateLabel"
        Me.FlowRateLabel.Size = New System.Drawing.Size(117, 23)
        Me.FlowRateLabel.TabIndex = 17
        '
        'HeadLossLabel
        '
        Me.HeadLossLabel.AutoSize = True
        Me.HeadLossLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeadLossLabel.Location = New System.Drawing.Point(160, 240)
        Me.HeadLossLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeadLossLabel.Name = "HeadLossLabel"
        Me.HeadLossLabel.Size = New System.Drawing.Size(117, 23)
        Me.HeadLossLabel.TabIndex = 17
        '
        'SupplyTempLabel
        '
        Me.SupplyTempLabel.AutoSize = True
        Me.SupplyTempLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SupplyTempLabel.Location = New System.Drawing.Point(160, 288)
        Me.SupplyTempLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.SupplyTempLabel.Name = "SupplyTempLabel"
        Me.SupplyTempLabel.Size = New System.Drawing.Size(117, 23)
        Me.SupplyTempLabel.TabIndex = 17
        '
        'TempDropLabel
        '
        Me.TempDropLabel.AutoSize = True
        Me.TempDropLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TempDropLabel.Location = New System.Drawing.Point(160, 312)
        Me.TempDropLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TempDropLabel.Name = "TempDropLabel"
        Me.TempDropLabel.Size = New System.Drawing.Size(117, 20)
        Me.TempDropLabel.TabIndex = 17
        '
        'RadiantOutputLabel
        '
        Me.RadiantOutputLabel.AutoSize = True
        Me.RadiantOutputLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RadiantOutputLabel.Location = New System.Drawing.Point(160, 356)
        Me.RadiantOutputLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RadiantOutputLabel.Name = "RadiantOutputLabel"
        Me.RadiantOutputLabel.Size = New System.Drawing.Size(117, 23)
        Me.RadiantOutputLabel.TabIndex = 17
        '
        'ManifoldLabel
        '
        Me.ManifoldLabel.AutoSize = True
        '
        '
        '
        Me.ManifoldLabel.BackgroundStyle.Class = ""
        Me.ManifoldLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.ManifoldLabel, 2)
        Me.ManifoldLabel.Location = New System.Drawing.Point(160, 27)
        Me.ManifoldLabel.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.ManifoldLabel.Name = "ManifoldLabel"
        Me.ManifoldLabel.Size = New System.Drawing.Size(43, 15)
        Me.ManifoldLabel.TabIndex = 18
        Me.ManifoldLabel.Text = "LabelX7"
        '
        'RoomsServedLabel
        '
        Me.RoomsServedLabel.AutoSize = True
        '
        '
        '
        Me.RoomsServedLabel.BackgroundStyle.Class = ""
        Me.RoomsServedLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.RoomsServedLabel, 2)
        Me.RoomsServedLabel.Location = New System.Drawing.Point(160, 51)
        Me.RoomsServedLabel.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.RoomsServedLabel.Name = "RoomsServedLabel"
        Me.RoomsServedLabel.Size = New System.Drawing.Size(43, 15)
        Me.RoomsServedLabel.TabIndex = 19
        Me.RoomsServedLabel.Text = "LabelX8"
        '
        'CircuitNameTextBox
        '
        '
        '
        '
        Me.CircuitNameTextBox.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.CircuitNameTextBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.CircuitNameTextBox, 2)
        Me.CircuitNameTextBox.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Left
        Me.CircuitNameTextBox.Location = New System.Drawing.Point(160, 3)
        Me.CircuitNameTextBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.CircuitNameTextBox.MinValue = 1
        Me.CircuitNameTextBox.Name = "CircuitNameTextBox"
        Me.CircuitNameTextBox.Size = New System.Drawing.Size(114, 20)
        Me.CircuitNameTextBox.TabIndex = 20
        Me.CircuitNameTextBox.Value = 1
        '
        'DisplaySpacingCheckBox
        '
        '
        '
        '
        Me.DisplaySpacingCheckBox.BackgroundStyle.Class = ""
        Me.DisplaySpacingCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DisplaySpacingCheckBox.Location = New System.Drawing.Point(3, 383)
        Me.DisplaySpacingCheckBox.Name = "DisplaySpacingCheckBox"
        Me.DisplaySpacingCheckBox.Size = New System.Drawing.Size(114, 18)
        Me.DisplaySpacingCheckBox.TabIndex = 24
        Me.DisplaySpacingCheckBox.Text = "Show Spacing"
        '
        'Spacing1Label
        '
        Me.Spacing1Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Spacing1Label.AutoSize = True
        '
        '
        '
        Me.Spacing1Label.BackgroundStyle.Class = ""
        Me.Spacing1Label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Spacing1Label.Location = New System.Drawing.Point(64, 407)
        Me.Spacing1Label.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Spacing1Label.Name = "Spacing1Label"
        Me.Spacing1Label.Size = New System.Drawing.Size(86, 15)
        Me.Spacing1Label.TabIndex = 11
        Me.Spacing1Label.Text = "Primary Spacing:"
        Me.Spacing1Label.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Spacing2Label
        '
        Me.Spacing2Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Spacing2Label.AutoSize = True
        '
        '
        '
        Me.Spacing2Label.BackgroundStyle.Class = ""
        Me.Spacing2Label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Spacing2Label.Location = New System.Drawing.Point(49, 431)
        Me.Spacing2Label.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Spacing2Label.Name = "Spacing2Label"
        Me.Spacing2Label.Size = New System.Drawing.Size(101, 15)
        Me.Spacing2Label.TabIndex = 11
        Me.Spacing2Label.Text = "Secondary Spacing:"
        Me.Spacing2Label.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX8
        '
        Me.LabelX8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX8.AutoSize = True
        '
        '
        '
        Me.LabelX8.BackgroundStyle.Class = ""
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(107, 339)
        Me.LabelX8.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(43, 15)
        Me.LabelX8.TabIndex = 11
        Me.LabelX8.Text = "Max ΔT:"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'MaxTempDropLabel
        '
        Me.MaxTempDropLabel.AutoSize = True
        Me.MaxTempDropLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MaxTempDropLabel.Location = New System.Drawing.Point(160, 336)
        Me.MaxTempDropLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.MaxTempDropLabel.Name = "MaxTempDropLabel"
        Me.MaxTempDropLabel.Size = New System.Drawing.Size(117, 20)
        Me.MaxTempDropLabel.TabIndex = 17
        '
        'HeatingHeaderLabelX
        '
        '
        '
        '
        Me.HeatingHeaderLabelX.BackgroundStyle.Class = ""
        Me.HeatingHeaderLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingHeaderLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeatingHeaderLabelX.Location = New System.Drawing.Point(160, 267)
        Me.HeatingHeaderLabelX.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.HeatingHeaderLabelX.Name = "HeatingHeaderLabelX"
        Me.HeatingHeaderLabelX.Size = New System.Drawing.Size(75, 18)
        Me.HeatingHeaderLabelX.TabIndex = 27
        Me.HeatingHeaderLabelX.Text = "Heating"
        '
        'CoolingHeaderLabelX
        '
        '
        '
        '
        Me.CoolingHeaderLabelX.BackgroundStyle.Class = ""
        Me.CoolingHeaderLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingHeaderLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolingHeaderLabelX.Location = New System.Drawing.Point(280, 267)
        Me.CoolingHeaderLabelX.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.CoolingHeaderLabelX.Name = "CoolingHeaderLabelX"
        Me.CoolingHeaderLabelX.Size = New System.Drawing.Size(75, 18)
        Me.CoolingHeaderLabelX.TabIndex = 28
        Me.CoolingHeaderLabelX.Text = "Cooling"
        '
        'CoolingSupplyTempLabel
        '
        Me.CoolingSupplyTempLabel.AutoSize = True
        Me.CoolingSupplyTempLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingSupplyTempLabel.Location = New System.Drawing.Point(280, 288)
        Me.CoolingSupplyTempLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CoolingSupplyTempLabel.Name = "CoolingSupplyTempLabel"
        Me.CoolingSupplyTempLabel.Size = New System.Drawing.Size(117, 23)
        Me.CoolingSupplyTempLabel.TabIndex = 17
        '
        'CoolingTempDropLabel
        '
        Me.CoolingTempDropLabel.AutoSize = True
        Me.CoolingTempDropLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingTempDropLabel.Location = New System.Drawing.Point(280, 312)
        Me.CoolingTempDropLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CoolingTempDropLabel.Name = "CoolingTempDropLabel"
        Me.CoolingTempDropLabel.Size = New System.Drawing.Size(117, 20)
        Me.CoolingTempDropLabel.TabIndex = 17
        '
        'CoolingMaxTempDropLabel
        '
        Me.CoolingMaxTempDropLabel.AutoSize = True
        Me.CoolingMaxTempDropLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingMaxTempDropLabel.Location = New System.Drawing.Point(280, 336)
        Me.CoolingMaxTempDropLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CoolingMaxTempDropLabel.Name = "CoolingMaxTempDropLabel"
        Me.CoolingMaxTempDropLabel.Size = New System.Drawing.Size(117, 20)
        Me.CoolingMaxTempDropLabel.TabIndex = 17
        '
        'CoolingRadiantOutputLabel
        '
        Me.CoolingRadiantOutputLabel.AutoSize = True
        Me.CoolingRadiantOutputLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingRadiantOutputLabel.Location = New System.Drawing.Point(280, 356)
        Me.CoolingRadiantOutputLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CoolingRadiantOutputLabel.Name = "CoolingRadiantOutputLabel"
        Me.CoolingRadiantOutputLabel.Size = New System.Drawing.Size(117, 23)
        Me.CoolingRadiantOutputLabel.TabIndex = 17
        '
        'ActuatorCheckBox
        '
        '
        '
        '
        Me.ActuatorCheckBox.BackgroundStyle.Class = ""
        Me.ActuatorCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ActuatorCheckBox.Location = New System.Drawing.Point(428, 133)
        Me.ActuatorCheckBox.Name = "ActuatorCheckBox"
        Me.ActuatorCheckBox.Size = New System.Drawing.Size(96, 23)
        Me.ActuatorCheckBox.TabIndex = 21
        Me.ActuatorCheckBox.Text = "Actuator"
        '
        'ColorPickerPanel
        '
        Me.ColorPickerPanel.Controls.Add(Me.ColorLabelX)
        Me.ColorPickerPanel.Controls.Add(Me.ColorPickerButton1)
        Me.ColorPickerPanel.Location = New System.Drawing.Point(409, 12)
        Me.ColorPickerPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ColorPickerPanel.Name = "ColorPickerPanel"
        Me.ColorPickerPanel.Size = New System.Drawing.Size(134, 23)
        Me.ColorPickerPanel.TabIndex = 27
        '
        'ColorLabelX
        '
        Me.ColorLabelX.AutoSize = True
        '
        '
        '
        Me.ColorLabelX.BackgroundStyle.Class = ""
        Me.ColorLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ColorLabelX.Location = New System.Drawing.Point(16, 3)
        Me.ColorLabelX.Name = "ColorLabelX"
        Me.ColorLabelX.Size = New System.Drawing.Size(32, 15)
        Me.ColorLabelX.TabIndex = 23
        Me.ColorLabelX.Text = "Color:"
        '
        'ColorPickerButton1
        '
        Me.ColorPickerButton1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPickerButton1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ColorPickerButton1.DisplayThemeColors = False
        Me.ColorPickerButton1.Image = CType(resources.GetObject("ColorPickerButton1.Image"), System.Drawing.Image)
        Me.ColorPickerButton1.Location = New System.Drawing.Point(64, 0)
        Me.ColorPickerButton1.Name = "ColorPickerButton1"
        Me.ColorPickerButton1.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 32, 12)
        Me.ColorPickerButton1.Size = New System.Drawing.Size(54, 23)
        Me.ColorPickerButton1.TabIndex = 20
        '
        'CircuitProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "CircuitProperties"
        Me.Size = New System.Drawing.Size(567, 503)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.CircuitNameTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColorPickerPanel.ResumeLayout(False)
        Me.ColorPickerPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ColorLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpacingLabel As Belderio.UI.MeasureLabel
    Friend WithEvents Label7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents AreaCoveredLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LengthInPanelLabel As Belderio.UI.MeasureLabel
    Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ZoneCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubeTypeCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LengthLabel As Belderio.UI.MeasureLabel
    Friend WithEvents FlowRateLabel As Belderio.UI.MeasureLabel
    Friend WithEvents HeadLossLabel As Belderio.UI.MeasureLabel
    Friend WithEvents SupplyTempLabel As Belderio.UI.MeasureLabel
    Friend WithEvents TempDropLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RadiantOutputLabel As Belderio.UI.MeasureLabel
    Friend WithEvents ManifoldLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents RoomsServedLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitNameTextBox As DevComponents.Editors.IntegerInput
    Friend WithEvents ActuatorCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ColorPickerButton1 As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents DisplaySpacing2Combo As Belderio.UI.MeasureInputComboBox
    Friend WithEvents DisplaySpacing1Combo As Belderio.UI.MeasureInputComboBox
    Friend WithEvents DisplaySpacingCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Spacing1Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents Spacing2Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MaxTempDropLabel As Belderio.UI.MeasureLabel
    Friend WithEvents HeatingHeaderLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingHeaderLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingSupplyTempLabel As Belderio.UI.MeasureLabel
    Friend WithEvents CoolingTempDropLabel As Belderio.UI.MeasureLabel
    Friend WithEvents CoolingMaxTempDropLabel As Belderio.UI.MeasureLabel
    Friend WithEvents CoolingRadiantOutputLabel As Belderio.UI.MeasureLabel
    Friend WithEvents ColorPickerPanel As System.Windows.Forms.Panel
End Class
