Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RadiantPanelsControl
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
        Me.WizardPageRadiantPanels = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelRadiantPanels = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.TableLayoutPanel1 = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.ComboBoxRadiantSettings = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItemVariable = New DevComponents.Editors.ComboItem()
        Me.ComboItemFixed = New DevComponents.Editors.ComboItem()
        Me.LabelRadiantSettings = New DevComponents.DotNetBar.LabelX()
        Me.lblOther = New DevComponents.DotNetBar.LabelX()
        Me.lblFluidType2 = New DevComponents.DotNetBar.LabelX()
        Me.FluidTypeComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblAboveGradePanels = New DevComponents.DotNetBar.LabelX()
        Me.AboveGradePanelSettingsControl = New Belderio.LoopCAD.DefaultPanelSettingsControl()
        Me.lblSlabBasePanels = New DevComponents.DotNetBar.LabelX()
        Me.BelowGradePanelSettingsControl = New Belderio.LoopCAD.DefaultPanelSettingsControl()
        Me.WizardPageRadiantPanels.SuspendLayout()
        Me.TableLayoutPanelRadiantPanels.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageRadiantPanels
        '
        Me.WizardPageRadiantPanels.AntiAlias = False
        Me.WizardPageRadiantPanels.AutoSize = True
        Me.WizardPageRadiantPanels.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageRadiantPanels.Controls.Add(Me.TableLayoutPanelRadiantPanels)
        Me.WizardPageRadiantPanels.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageRadiantPanels.Name = "WizardPageRadiantPanels"
        Me.WizardPageRadiantPanels.PageDescription = "Select the radiant panel types for each construction."
        Me.WizardPageRadiantPanels.PageTitle = "Radiant Panels"
        Me.WizardPageRadiantPanels.Size = New System.Drawing.Size(587, 414)
        '
        '
        '
        Me.WizardPageRadiantPanels.Style.Class = ""
        Me.WizardPageRadiantPanels.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageRadiantPanels.StyleMouseDown.Class = ""
        Me.WizardPageRadiantPanels.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageRadiantPanels.StyleMouseOver.Class = ""
        Me.WizardPageRadiantPanels.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageRadiantPanels.TabIndex = 15
        '
        'TableLayoutPanelRadiantPanels
        '
        Me.TableLayoutPanelRadiantPanels.AutoSize = True
        Me.TableLayoutPanelRadiantPanels.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelRadiantPanels.ColumnCount = 1
        Me.TableLayoutPanelRadiantPanels.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelRadiantPanels.Controls.Add(Me.TableLayoutPanel1, 0, 4)
        Me.TableLayoutPanelRadiantPanels.Controls.Add(Me.lblAboveGradePanels, 0, 0)
        Me.TableLayoutPanelRadiantPanels.Controls.Add(Me.AboveGradePanelSettingsControl, 0, 1)
        Me.TableLayoutPanelRadiantPanels.Controls.Add(Me.lblSlabBasePanels, 0, 2)
        Me.TableLayoutPanelRadiantPanels.Controls.Add(Me.BelowGradePanelSettingsControl, 0, 3)
        Me.TableLayoutPanelRadiantPanels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelRadiantPanels.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelRadiantPanels.Name = "TableLayoutPanelRadiantPanels"
        Me.TableLayoutPanelRadiantPanels.RowCount = 5
        Me.TableLayoutPanelRadiantPanels.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantPanels.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantPanels.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantPanels.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantPanels.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantPanels.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelRadiantPanels.Size = New System.Drawing.Size(587, 414)
        Me.TableLayoutPanelRadiantPanels.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.ComboBoxRadiantSettings, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelRadiantSettings, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOther, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFluidType2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FluidTypeComboBox, 1, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 314)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(394, 100)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'ComboBoxRadiantSettings
        '
        Me.ComboBoxRadiantSettings.DisplayMember = "Text"
        Me.ComboBoxRadiantSettings.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxRadiantSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRadiantSettings.FormattingEnabled = True
        Me.ComboBoxRadiantSettings.Items.AddRange(New Object() {Me.ComboItemVariable, Me.ComboItemFixed})
        Me.ComboBoxRadiantSettings.Location = New System.Drawing.Point(107, 76)
        Me.ComboBoxRadiantSettings.Name = "ComboBoxRadiantSettings"
        Me.ComboBoxRadiantSettings.Size = New System.Drawing.Size(284, 21)
        Me.ComboBoxRadiantSettings.TabIndex = 6
        '
        'ComboItemVariable
        '
        Me.ComboItemVariable.Text = "Variable ΔT's (Minimize pump sizes)"
        '
        'ComboItemFixed
        '
        Me.ComboItemFixed.Text = "Fixed ΔT's (Minimize panel temp variations)"
        '
        'LabelRadiantSettings
        '
        Me.LabelRadiantSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelRadiantSettings.AutoSize = True
        '
        '
        '
        Me.LabelRadiantSettings.BackgroundStyle.Class = ""
        Me.LabelRadiantSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelRadiantSettings.Location = New System.Drawing.Point(20, 76)
        Me.LabelRadiantSettings.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.LabelRadiantSettings.Name = "LabelRadiantSettings"
        Me.LabelRadiantSettings.Size = New System.Drawing.Size(81, 15)
        Me.LabelRadiantSettings.TabIndex = 57
        Me.LabelRadiantSettings.Text = "Radiant Setting:"
        Me.LabelRadiantSettings.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblOther
        '
        Me.lblOther.AutoSize = True
        '
        '
        '
        Me.lblOther.BackgroundStyle.Class = ""
        Me.lblOther.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblOther, 2)
        Me.lblOther.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOther.Location = New System.Drawing.Point(3, 15)
        Me.lblOther.Margin = New System.Windows.Forms.Padding(3, 15, 3, 10)
        Me.lblOther.Name = "lblOther"
        Me.lblOther.Size = New System.Drawing.Size(44, 21)
        Me.lblOther.TabIndex = 56
        Me.lblOther.Text = "Other"
        '
        'lblFluidType2
        '
        Me.lblFluidType2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFluidType2.AutoSize = True
        '
        '
        '
        Me.lblFluidType2.BackgroundStyle.Class = ""
        Me.lblFluidType2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFluidType2.Location = New System.Drawing.Point(44, 49)
        Me.lblFluidType2.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.lblFluidType2.Name = "lblFluidType2"
        Me.lblFluidType2.Size = New System.Drawing.Size(57, 15)
        Me.lblFluidType2.TabIndex = 28
        Me.lblFluidType2.Text = "Fluid Type:"
        Me.lblFluidType2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FluidTypeComboBox
        '
        Me.FluidTypeComboBox.DisplayMember = "Text"
        Me.FluidTypeComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.FluidTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FluidTypeComboBox.FormattingEnabled = True
        Me.FluidTypeComboBox.Location = New System.Drawing.Point(107, 49)
        Me.FluidTypeComboBox.Name = "FluidTypeComboBox"
        Me.FluidTypeComboBox.Size = New System.Drawing.Size(284, 21)
        Me.FluidTypeComboBox.TabIndex = 5
        '
        'lblAboveGradePanels
        '
        Me.lblAboveGradePanels.AutoSize = True
        '
        '
        '
        Me.lblAboveGradePanels.BackgroundStyle.Class = ""
        Me.lblAboveGradePanels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblAboveGradePanels.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboveGradePanels.Location = New System.Drawing.Point(3, 3)
        Me.lblAboveGradePanels.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lblAboveGradePanels.Name = "lblAboveGradePanels"
        Me.lblAboveGradePanels.Size = New System.Drawing.Size(155, 21)
        Me.lblAboveGradePanels.TabIndex = 53
        Me.lblAboveGradePanels.Text = "Above Grade Panels"
        '
        'AboveGradePanelSettingsControl
        '
        Me.AboveGradePanelSettingsControl.AutoSize = True
        Me.AboveGradePanelSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AboveGradePanelSettingsControl.Location = New System.Drawing.Point(20, 34)
        Me.AboveGradePanelSettingsControl.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.AboveGradePanelSettingsControl.Name = "AboveGradePanelSettingsControl"
        Me.AboveGradePanelSettingsControl.Show3DPictureBorder = True
        Me.AboveGradePanelSettingsControl.ShowCoveringRow = False
        Me.AboveGradePanelSettingsControl.ShowEnforceFixedDeltaRow = False
        Me.AboveGradePanelSettingsControl.ShowMaxLengthRow = False
        Me.AboveGradePanelSettingsControl.ShowPanelInsulationRow = False
        Me.AboveGradePanelSettingsControl.ShowTargetLengthRow = False
        Me.AboveGradePanelSettingsControl.Size = New System.Drawing.Size(567, 116)
        Me.AboveGradePanelSettingsControl.TabIndex = 2
        '
        'lblSlabBasePanels
        '
        '
        '
        '
        Me.lblSlabBasePanels.BackgroundStyle.Class = ""
        Me.lblSlabBasePanels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSlabBasePanels.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlabBasePanels.Location = New System.Drawing.Point(3, 165)
        Me.lblSlabBasePanels.Margin = New System.Windows.Forms.Padding(3, 15, 3, 10)
        Me.lblSlabBasePanels.Name = "lblSlabBasePanels"
        Me.lblSlabBasePanels.Size = New System.Drawing.Size(279, 23)
        Me.lblSlabBasePanels.TabIndex = 51
        Me.lblSlabBasePanels.Text = "Slab / Basement Panels"
        '
        'BelowGradePanelSettingsControl
        '
        Me.BelowGradePanelSettingsControl.AutoSize = True
        Me.BelowGradePanelSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BelowGradePanelSettingsControl.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BelowGradePanelSettingsControl.BackColor = System.Drawing.SystemColors.Control
        Me.BelowGradePanelSettingsControl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BelowGradePanelSettingsControl.Location = New System.Drawing.Point(20, 198)
        Me.BelowGradePanelSettingsControl.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.BelowGradePanelSettingsControl.Name = "BelowGradePanelSettingsControl"
        Me.BelowGradePanelSettingsControl.Show3DPictureBorder = True
        Me.BelowGradePanelSettingsControl.ShowCoveringRow = False
        Me.BelowGradePanelSettingsControl.ShowEnforceFixedDeltaRow = False
        Me.BelowGradePanelSettingsControl.ShowMaxLengthRow = False
        Me.BelowGradePanelSettingsControl.ShowPanelInsulationRow = False
        Me.BelowGradePanelSettingsControl.ShowTargetLengthRow = False
        Me.BelowGradePanelSettingsControl.Size = New System.Drawing.Size(567, 116)
        Me.BelowGradePanelSettingsControl.TabIndex = 3
        '
        'RadiantPanelsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageRadiantPanels)
        Me.Name = "RadiantPanelsControl"
        Me.Size = New System.Drawing.Size(590, 417)
        Me.WizardPageRadiantPanels.ResumeLayout(False)
        Me.WizardPageRadiantPanels.PerformLayout()
        Me.TableLayoutPanelRadiantPanels.ResumeLayout(False)
        Me.TableLayoutPanelRadiantPanels.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WizardPageRadiantPanels As DevComponents.DotNetBar.WizardPage
    Friend WithEvents FluidTypeComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblFluidType2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblOther As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblAboveGradePanels As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblSlabBasePanels As DevComponents.DotNetBar.LabelX
    Friend WithEvents AboveGradePanelSettingsControl As DefaultPanelSettingsControl
    Friend WithEvents BelowGradePanelSettingsControl As DefaultPanelSettingsControl
    Friend WithEvents TableLayoutPanel1 As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents TableLayoutPanelRadiantPanels As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents ComboBoxRadiantSettings As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboItemVariable As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItemFixed As DevComponents.Editors.ComboItem
    Friend WithEvents LabelRadiantSettings As DevComponents.DotNetBar.LabelX
End Class
End Namespace
