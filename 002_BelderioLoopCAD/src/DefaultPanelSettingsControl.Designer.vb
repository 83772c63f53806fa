<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DefaultPanelSettingsControl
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
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.TubingListCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.DefaultPanelTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.CoveringLabelX = New DevComponents.DotNetBar.LabelX()
        Me.DeltaTModeCheckbox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.DesignDeltaTCombo = New Belderio.UI.MeasureInputComboBox()
        Me.CircuitWarningLimitTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.CircuitLengthTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.SpacingInputBox = New Belderio.UI.MeasureInputComboBox()
        Me.CoveringInputTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DeltaTHelpLink = New DevComponents.DotNetBar.LabelX()
        Me.InsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.InsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelX12
        '
        Me.LabelX12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX12.AutoSize = True
        '
        '
        '
        Me.LabelX12.BackgroundStyle.Class = ""
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Location = New System.Drawing.Point(27, 136)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(74, 15)
        Me.LabelX12.TabIndex = 38
        Me.LabelX12.Text = "Target Length:"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Far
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
        Me.LabelX6.Location = New System.Drawing.Point(3, 188)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(98, 15)
        Me.LabelX6.TabIndex = 37
        Me.LabelX6.Text = "Heating Design ΔT:"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TubingListCombo
        '
        Me.TubingListCombo.DisplayMember = "Text"
        Me.TubingListCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.TubingListCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TubingListCombo.FormattingEnabled = True
        Me.TubingListCombo.Location = New System.Drawing.Point(109, 81)
        Me.TubingListCombo.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.TubingListCombo.Name = "TubingListCombo"
        Me.TubingListCombo.Size = New System.Drawing.Size(167, 21)
        Me.TubingListCombo.TabIndex = 30
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.AutoSize = True
        '
        '
        '
        Me.LabelX7.BackgroundStyle.Class = ""
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(62, 81)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(39, 15)
        Me.LabelX7.TabIndex = 34
        Me.LabelX7.Text = "Tubing:"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Far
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
        Me.LabelX5.Location = New System.Drawing.Point(18, 108)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(83, 15)
        Me.LabelX5.TabIndex = 33
        Me.LabelX5.Text = "Default Spacing:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DefaultPanelTextBox
        '
        Me.DefaultPanelTextBox.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.DefaultPanelTextBox.Border.Class = "TextBoxBorder"
        Me.DefaultPanelTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DefaultPanelTextBox.ButtonCustom.Visible = True
        Me.DefaultPanelTextBox.Location = New System.Drawing.Point(109, 3)
        Me.DefaultPanelTextBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.DefaultPanelTextBox.Name = "DefaultPanelTextBox"
        Me.DefaultPanelTextBox.ReadOnly = True
        Me.DefaultPanelTextBox.Size = New System.Drawing.Size(284, 20)
        Me.DefaultPanelTextBox.TabIndex = 0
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
        Me.LabelX3.Location = New System.Drawing.Point(40, 3)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(61, 15)
        Me.LabelX3.TabIndex = 31
        Me.LabelX3.Text = "Panel Type:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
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
        Me.LabelX1.Location = New System.Drawing.Point(38, 162)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(63, 15)
        Me.LabelX1.TabIndex = 41
        Me.LabelX1.Text = "Max Length:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoveringLabelX
        '
        Me.CoveringLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CoveringLabelX.AutoSize = True
        '
        '
        '
        Me.CoveringLabelX.BackgroundStyle.Class = ""
        Me.CoveringLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoveringLabelX.Location = New System.Drawing.Point(14, 29)
        Me.CoveringLabelX.Name = "CoveringLabelX"
        Me.CoveringLabelX.Size = New System.Drawing.Size(87, 15)
        Me.CoveringLabelX.TabIndex = 43
        Me.CoveringLabelX.Text = "Default Covering:"
        Me.CoveringLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DeltaTModeCheckbox
        '
        '
        '
        '
        Me.DeltaTModeCheckbox.BackgroundStyle.Class = ""
        Me.DeltaTModeCheckbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DeltaTModeCheckbox.Location = New System.Drawing.Point(2, 1)
        Me.DeltaTModeCheckbox.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.DeltaTModeCheckbox.Name = "DeltaTModeCheckbox"
        Me.DeltaTModeCheckbox.Size = New System.Drawing.Size(150, 23)
        Me.DeltaTModeCheckbox.TabIndex = 80
        Me.DeltaTModeCheckbox.Text = "Enforce Fixed ΔT"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX6, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.CoveringLabelX, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.DesignDeltaTCombo, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX1, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultPanelTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CircuitWarningLimitTextBox, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX12, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX7, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CircuitLengthTextBox, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.SpacingInputBox, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TubingListCombo, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CoveringInputTextBox, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.InsulationLabelX, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.InsulationMeasureInputTextBox, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(586, 237)
        Me.TableLayoutPanel1.TabIndex = 53
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(403, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.TableLayoutPanel1.SetRowSpan(Me.PictureBox1, 9)
        Me.PictureBox1.Size = New System.Drawing.Size(180, 110)
        Me.PictureBox1.TabIndex = 52
        Me.PictureBox1.TabStop = False
        '
        'DesignDeltaTCombo
        '
        Me.DesignDeltaTCombo.AdditionalText = Nothing
        Me.DesignDeltaTCombo.AllowEmpty = False
        Me.DesignDeltaTCombo.AutoSize = True
        Me.DesignDeltaTCombo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DesignDeltaTCombo.AutoValidateOnSelectionChanged = True
        Me.DesignDeltaTCombo.Location = New System.Drawing.Point(109, 188)
        Me.DesignDeltaTCombo.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.DesignDeltaTCombo.Name = "DesignDeltaTCombo"
        Me.DesignDeltaTCombo.Size = New System.Drawing.Size(208, 22)
        Me.DesignDeltaTCombo.Sorted = False
        Me.DesignDeltaTCombo.TabIndex = 70
        Me.DesignDeltaTCombo.TextBoxWidth = 167
        '
        'CircuitWarningLimitTextBox
        '
        Me.CircuitWarningLimitTextBox.AdditionalText = Nothing
        Me.CircuitWarningLimitTextBox.AllowEmpty = False
        Me.CircuitWarningLimitTextBox.AutoSize = True
        Me.CircuitWarningLimitTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CircuitWarningLimitTextBox.Location = New System.Drawing.Point(109, 162)
        Me.CircuitWarningLimitTextBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.CircuitWarningLimitTextBox.Name = "CircuitWarningLimitTextBox"
        Me.CircuitWarningLimitTextBox.ShowButton = False
        Me.CircuitWarningLimitTextBox.ShowUnits = True
        Me.CircuitWarningLimitTextBox.Size = New System.Drawing.Size(166, 20)
        Me.CircuitWarningLimitTextBox.TabIndex = 60
        Me.CircuitWarningLimitTextBox.Template = Nothing
        Me.CircuitWarningLimitTextBox.TextBoxWidth = 166
        Me.CircuitWarningLimitTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CircuitWarningLimitTextBox.WatermarkEnabled = True
        Me.CircuitWarningLimitTextBox.WatermarkFont = Nothing
        Me.CircuitWarningLimitTextBox.WaterMarkText = ""
        '
        'CircuitLengthTextBox
        '
        Me.CircuitLengthTextBox.AdditionalText = Nothing
        Me.CircuitLengthTextBox.AllowEmpty = False
        Me.CircuitLengthTextBox.AutoSize = True
        Me.CircuitLengthTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CircuitLengthTextBox.Location = New System.Drawing.Point(109, 136)
        Me.CircuitLengthTextBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.CircuitLengthTextBox.Name = "CircuitLengthTextBox"
        Me.CircuitLengthTextBox.ShowButton = False
        Me.CircuitLengthTextBox.ShowUnits = True
        Me.CircuitLengthTextBox.Size = New System.Drawing.Size(166, 20)
        Me.CircuitLengthTextBox.TabIndex = 50
        Me.CircuitLengthTextBox.Template = Nothing
        Me.CircuitLengthTextBox.TextBoxWidth = 166
        Me.CircuitLengthTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CircuitLengthTextBox.WatermarkEnabled = True
        Me.CircuitLengthTextBox.WatermarkFont = Nothing
        Me.CircuitLengthTextBox.WaterMarkText = ""
        '
        'SpacingInputBox
        '
        Me.SpacingInputBox.AdditionalText = Nothing
        Me.SpacingInputBox.AllowEmpty = True
        Me.SpacingInputBox.AutoSize = True
        Me.SpacingInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SpacingInputBox.AutoValidateOnSelectionChanged = True
        Me.SpacingInputBox.Location = New System.Drawing.Point(109, 108)
        Me.SpacingInputBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.SpacingInputBox.Name = "SpacingInputBox"
        Me.SpacingInputBox.Size = New System.Drawing.Size(208, 22)
        Me.SpacingInputBox.Sorted = False
        Me.SpacingInputBox.TabIndex = 40
        Me.SpacingInputBox.TextBoxWidth = 167
        '
        'CoveringInputTextBox
        '
        Me.CoveringInputTextBox.AdditionalText = Nothing
        Me.CoveringInputTextBox.AfterConstructionSelectionOperations = Nothing
        Me.CoveringInputTextBox.AllowEmpty = True
        Me.CoveringInputTextBox.AutoSize = True
        Me.CoveringInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoveringInputTextBox.Location = New System.Drawing.Point(109, 29)
        Me.CoveringInputTextBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.CoveringInputTextBox.Name = "CoveringInputTextBox"
        Me.CoveringInputTextBox.Selected = Nothing
        Me.CoveringInputTextBox.ShowButton = True
        Me.CoveringInputTextBox.ShowUnits = True
        Me.CoveringInputTextBox.Size = New System.Drawing.Size(285, 20)
        Me.CoveringInputTextBox.TabIndex = 10
        Me.CoveringInputTextBox.Template = Nothing
        Me.CoveringInputTextBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.CoveringInputTextBox.TextBoxReadonly = True
        Me.CoveringInputTextBox.TextBoxWidth = 285
        Me.CoveringInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CoveringInputTextBox.WatermarkEnabled = True
        Me.CoveringInputTextBox.WatermarkFont = Nothing
        Me.CoveringInputTextBox.WaterMarkText = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DeltaTHelpLink)
        Me.Panel1.Controls.Add(Me.DeltaTModeCheckbox)
        Me.Panel1.Location = New System.Drawing.Point(104, 213)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 24)
        Me.Panel1.TabIndex = 61
        '
        'DeltaTHelpLink
        '
        '
        '
        '
        Me.DeltaTHelpLink.BackgroundStyle.Class = ""
        Me.DeltaTHelpLink.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DeltaTHelpLink.Location = New System.Drawing.Point(187, 1)
        Me.DeltaTHelpLink.Name = "DeltaTHelpLink"
        Me.DeltaTHelpLink.Size = New System.Drawing.Size(75, 23)
        Me.DeltaTHelpLink.TabIndex = 90
        Me.DeltaTHelpLink.Text = "<a>Help?</a>"
        '
        'InsulationLabelX
        '
        Me.InsulationLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsulationLabelX.AutoSize = True
        '
        '
        '
        Me.InsulationLabelX.BackgroundStyle.Class = ""
        Me.InsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InsulationLabelX.Location = New System.Drawing.Point(10, 55)
        Me.InsulationLabelX.Name = "InsulationLabelX"
        Me.InsulationLabelX.Size = New System.Drawing.Size(91, 15)
        Me.InsulationLabelX.TabIndex = 43
        Me.InsulationLabelX.Text = "Default Insulation:"
        Me.InsulationLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'InsulationMeasureInputTextBox
        '
        Me.InsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.InsulationMeasureInputTextBox.AllowEmpty = False
        Me.InsulationMeasureInputTextBox.AutoSize = True
        Me.InsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InsulationMeasureInputTextBox.Location = New System.Drawing.Point(109, 55)
        Me.InsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.InsulationMeasureInputTextBox.Name = "InsulationMeasureInputTextBox"
        Me.InsulationMeasureInputTextBox.ShowButton = False
        Me.InsulationMeasureInputTextBox.ShowUnits = True
        Me.InsulationMeasureInputTextBox.Size = New System.Drawing.Size(166, 20)
        Me.InsulationMeasureInputTextBox.TabIndex = 20
        Me.InsulationMeasureInputTextBox.Template = Nothing
        Me.InsulationMeasureInputTextBox.TextBoxWidth = 166
        Me.InsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.InsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.InsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.InsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'DefaultPanelSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Project_Settings_RH.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "DefaultPanelSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(586, 237)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CircuitLengthTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubingListCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DefaultPanelTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DesignDeltaTCombo As Belderio.UI.MeasureInputComboBox
    Friend WithEvents SpacingInputBox As Belderio.UI.MeasureInputComboBox
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitWarningLimitTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents CoveringLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DeltaTModeCheckbox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CoveringInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DeltaTHelpLink As DevComponents.DotNetBar.LabelX
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents InsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents InsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
End Class
