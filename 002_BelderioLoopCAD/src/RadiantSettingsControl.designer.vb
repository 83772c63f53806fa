<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RadiantSettingsControl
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
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.FluidTypeComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.DefaultManifoldTypeLabel = New DevComponents.DotNetBar.LabelX()
        Me.DefaultManifoldTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MinCircuitFlowLabel = New DevComponents.DotNetBar.LabelX()
        Me.FlowTypeComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.MinCircuitFlowValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.CircuitFlowLimitsPanel = New System.Windows.Forms.Panel()
        Me.WaterTempControlPanel = New System.Windows.Forms.Panel()
        Me.MaxWaterTempLabel = New DevComponents.DotNetBar.LabelX()
        Me.NumTempsLabel = New DevComponents.DotNetBar.LabelX()
        Me.NumTempsInput = New DevComponents.Editors.IntegerInput()
        Me.WaterTempControlLabel = New DevComponents.DotNetBar.LabelX()
        Me.TempControlTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ResetSuspendedPanelsLink = New DevComponents.DotNetBar.LabelX()
        Me.ResetSlabPanelsLink = New DevComponents.DotNetBar.LabelX()
        Me.ManifoldsResetLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MaxWaterTemperatureInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.MaxSurfaceTempInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.MinCircuitFlowInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.BelowGradePanelSettingsControl = New Belderio.LoopCAD.DefaultPanelSettingsControl()
        Me.AboveGradePanelSettingsControl = New Belderio.LoopCAD.DefaultPanelSettingsControl()
        Me.CircuitFlowLimitsPanel.SuspendLayout()
        Me.WaterTempControlPanel.SuspendLayout()
        CType(Me.NumTempsInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.Class = ""
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX11.Location = New System.Drawing.Point(3, 3)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(279, 23)
        Me.LabelX11.TabIndex = 29
        Me.LabelX11.Text = "Radiant Heating Settings"
        '
        'FluidTypeComboBox
        '
        Me.FluidTypeComboBox.DisplayMember = "Text"
        Me.FluidTypeComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.FluidTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FluidTypeComboBox.FormattingEnabled = True
        Me.FluidTypeComboBox.Location = New System.Drawing.Point(135, 61)
        Me.FluidTypeComboBox.Name = "FluidTypeComboBox"
        Me.FluidTypeComboBox.Size = New System.Drawing.Size(263, 21)
        Me.FluidTypeComboBox.TabIndex = 10
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(72, 64)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(57, 15)
        Me.LabelX2.TabIndex = 26
        Me.LabelX2.Text = "Fluid Type:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DefaultManifoldTypeLabel
        '
        Me.DefaultManifoldTypeLabel.AutoSize = True
        '
        '
        '
        Me.DefaultManifoldTypeLabel.BackgroundStyle.Class = ""
        Me.DefaultManifoldTypeLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DefaultManifoldTypeLabel.Location = New System.Drawing.Point(17, 36)
        Me.DefaultManifoldTypeLabel.Name = "DefaultManifoldTypeLabel"
        Me.DefaultManifoldTypeLabel.Size = New System.Drawing.Size(112, 15)
        Me.DefaultManifoldTypeLabel.TabIndex = 24
        Me.DefaultManifoldTypeLabel.Text = "Default Manifold Type:"
        Me.DefaultManifoldTypeLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DefaultManifoldTextBox
        '
        Me.DefaultManifoldTextBox.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.DefaultManifoldTextBox.Border.Class = "TextBoxBorder"
        Me.DefaultManifoldTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DefaultManifoldTextBox.ButtonCustom.Visible = True
        Me.DefaultManifoldTextBox.Location = New System.Drawing.Point(135, 33)
        Me.DefaultManifoldTextBox.Name = "DefaultManifoldTextBox"
        Me.DefaultManifoldTextBox.ReadOnly = True
        Me.DefaultManifoldTextBox.Size = New System.Drawing.Size(263, 20)
        Me.DefaultManifoldTextBox.TabIndex = 0
        '
        'LabelX3
        '
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(31, 91)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(98, 15)
        Me.LabelX3.TabIndex = 31
        Me.LabelX3.Text = "Max Surface Temp:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX4
        '
        Me.LabelX4.AutoSize = True
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(0, 0)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(155, 21)
        Me.LabelX4.TabIndex = 29
        Me.LabelX4.Text = "Above Grade Panels"
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX5.Location = New System.Drawing.Point(0, 0)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(179, 21)
        Me.LabelX5.TabIndex = 29
        Me.LabelX5.Text = "Slab / Basement Panels"
        '
        'MinCircuitFlowLabel
        '
        Me.MinCircuitFlowLabel.AutoSize = True
        '
        '
        '
        Me.MinCircuitFlowLabel.BackgroundStyle.Class = ""
        Me.MinCircuitFlowLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MinCircuitFlowLabel.Location = New System.Drawing.Point(29, 10)
        Me.MinCircuitFlowLabel.Name = "MinCircuitFlowLabel"
        Me.MinCircuitFlowLabel.Size = New System.Drawing.Size(100, 15)
        Me.MinCircuitFlowLabel.TabIndex = 34
        Me.MinCircuitFlowLabel.Text = "Min Circuit Flow By:"
        Me.MinCircuitFlowLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FlowTypeComboBox
        '
        Me.FlowTypeComboBox.DisplayMember = "Text"
        Me.FlowTypeComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.FlowTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlowTypeComboBox.FormattingEnabled = True
        Me.FlowTypeComboBox.Location = New System.Drawing.Point(135, 6)
        Me.FlowTypeComboBox.Name = "FlowTypeComboBox"
        Me.FlowTypeComboBox.Size = New System.Drawing.Size(116, 21)
        Me.FlowTypeComboBox.TabIndex = 51
        '
        'MinCircuitFlowValueLabel
        '
        '
        '
        '
        Me.MinCircuitFlowValueLabel.BackgroundStyle.Class = ""
        Me.MinCircuitFlowValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MinCircuitFlowValueLabel.Location = New System.Drawing.Point(276, 6)
        Me.MinCircuitFlowValueLabel.Name = "MinCircuitFlowValueLabel"
        Me.MinCircuitFlowValueLabel.Size = New System.Drawing.Size(34, 23)
        Me.MinCircuitFlowValueLabel.TabIndex = 52
        Me.MinCircuitFlowValueLabel.Text = "Value:"
        Me.MinCircuitFlowValueLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CircuitFlowLimitsPanel
        '
        Me.CircuitFlowLimitsPanel.Controls.Add(Me.MinCircuitFlowLabel)
        Me.CircuitFlowLimitsPanel.Controls.Add(Me.MinCircuitFlowValueLabel)
        Me.CircuitFlowLimitsPanel.Controls.Add(Me.MinCircuitFlowInputBox)
        Me.CircuitFlowLimitsPanel.Controls.Add(Me.FlowTypeComboBox)
        Me.CircuitFlowLimitsPanel.Location = New System.Drawing.Point(0, 110)
        Me.CircuitFlowLimitsPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.CircuitFlowLimitsPanel.Name = "CircuitFlowLimitsPanel"
        Me.CircuitFlowLimitsPanel.Size = New System.Drawing.Size(398, 32)
        Me.CircuitFlowLimitsPanel.TabIndex = 53
        '
        'WaterTempControlPanel
        '
        Me.WaterTempControlPanel.AutoSize = True
        Me.WaterTempControlPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WaterTempControlPanel.Controls.Add(Me.MaxWaterTempLabel)
        Me.WaterTempControlPanel.Controls.Add(Me.NumTempsLabel)
        Me.WaterTempControlPanel.Controls.Add(Me.MaxWaterTemperatureInputBox)
        Me.WaterTempControlPanel.Controls.Add(Me.NumTempsInput)
        Me.WaterTempControlPanel.Controls.Add(Me.WaterTempControlLabel)
        Me.WaterTempControlPanel.Controls.Add(Me.TempControlTextBox)
        Me.WaterTempControlPanel.Location = New System.Drawing.Point(494, 31)
        Me.WaterTempControlPanel.Name = "WaterTempControlPanel"
        Me.WaterTempControlPanel.Size = New System.Drawing.Size(394, 81)
        Me.WaterTempControlPanel.TabIndex = 54
        '
        'MaxWaterTempLabel
        '
        '
        '
        '
        Me.MaxWaterTempLabel.BackgroundStyle.Class = ""
        Me.MaxWaterTempLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MaxWaterTempLabel.Location = New System.Drawing.Point(14, 28)
        Me.MaxWaterTempLabel.Name = "MaxWaterTempLabel"
        Me.MaxWaterTempLabel.Size = New System.Drawing.Size(96, 23)
        Me.MaxWaterTempLabel.TabIndex = 5
        Me.MaxWaterTempLabel.Text = "Max Water Temp:"
        Me.MaxWaterTempLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'NumTempsLabel
        '
        '
        '
        '
        Me.NumTempsLabel.BackgroundStyle.Class = ""
        Me.NumTempsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumTempsLabel.Location = New System.Drawing.Point(14, 55)
        Me.NumTempsLabel.Name = "NumTempsLabel"
        Me.NumTempsLabel.Size = New System.Drawing.Size(96, 23)
        Me.NumTempsLabel.TabIndex = 4
        Me.NumTempsLabel.Text = "Max Num Temps:"
        Me.NumTempsLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'NumTempsInput
        '
        '
        '
        '
        Me.NumTempsInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.NumTempsInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumTempsInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.NumTempsInput.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Left
        Me.NumTempsInput.Location = New System.Drawing.Point(116, 58)
        Me.NumTempsInput.MaxValue = 4
        Me.NumTempsInput.MinValue = 1
        Me.NumTempsInput.Name = "NumTempsInput"
        Me.NumTempsInput.ShowUpDown = True
        Me.NumTempsInput.Size = New System.Drawing.Size(104, 20)
        Me.NumTempsInput.TabIndex = 2
        Me.NumTempsInput.Value = 1
        '
        'WaterTempControlLabel
        '
        '
        '
        '
        Me.WaterTempControlLabel.BackgroundStyle.Class = ""
        Me.WaterTempControlLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WaterTempControlLabel.Location = New System.Drawing.Point(1, 1)
        Me.WaterTempControlLabel.Name = "WaterTempControlLabel"
        Me.WaterTempControlLabel.Size = New System.Drawing.Size(109, 23)
        Me.WaterTempControlLabel.TabIndex = 1
        Me.WaterTempControlLabel.Text = "Water Temp Control:"
        Me.WaterTempControlLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TempControlTextBox
        '
        '
        '
        '
        Me.TempControlTextBox.Border.Class = "TextBoxBorder"
        Me.TempControlTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TempControlTextBox.ButtonCustom.Visible = True
        Me.TempControlTextBox.Location = New System.Drawing.Point(116, 3)
        Me.TempControlTextBox.Name = "TempControlTextBox"
        Me.TempControlTextBox.Size = New System.Drawing.Size(275, 20)
        Me.TempControlTextBox.TabIndex = 0
        '
        'ResetSuspendedPanelsLink
        '
        Me.ResetSuspendedPanelsLink.AutoSize = True
        '
        '
        '
        Me.ResetSuspendedPanelsLink.BackgroundStyle.Class = ""
        Me.ResetSuspendedPanelsLink.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ResetSuspendedPanelsLink.Location = New System.Drawing.Point(164, 5)
        Me.ResetSuspendedPanelsLink.Name = "ResetSuspendedPanelsLink"
        Me.ResetSuspendedPanelsLink.Size = New System.Drawing.Size(68, 15)
        Me.ResetSuspendedPanelsLink.TabIndex = 56
        Me.ResetSuspendedPanelsLink.Text = "<a>(Apply To All)</a>"
        '
        'ResetSlabPanelsLink
        '
        Me.ResetSlabPanelsLink.AutoSize = True
        '
        '
        '
        Me.ResetSlabPanelsLink.BackgroundStyle.Class = ""
        Me.ResetSlabPanelsLink.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ResetSlabPanelsLink.Location = New System.Drawing.Point(188, 5)
        Me.ResetSlabPanelsLink.Name = "ResetSlabPanelsLink"
        Me.ResetSlabPanelsLink.Size = New System.Drawing.Size(68, 15)
        Me.ResetSlabPanelsLink.TabIndex = 56
        Me.ResetSlabPanelsLink.Text = "<a>(Apply To All)</a>"
        '
        'ManifoldsResetLabelX
        '
        Me.ManifoldsResetLabelX.AutoSize = True
        '
        '
        '
        Me.ManifoldsResetLabelX.BackgroundStyle.Class = ""
        Me.ManifoldsResetLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ManifoldsResetLabelX.Location = New System.Drawing.Point(404, 36)
        Me.ManifoldsResetLabelX.Name = "ManifoldsResetLabelX"
        Me.ManifoldsResetLabelX.Size = New System.Drawing.Size(68, 15)
        Me.ManifoldsResetLabelX.TabIndex = 57
        Me.ManifoldsResetLabelX.Text = "<a>(Apply To All)</a>"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.BelowGradePanelSettingsControl, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.AboveGradePanelSettingsControl, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(891, 658)
        Me.TableLayoutPanel1.TabIndex = 58
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.Controls.Add(Me.ResetSlabPanelsLink)
        Me.Panel3.Controls.Add(Me.LabelX5)
        Me.Panel3.Location = New System.Drawing.Point(3, 420)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(259, 24)
        Me.Panel3.TabIndex = 59
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.ResetSuspendedPanelsLink)
        Me.Panel2.Controls.Add(Me.LabelX4)
        Me.Panel2.Location = New System.Drawing.Point(3, 162)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(235, 24)
        Me.Panel2.TabIndex = 59
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.LabelX11)
        Me.Panel1.Controls.Add(Me.DefaultManifoldTextBox)
        Me.Panel1.Controls.Add(Me.ManifoldsResetLabelX)
        Me.Panel1.Controls.Add(Me.DefaultManifoldTypeLabel)
        Me.Panel1.Controls.Add(Me.LabelX2)
        Me.Panel1.Controls.Add(Me.FluidTypeComboBox)
        Me.Panel1.Controls.Add(Me.WaterTempControlPanel)
        Me.Panel1.Controls.Add(Me.MaxSurfaceTempInputBox)
        Me.Panel1.Controls.Add(Me.CircuitFlowLimitsPanel)
        Me.Panel1.Controls.Add(Me.LabelX3)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(891, 142)
        Me.Panel1.TabIndex = 59
        '
        'MaxWaterTemperatureInputBox
        '
        Me.MaxWaterTemperatureInputBox.AdditionalText = Nothing
        Me.MaxWaterTemperatureInputBox.AllowEmpty = False
        Me.MaxWaterTemperatureInputBox.AutoSize = True
        Me.MaxWaterTemperatureInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MaxWaterTemperatureInputBox.Location = New System.Drawing.Point(116, 30)
        Me.MaxWaterTemperatureInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MaxWaterTemperatureInputBox.Name = "MaxWaterTemperatureInputBox"
        Me.MaxWaterTemperatureInputBox.ShowButton = False
        Me.MaxWaterTemperatureInputBox.ShowUnits = True
        Me.MaxWaterTemperatureInputBox.Size = New System.Drawing.Size(105, 20)
        Me.MaxWaterTemperatureInputBox.TabIndex = 3
        Me.MaxWaterTemperatureInputBox.Template = Nothing
        Me.MaxWaterTemperatureInputBox.TextBoxWidth = 105
        Me.MaxWaterTemperatureInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MaxWaterTemperatureInputBox.WatermarkEnabled = True
        Me.MaxWaterTemperatureInputBox.WatermarkFont = Nothing
        Me.MaxWaterTemperatureInputBox.WaterMarkText = ""
        '
        'MaxSurfaceTempInputBox
        '
        Me.MaxSurfaceTempInputBox.AdditionalText = Nothing
        Me.MaxSurfaceTempInputBox.AllowEmpty = False
        Me.MaxSurfaceTempInputBox.AutoSize = True
        Me.MaxSurfaceTempInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MaxSurfaceTempInputBox.Location = New System.Drawing.Point(135, 89)
        Me.MaxSurfaceTempInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MaxSurfaceTempInputBox.Name = "MaxSurfaceTempInputBox"
        Me.MaxSurfaceTempInputBox.ShowButton = False
        Me.MaxSurfaceTempInputBox.ShowUnits = True
        Me.MaxSurfaceTempInputBox.Size = New System.Drawing.Size(85, 20)
        Me.MaxSurfaceTempInputBox.TabIndex = 20
        Me.MaxSurfaceTempInputBox.Template = Nothing
        Me.MaxSurfaceTempInputBox.TextBoxWidth = 85
        Me.MaxSurfaceTempInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MaxSurfaceTempInputBox.WatermarkEnabled = True
        Me.MaxSurfaceTempInputBox.WatermarkFont = Nothing
        Me.MaxSurfaceTempInputBox.WaterMarkText = "multiple"
        '
        'MinCircuitFlowInputBox
        '
        Me.MinCircuitFlowInputBox.AdditionalText = Nothing
        Me.MinCircuitFlowInputBox.AllowEmpty = True
        Me.MinCircuitFlowInputBox.AutoSize = True
        Me.MinCircuitFlowInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MinCircuitFlowInputBox.Location = New System.Drawing.Point(313, 7)
        Me.MinCircuitFlowInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MinCircuitFlowInputBox.Name = "MinCircuitFlowInputBox"
        Me.MinCircuitFlowInputBox.ShowButton = False
        Me.MinCircuitFlowInputBox.ShowUnits = True
        Me.MinCircuitFlowInputBox.Size = New System.Drawing.Size(85, 20)
        Me.MinCircuitFlowInputBox.TabIndex = 30
        Me.MinCircuitFlowInputBox.Template = Nothing
        Me.MinCircuitFlowInputBox.TextBoxWidth = 85
        Me.MinCircuitFlowInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MinCircuitFlowInputBox.WatermarkEnabled = True
        Me.MinCircuitFlowInputBox.WatermarkFont = Nothing
        Me.MinCircuitFlowInputBox.WaterMarkText = "multiple"
        '
        'BelowGradePanelSettingsControl
        '
        Me.BelowGradePanelSettingsControl.AutoSize = True
        Me.BelowGradePanelSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BelowGradePanelSettingsControl.CustomFieldColumnWidth = 97
        Me.BelowGradePanelSettingsControl.Location = New System.Drawing.Point(0, 447)
        Me.BelowGradePanelSettingsControl.Margin = New System.Windows.Forms.Padding(0)
        Me.BelowGradePanelSettingsControl.Name = "BelowGradePanelSettingsControl"
        Me.BelowGradePanelSettingsControl.Padding = New System.Windows.Forms.Padding(33, 0, 0, 0)
        Me.BelowGradePanelSettingsControl.ShowCoveringRow = False
        Me.BelowGradePanelSettingsControl.ShowPanelInsulationRow = False
        Me.BelowGradePanelSettingsControl.Size = New System.Drawing.Size(612, 211)
        Me.BelowGradePanelSettingsControl.TabIndex = 50
        '
        'AboveGradePanelSettingsControl
        '
        Me.AboveGradePanelSettingsControl.AutoSize = True
        Me.AboveGradePanelSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AboveGradePanelSettingsControl.CustomFieldColumnWidth = 97
        Me.AboveGradePanelSettingsControl.Location = New System.Drawing.Point(0, 189)
        Me.AboveGradePanelSettingsControl.Margin = New System.Windows.Forms.Padding(0)
        Me.AboveGradePanelSettingsControl.Name = "AboveGradePanelSettingsControl"
        Me.AboveGradePanelSettingsControl.Padding = New System.Windows.Forms.Padding(33, 0, 0, 0)
        Me.AboveGradePanelSettingsControl.ShowCoveringRow = False
        Me.AboveGradePanelSettingsControl.ShowPanelInsulationRow = False
        Me.AboveGradePanelSettingsControl.Size = New System.Drawing.Size(612, 211)
        Me.AboveGradePanelSettingsControl.TabIndex = 40
        '
        'RadiantSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Project_Settings_RH.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "RadiantSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(894, 661)
        Me.CircuitFlowLimitsPanel.ResumeLayout(False)
        Me.CircuitFlowLimitsPanel.PerformLayout()
        Me.WaterTempControlPanel.ResumeLayout(False)
        Me.WaterTempControlPanel.PerformLayout()
        CType(Me.NumTempsInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FluidTypeComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DefaultManifoldTypeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents DefaultManifoldTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents MaxSurfaceTempInputBox As UI.MeasureInputTextBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents AboveGradePanelSettingsControl As DefaultPanelSettingsControl
    Friend WithEvents BelowGradePanelSettingsControl As DefaultPanelSettingsControl
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MinCircuitFlowLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents MinCircuitFlowInputBox As UI.MeasureInputTextBox
    Friend WithEvents FlowTypeComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents MinCircuitFlowValueLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents BelderioHelpProvider1 As UI.BelderioHelpProvider
    Friend WithEvents CircuitFlowLimitsPanel As Panel
    Friend WithEvents WaterTempControlPanel As Panel
    Friend WithEvents MaxWaterTempLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumTempsLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents MaxWaterTemperatureInputBox As UI.MeasureInputTextBox
    Friend WithEvents NumTempsInput As DevComponents.Editors.IntegerInput
    Friend WithEvents WaterTempControlLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TempControlTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ResetSuspendedPanelsLink As DevComponents.DotNetBar.LabelX
    Friend WithEvents ResetSlabPanelsLink As DevComponents.DotNetBar.LabelX
    Friend WithEvents ManifoldsResetLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
End Class
