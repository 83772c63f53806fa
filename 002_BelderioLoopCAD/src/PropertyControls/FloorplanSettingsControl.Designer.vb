Imports DevComponents.DotNetBar.Controls

Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FloorplanSettingsControl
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
        Me.WizardPageFloorplanSettings = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelFloorplanSettings = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFPSettings = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelFloorplanSelection = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNumFP = New DevComponents.DotNetBar.LabelX()
        Me.lblSummary = New DevComponents.DotNetBar.LabelX()
        Me.NumFloorplansCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LowerFloorplanComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblSummaryTitle = New DevComponents.DotNetBar.LabelX()
        Me.lblLowerFP = New DevComponents.DotNetBar.LabelX()
        Me.WizardPageFloorplanSettings.SuspendLayout
        Me.TableLayoutPanelFloorplanSettings.SuspendLayout
        Me.TableLayoutPanelFloorplanSelection.SuspendLayout
        Me.SuspendLayout
        '
        'WizardPageFloorplanSettings
        '
        '
        'WizardPageFloorplanSettings.
        '
        Me.WizardPageFloorplanSettings.AntiAlias = false
        Me.WizardPageFloorplanSettings.AutoSize = true
        Me.WizardPageFloorplanSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageFloorplanSettings.Controls.Add(Me.TableLayoutPanelFloorplanSettings)
        Me.WizardPageFloorplanSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPageFloorplanSettings.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageFloorplanSettings.Name = "WizardPageFloorplanSettings"
        Me.WizardPageFloorplanSettings.PageDescription = "Specify the number of floorplans."
        Me.WizardPageFloorplanSettings.PageTitle = "Floorplans or Levels"
        Me.WizardPageFloorplanSettings.Size = New System.Drawing.Size(369, 120)
        '
        'WizardPageFloorplanSettings.
        '
        Me.WizardPageFloorplanSettings.Style.Class = ""
        Me.WizardPageFloorplanSettings.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageFloorplanSettings.StyleMouseDown.Class = ""
        Me.WizardPageFloorplanSettings.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageFloorplanSettings.StyleMouseOver.Class = ""
        Me.WizardPageFloorplanSettings.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageFloorplanSettings.TabIndex = 13
        '
        'TableLayoutPanelFloorplanSettings
        '
        Me.TableLayoutPanelFloorplanSettings.AutoSize = true
        Me.TableLayoutPanelFloorplanSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelFloorplanSettings.ColumnCount = 1
        Me.TableLayoutPanelFloorplanSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanelFloorplanSettings.Controls.Add(Me.lblFPSettings, 0, 0)
        Me.TableLayoutPanelFloorplanSettings.Controls.Add(Me.TableLayoutPanelFloorplanSelection, 0, 1)
        Me.TableLayoutPanelFloorplanSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelFloorplanSettings.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelFloorplanSettings.Name = "TableLayoutPanelFloorplanSettings"
        Me.TableLayoutPanelFloorplanSettings.RowCount = 4
        Me.TableLayoutPanelFloorplanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelFloorplanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelFloorplanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelFloorplanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelFloorplanSettings.Size = New System.Drawing.Size(369, 120)
        Me.TableLayoutPanelFloorplanSettings.TabIndex = 132
        '
        'lblFPSettings
        '
        Me.lblFPSettings.AutoSize = true
        '
        '
        '
        Me.lblFPSettings.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.lblFPSettings.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.lblFPSettings.BackgroundStyle.Class = ""
        Me.lblFPSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFPSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblFPSettings.Location = New System.Drawing.Point(3, 3)
        Me.lblFPSettings.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lblFPSettings.Name = "lblFPSettings"
        Me.lblFPSettings.Size = New System.Drawing.Size(137, 21)
        Me.lblFPSettings.TabIndex = 125
        Me.lblFPSettings.Text = "Floorplan Settings"
        '
        'TableLayoutPanelFloorplanSelection
        '
        Me.TableLayoutPanelFloorplanSelection.AutoSize = true
        Me.TableLayoutPanelFloorplanSelection.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelFloorplanSelection.ColumnCount = 2
        Me.TableLayoutPanelFloorplanSelection.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelFloorplanSelection.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelFloorplanSelection.Controls.Add(Me.lblNumFP, 0, 0)
        Me.TableLayoutPanelFloorplanSelection.Controls.Add(Me.lblSummary, 0, 3)
        Me.TableLayoutPanelFloorplanSelection.Controls.Add(Me.NumFloorplansCombo, 1, 0)
        Me.TableLayoutPanelFloorplanSelection.Controls.Add(Me.LowerFloorplanComboBox, 1, 1)
        Me.TableLayoutPanelFloorplanSelection.Controls.Add(Me.lblSummaryTitle, 0, 2)
        Me.TableLayoutPanelFloorplanSelection.Controls.Add(Me.lblLowerFP, 0, 1)
        Me.TableLayoutPanelFloorplanSelection.Location = New System.Drawing.Point(20, 34)
        Me.TableLayoutPanelFloorplanSelection.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.TableLayoutPanelFloorplanSelection.Name = "TableLayoutPanelFloorplanSelection"
        Me.TableLayoutPanelFloorplanSelection.RowCount = 4
        Me.TableLayoutPanelFloorplanSelection.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelFloorplanSelection.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelFloorplanSelection.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelFloorplanSelection.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelFloorplanSelection.Size = New System.Drawing.Size(349, 86)
        Me.TableLayoutPanelFloorplanSelection.TabIndex = 126
        '
        'lblNumFP
        '
        Me.lblNumFP.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblNumFP.AutoSize = true
        '
        '
        '
        Me.lblNumFP.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.lblNumFP.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.lblNumFP.BackgroundStyle.Class = ""
        Me.lblNumFP.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblNumFP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblNumFP.Location = New System.Drawing.Point(3, 3)
        Me.lblNumFP.Name = "lblNumFP"
        Me.lblNumFP.Size = New System.Drawing.Size(111, 15)
        Me.lblNumFP.TabIndex = 126
        Me.lblNumFP.Text = "Number of Floorplans:"
        '
        'lblSummary
        '
        Me.lblSummary.AutoSize = true
        '
        '
        '
        Me.lblSummary.BackgroundStyle.Class = ""
        Me.lblSummary.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelFloorplanSelection.SetColumnSpan(Me.lblSummary, 2)
        Me.lblSummary.Location = New System.Drawing.Point(20, 83)
        Me.lblSummary.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(0, 0)
        Me.lblSummary.TabIndex = 131
        Me.lblSummary.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblSummary.WordWrap = true
        '
        'NumFloorplansCombo
        '
        Me.NumFloorplansCombo.DisplayMember = "Text"
        Me.NumFloorplansCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.NumFloorplansCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NumFloorplansCombo.FormattingEnabled = true
        Me.NumFloorplansCombo.ItemHeight = 14
        Me.NumFloorplansCombo.Location = New System.Drawing.Point(120, 3)
        Me.NumFloorplansCombo.Name = "NumFloorplansCombo"
        Me.NumFloorplansCombo.Size = New System.Drawing.Size(77, 20)
        Me.NumFloorplansCombo.TabIndex = 128
        '
        'LowerFloorplanComboBox
        '
        Me.LowerFloorplanComboBox.DisplayMember = "Text"
        Me.LowerFloorplanComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LowerFloorplanComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LowerFloorplanComboBox.FormattingEnabled = true
        Me.LowerFloorplanComboBox.ItemHeight = 14
        Me.LowerFloorplanComboBox.Location = New System.Drawing.Point(120, 29)
        Me.LowerFloorplanComboBox.Name = "LowerFloorplanComboBox"
        Me.LowerFloorplanComboBox.Size = New System.Drawing.Size(226, 20)
        Me.LowerFloorplanComboBox.TabIndex = 129
        '
        'lblSummaryTitle
        '
        Me.lblSummaryTitle.AutoSize = true
        '
        '
        '
        Me.lblSummaryTitle.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.lblSummaryTitle.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.lblSummaryTitle.BackgroundStyle.Class = ""
        Me.lblSummaryTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelFloorplanSelection.SetColumnSpan(Me.lblSummaryTitle, 2)
        Me.lblSummaryTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblSummaryTitle.Location = New System.Drawing.Point(3, 62)
        Me.lblSummaryTitle.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.lblSummaryTitle.Name = "lblSummaryTitle"
        Me.lblSummaryTitle.Size = New System.Drawing.Size(159, 15)
        Me.lblSummaryTitle.TabIndex = 130
        Me.lblSummaryTitle.Text = "Generated Floorplan Summary"
        '
        'lblLowerFP
        '
        Me.lblLowerFP.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblLowerFP.AutoSize = true
        '
        '
        '
        Me.lblLowerFP.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.lblLowerFP.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.lblLowerFP.BackgroundStyle.Class = ""
        Me.lblLowerFP.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblLowerFP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblLowerFP.Location = New System.Drawing.Point(30, 29)
        Me.lblLowerFP.Name = "lblLowerFP"
        Me.lblLowerFP.Size = New System.Drawing.Size(84, 15)
        Me.lblLowerFP.TabIndex = 127
        Me.lblLowerFP.Text = "Lower Floorplan:"
        '
        'FloorplanSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = true
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageFloorplanSettings)
        Me.Name = "FloorplanSettingsPage"
        Me.Size = New System.Drawing.Size(369, 120)
        Me.WizardPageFloorplanSettings.ResumeLayout(false)
        Me.WizardPageFloorplanSettings.PerformLayout
        Me.TableLayoutPanelFloorplanSettings.ResumeLayout(false)
        Me.TableLayoutPanelFloorplanSettings.PerformLayout
        Me.TableLayoutPanelFloorplanSelection.ResumeLayout(false)
        Me.TableLayoutPanelFloorplanSelection.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents WizardPageFloorplanSettings As DevComponents.DotNetBar.WizardPage
    Friend WithEvents lblSummary As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumFloorplansCombo As ComboBoxEx
    Friend WithEvents LowerFloorplanComboBox As ComboBoxEx
    Friend WithEvents lblSummaryTitle As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblLowerFP As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblNumFP As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblFPSettings As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelFloorplanSettings As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanelFloorplanSelection As System.Windows.Forms.TableLayoutPanel
End Class
End Namespace
