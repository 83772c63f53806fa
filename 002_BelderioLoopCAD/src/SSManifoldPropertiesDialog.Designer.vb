<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSManifoldPropertiesDialog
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
        Me.OKButton = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ManifoldTabPage = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.ManifoldNameTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ManifoldTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.TotalFlowLabel = New Belderio.UI.MeasureLabel()
        Me.SRTabPage = New System.Windows.Forms.TabPage()
        Me.SupplyReturnSelectionControl1 = New Belderio.LoopCAD.SupplyReturn.SupplyReturnSelectionControl()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.ManifoldTabPage.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SRTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(521, 502)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.ManifoldTabPage)
        Me.TabControl1.Controls.Add(Me.SRTabPage)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(667, 484)
        Me.TabControl1.TabIndex = 2
        '
        'ManifoldTabPage
        '
        Me.ManifoldTabPage.Controls.Add(Me.TableLayoutPanel1)
        Me.ManifoldTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ManifoldTabPage.Name = "ManifoldTabPage"
        Me.ManifoldTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ManifoldTabPage.Size = New System.Drawing.Size(659, 458)
        Me.ManifoldTabPage.TabIndex = 0
        Me.ManifoldTabPage.Text = "Manifold"
        Me.ManifoldTabPage.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX6, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ManifoldNameTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ManifoldTextBox, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TotalFlowLabel, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 17)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(647, 263)
        Me.TableLayoutPanel1.TabIndex = 24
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
        Me.LabelX6.Location = New System.Drawing.Point(108, 3)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.PaddingRight = 4
        Me.LabelX6.Size = New System.Drawing.Size(39, 15)
        Me.LabelX6.TabIndex = 9
        Me.LabelX6.Text = "Name:"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ManifoldNameTextBox
        '
        '
        '
        '
        Me.ManifoldNameTextBox.Border.Class = "TextBoxBorder"
        Me.ManifoldNameTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ManifoldNameTextBox.Location = New System.Drawing.Point(150, 0)
        Me.ManifoldNameTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ManifoldNameTextBox.Name = "ManifoldNameTextBox"
        Me.ManifoldNameTextBox.Size = New System.Drawing.Size(313, 20)
        Me.ManifoldNameTextBox.TabIndex = 18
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
        Me.LabelX1.Location = New System.Drawing.Point(68, 33)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.PaddingRight = 4
        Me.LabelX1.Size = New System.Drawing.Size(79, 15)
        Me.LabelX1.TabIndex = 9
        Me.LabelX1.Text = "Manifold Type:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ManifoldTextBox
        '
        Me.ManifoldTextBox.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.ManifoldTextBox.Border.Class = "TextBoxBorder"
        Me.ManifoldTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ManifoldTextBox.ButtonCustom.Text = "..."
        Me.ManifoldTextBox.ButtonCustom.Visible = True
        Me.ManifoldTextBox.Location = New System.Drawing.Point(150, 30)
        Me.ManifoldTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ManifoldTextBox.Name = "ManifoldTextBox"
        Me.ManifoldTextBox.ReadOnly = True
        Me.ManifoldTextBox.Size = New System.Drawing.Size(313, 20)
        Me.ManifoldTextBox.TabIndex = 8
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
        Me.LabelX4.Location = New System.Drawing.Point(87, 63)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.PaddingRight = 4
        Me.LabelX4.Size = New System.Drawing.Size(60, 15)
        Me.LabelX4.TabIndex = 14
        Me.LabelX4.Text = "Total Flow:"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TotalFlowLabel
        '
        Me.TotalFlowLabel.AutoSize = True
        Me.TotalFlowLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalFlowLabel.Location = New System.Drawing.Point(150, 60)
        Me.TotalFlowLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TotalFlowLabel.Name = "TotalFlowLabel"
        Me.TotalFlowLabel.Size = New System.Drawing.Size(200, 23)
        Me.TotalFlowLabel.TabIndex = 21
        '
        'SRTabPage
        '
        Me.SRTabPage.Controls.Add(Me.SupplyReturnSelectionControl1)
        Me.SRTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SRTabPage.Name = "SRTabPage"
        Me.SRTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SRTabPage.Size = New System.Drawing.Size(659, 458)
        Me.SRTabPage.TabIndex = 1
        Me.SRTabPage.Text = "Supply/Return Piping"
        Me.SRTabPage.UseVisualStyleBackColor = True
        '
        'SupplyReturnSelectionControl1
        '
        Me.SupplyReturnSelectionControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SupplyReturnSelectionControl1.Location = New System.Drawing.Point(3, 13)
        Me.SupplyReturnSelectionControl1.Name = "SupplyReturnSelectionControl1"
        Me.SupplyReturnSelectionControl1.Size = New System.Drawing.Size(650, 431)
        Me.SupplyReturnSelectionControl1.TabIndex = 0
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(602, 502)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'SSManifoldPropertiesDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(689, 532)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OKButton)
        Me.Name = "SSManifoldPropertiesDialog"
        Me.ShowIcon = False
        Me.Text = "Manifold Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.ManifoldTabPage.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.SRTabPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents OKButton As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents SRTabPage As TabPage
    Friend WithEvents CancelButton As Button
    Friend WithEvents ManifoldTabPage As TabPage
    Friend WithEvents SupplyReturnSelectionControl1 As SupplyReturn.SupplyReturnSelectionControl
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ManifoldNameTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ManifoldTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalFlowLabel As Belderio.UI.MeasureLabel
End Class
