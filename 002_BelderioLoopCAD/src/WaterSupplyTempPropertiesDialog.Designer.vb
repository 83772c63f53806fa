Imports Belderio.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaterSupplyTempPropertiesDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.NameLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ControlSchemeTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.FlowrateMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.SupplyTempMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.HeadlossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.FluidTypeComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.PrimaryDesignModeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.IsHeatedCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.IsCooledCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.PrimaryDesignModeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.HeatingLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.CoolingSupplyTempMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.DialogHelpButton = New System.Windows.Forms.Button()
        Me.DialogCancelButton = New System.Windows.Forms.Button()
        Me.DialogOkButton = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(6, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(531, 306)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(523, 280)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX7, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX4, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX6, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.NameLabelX, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ControlSchemeTextBoxX, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowrateMeasureLabel, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.SupplyTempMeasureLabel, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.HeadlossMeasureLabel, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.FluidTypeComboBox, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.PrimaryDesignModeLabelX, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.IsHeatedCheckBoxX, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.IsCooledCheckBoxX, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.PrimaryDesignModeComboBoxEx, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.LoadMeasureLabel, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX5, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.HeatingLabelX, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CoolingLabelX, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CoolingLoadMeasureLabel, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CoolingSupplyTempMeasureLabel, 2, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 20)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 11
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(480, 251)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX7.AutoSize = True
        '
        '
        '
        Me.LabelX7.BackgroundStyle.Class = ""
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(84, 164)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(57, 15)
        Me.LabelX7.TabIndex = 16
        Me.LabelX7.Text = "Fluid Type:"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Far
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
        Me.LabelX1.Location = New System.Drawing.Point(106, 3)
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
        Me.LabelX2.Location = New System.Drawing.Point(36, 46)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(105, 15)
        Me.LabelX2.TabIndex = 1
        Me.LabelX2.Text = "Supply Temperature:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(66, 90)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(75, 15)
        Me.LabelX3.TabIndex = 2
        Me.LabelX3.Text = "Total Flowrate:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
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
        Me.LabelX4.Location = New System.Drawing.Point(83, 113)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(58, 15)
        Me.LabelX4.TabIndex = 3
        Me.LabelX4.Text = "Head Loss:"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX6.AutoSize = True
        '
        '
        '
        Me.LabelX6.BackgroundStyle.Class = ""
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(94, 137)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(47, 15)
        Me.LabelX6.TabIndex = 5
        Me.LabelX6.Text = "Controls:"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'NameLabelX
        '
        Me.NameLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NameLabelX.AutoSize = True
        '
        '
        '
        Me.NameLabelX.BackgroundStyle.Class = ""
        Me.NameLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.NameLabelX, 2)
        Me.NameLabelX.Location = New System.Drawing.Point(147, 3)
        Me.NameLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.NameLabelX.Name = "NameLabelX"
        Me.NameLabelX.Size = New System.Drawing.Size(43, 15)
        Me.NameLabelX.TabIndex = 7
        Me.NameLabelX.Text = "LabelX8"
        '
        'ControlSchemeTextBoxX
        '
        Me.ControlSchemeTextBoxX.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.ControlSchemeTextBoxX.Border.Class = "TextBoxBorder"
        Me.ControlSchemeTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ControlSchemeTextBoxX.ButtonCustom.Visible = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.ControlSchemeTextBoxX, 2)
        Me.ControlSchemeTextBoxX.Location = New System.Drawing.Point(147, 135)
        Me.ControlSchemeTextBoxX.Name = "ControlSchemeTextBoxX"
        Me.ControlSchemeTextBoxX.Size = New System.Drawing.Size(320, 20)
        Me.ControlSchemeTextBoxX.TabIndex = 12
        '
        'FlowrateMeasureLabel
        '
        Me.FlowrateMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FlowrateMeasureLabel.AutoSize = True
        Me.FlowrateMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowrateMeasureLabel.Location = New System.Drawing.Point(147, 86)
        Me.FlowrateMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.FlowrateMeasureLabel.Name = "FlowrateMeasureLabel"
        Me.FlowrateMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.FlowrateMeasureLabel.TabIndex = 15
        '
        'SupplyTempMeasureLabel
        '
        Me.SupplyTempMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SupplyTempMeasureLabel.AutoSize = True
        Me.SupplyTempMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SupplyTempMeasureLabel.Location = New System.Drawing.Point(147, 42)
        Me.SupplyTempMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.SupplyTempMeasureLabel.Name = "SupplyTempMeasureLabel"
        Me.SupplyTempMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.SupplyTempMeasureLabel.TabIndex = 15
        '
        'HeadlossMeasureLabel
        '
        Me.HeadlossMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.HeadlossMeasureLabel.AutoSize = True
        Me.HeadlossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeadlossMeasureLabel.Location = New System.Drawing.Point(147, 109)
        Me.HeadlossMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.HeadlossMeasureLabel.Name = "HeadlossMeasureLabel"
        Me.HeadlossMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.HeadlossMeasureLabel.TabIndex = 15
        '
        'FluidTypeComboBox
        '
        Me.FluidTypeComboBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanel1.SetColumnSpan(Me.FluidTypeComboBox, 2)
        Me.FluidTypeComboBox.DisplayMember = "Text"
        Me.FluidTypeComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.FluidTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FluidTypeComboBox.FormattingEnabled = True
        Me.FluidTypeComboBox.Location = New System.Drawing.Point(147, 161)
        Me.FluidTypeComboBox.Name = "FluidTypeComboBox"
        Me.FluidTypeComboBox.Size = New System.Drawing.Size(320, 21)
        Me.FluidTypeComboBox.TabIndex = 17
        '
        'PrimaryDesignModeLabelX
        '
        Me.PrimaryDesignModeLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PrimaryDesignModeLabelX.AutoSize = True
        '
        '
        '
        Me.PrimaryDesignModeLabelX.BackgroundStyle.Class = ""
        Me.PrimaryDesignModeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PrimaryDesignModeLabelX.Location = New System.Drawing.Point(30, 190)
        Me.PrimaryDesignModeLabelX.Name = "PrimaryDesignModeLabelX"
        Me.PrimaryDesignModeLabelX.Size = New System.Drawing.Size(111, 15)
        Me.PrimaryDesignModeLabelX.TabIndex = 16
        Me.PrimaryDesignModeLabelX.Text = "Primary Design Mode:"
        Me.PrimaryDesignModeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'IsHeatedCheckBoxX
        '
        '
        '
        '
        Me.IsHeatedCheckBoxX.BackgroundStyle.Class = ""
        Me.IsHeatedCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.IsHeatedCheckBoxX, 2)
        Me.IsHeatedCheckBoxX.Location = New System.Drawing.Point(147, 234)
        Me.IsHeatedCheckBoxX.Name = "IsHeatedCheckBoxX"
        Me.IsHeatedCheckBoxX.Size = New System.Drawing.Size(264, 14)
        Me.IsHeatedCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.IsHeatedCheckBoxX.TabIndex = 18
        Me.IsHeatedCheckBoxX.Text = "Is heated"
        '
        'IsCooledCheckBoxX
        '
        '
        '
        '
        Me.IsCooledCheckBoxX.BackgroundStyle.Class = ""
        Me.IsCooledCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.IsCooledCheckBoxX, 2)
        Me.IsCooledCheckBoxX.Location = New System.Drawing.Point(147, 214)
        Me.IsCooledCheckBoxX.Name = "IsCooledCheckBoxX"
        Me.IsCooledCheckBoxX.Size = New System.Drawing.Size(264, 14)
        Me.IsCooledCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.IsCooledCheckBoxX.TabIndex = 18
        Me.IsCooledCheckBoxX.Text = "Is cooled"
        '
        'PrimaryDesignModeComboBoxEx
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.PrimaryDesignModeComboBoxEx, 2)
        Me.PrimaryDesignModeComboBoxEx.DisplayMember = "Text"
        Me.PrimaryDesignModeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.PrimaryDesignModeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrimaryDesignModeComboBoxEx.FormattingEnabled = True
        Me.PrimaryDesignModeComboBoxEx.ItemHeight = 14
        Me.PrimaryDesignModeComboBoxEx.Location = New System.Drawing.Point(147, 188)
        Me.PrimaryDesignModeComboBoxEx.Name = "PrimaryDesignModeComboBoxEx"
        Me.PrimaryDesignModeComboBoxEx.Size = New System.Drawing.Size(320, 20)
        Me.PrimaryDesignModeComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PrimaryDesignModeComboBoxEx.TabIndex = 19
        '
        'LoadMeasureLabel
        '
        Me.LoadMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LoadMeasureLabel.AutoSize = True
        Me.LoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LoadMeasureLabel.Location = New System.Drawing.Point(147, 65)
        Me.LoadMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LoadMeasureLabel.Name = "LoadMeasureLabel"
        Me.LoadMeasureLabel.Size = New System.Drawing.Size(150, 20)
        Me.LoadMeasureLabel.TabIndex = 15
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
        Me.LabelX5.Location = New System.Drawing.Point(84, 68)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(57, 15)
        Me.LabelX5.TabIndex = 4
        Me.LabelX5.Text = "Total Load:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'HeatingLabelX
        '
        Me.HeatingLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.HeatingLabelX.AutoSize = True
        '
        '
        '
        Me.HeatingLabelX.BackgroundStyle.Class = ""
        Me.HeatingLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeatingLabelX.Location = New System.Drawing.Point(147, 24)
        Me.HeatingLabelX.Name = "HeatingLabelX"
        Me.HeatingLabelX.Size = New System.Drawing.Size(40, 15)
        Me.HeatingLabelX.TabIndex = 0
        Me.HeatingLabelX.Text = "Heating"
        Me.HeatingLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoolingLabelX
        '
        Me.CoolingLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CoolingLabelX.AutoSize = True
        '
        '
        '
        Me.CoolingLabelX.BackgroundStyle.Class = ""
        Me.CoolingLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolingLabelX.Location = New System.Drawing.Point(315, 24)
        Me.CoolingLabelX.Name = "CoolingLabelX"
        Me.CoolingLabelX.Size = New System.Drawing.Size(40, 15)
        Me.CoolingLabelX.TabIndex = 0
        Me.CoolingLabelX.Text = "Cooling"
        Me.CoolingLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoolingLoadMeasureLabel
        '
        Me.CoolingLoadMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CoolingLoadMeasureLabel.AutoSize = True
        Me.CoolingLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingLoadMeasureLabel.Location = New System.Drawing.Point(315, 65)
        Me.CoolingLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.CoolingLoadMeasureLabel.Name = "CoolingLoadMeasureLabel"
        Me.CoolingLoadMeasureLabel.Size = New System.Drawing.Size(150, 20)
        Me.CoolingLoadMeasureLabel.TabIndex = 15
        '
        'CoolingSupplyTempMeasureLabel
        '
        Me.CoolingSupplyTempMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CoolingSupplyTempMeasureLabel.AutoSize = True
        Me.CoolingSupplyTempMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingSupplyTempMeasureLabel.Location = New System.Drawing.Point(315, 42)
        Me.CoolingSupplyTempMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.CoolingSupplyTempMeasureLabel.Name = "CoolingSupplyTempMeasureLabel"
        Me.CoolingSupplyTempMeasureLabel.Size = New System.Drawing.Size(150, 23)
        Me.CoolingSupplyTempMeasureLabel.TabIndex = 15
        '
        'PanelEx2
        '
        Me.PanelEx2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.CausesValidation = False
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.DialogHelpButton)
        Me.PanelEx2.Controls.Add(Me.DialogCancelButton)
        Me.PanelEx2.Controls.Add(Me.DialogOkButton)
        Me.PanelEx2.Location = New System.Drawing.Point(6, 313)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(530, 36)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.SystemColors.Control
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.SystemColors.Control
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.Color = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelEx2.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 3
        '
        'DialogHelpButton
        '
        Me.DialogHelpButton.Location = New System.Drawing.Point(0, 7)
        Me.DialogHelpButton.Name = "DialogHelpButton"
        Me.DialogHelpButton.Size = New System.Drawing.Size(75, 23)
        Me.DialogHelpButton.TabIndex = 1
        Me.DialogHelpButton.Text = "Help"
        Me.DialogHelpButton.UseVisualStyleBackColor = True
        Me.DialogHelpButton.Visible = False
        '
        'DialogCancelButton
        '
        Me.DialogCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DialogCancelButton.CausesValidation = False
        Me.DialogCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.DialogCancelButton.Location = New System.Drawing.Point(455, 7)
        Me.DialogCancelButton.Name = "DialogCancelButton"
        Me.DialogCancelButton.Size = New System.Drawing.Size(75, 23)
        Me.DialogCancelButton.TabIndex = 13
        Me.DialogCancelButton.Text = "Cancel"
        Me.DialogCancelButton.UseVisualStyleBackColor = True
        '
        'DialogOkButton
        '
        Me.DialogOkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DialogOkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.DialogOkButton.Location = New System.Drawing.Point(374, 7)
        Me.DialogOkButton.Name = "DialogOkButton"
        Me.DialogOkButton.Size = New System.Drawing.Size(75, 23)
        Me.DialogOkButton.TabIndex = 12
        Me.DialogOkButton.Text = "OK"
        Me.DialogOkButton.UseVisualStyleBackColor = True
        '
        'WaterSupplyTempPropertiesDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(542, 350)
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WaterSupplyTempPropertiesDialog"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Water Supply Temperature Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents DialogHelpButton As System.Windows.Forms.Button
    Friend WithEvents DialogCancelButton As System.Windows.Forms.Button
    Friend WithEvents DialogOkButton As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NameLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ControlSchemeTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents FlowrateMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents SupplyTempMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents HeadlossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FluidTypeComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents PrimaryDesignModeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents IsHeatedCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents IsCooledCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PrimaryDesignModeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents HeatingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents CoolingSupplyTempMeasureLabel As Belderio.UI.MeasureLabel
End Class
