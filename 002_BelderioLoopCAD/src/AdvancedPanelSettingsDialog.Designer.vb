<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedPanelSettingsDialog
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
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SlabMaterialTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.SlabConductivityLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ResetDefaultLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DialogInfoLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.58974!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 81.41026!))
        Me.TableLayoutPanel1.Controls.Add(Me.SlabMaterialTextBoxX, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SlabConductivityLabelX, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 72)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(468, 179)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'SlabMaterialTextBoxX
        '
        Me.SlabMaterialTextBoxX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SlabMaterialTextBoxX.BackColor = System.Drawing.SystemColors.Window
        Me.SlabMaterialTextBoxX.Border.Class = "TextBoxBorder"
        Me.SlabMaterialTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlabMaterialTextBoxX.ButtonCustom.Visible = True
        Me.SlabMaterialTextBoxX.Location = New System.Drawing.Point(86, 0)
        Me.SlabMaterialTextBoxX.Margin = New System.Windows.Forms.Padding(0)
        Me.SlabMaterialTextBoxX.Name = "SlabMaterialTextBoxX"
        Me.SlabMaterialTextBoxX.ReadOnly = True
        Me.SlabMaterialTextBoxX.Size = New System.Drawing.Size(382, 20)
        Me.SlabMaterialTextBoxX.TabIndex = 18
        '
        'SlabConductivityLabelX
        '
        Me.SlabConductivityLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SlabConductivityLabelX.AntiAlias = False
        Me.SlabConductivityLabelX.AutoSize = True
        '
        '
        '
        Me.SlabConductivityLabelX.BackgroundStyle.Class = ""
        Me.SlabConductivityLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlabConductivityLabelX.Location = New System.Drawing.Point(13, 3)
        Me.SlabConductivityLabelX.Name = "SlabConductivityLabelX"
        Me.SlabConductivityLabelX.Size = New System.Drawing.Size(70, 15)
        Me.SlabConductivityLabelX.TabIndex = 0
        Me.SlabConductivityLabelX.Text = "Slab Material:"
        Me.SlabConductivityLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(409, 274)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(328, 274)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'ResetDefaultLinkLabel
        '
        Me.ResetDefaultLinkLabel.AutoSize = True
        Me.ResetDefaultLinkLabel.Location = New System.Drawing.Point(9, 254)
        Me.ResetDefaultLinkLabel.Name = "ResetDefaultLinkLabel"
        Me.ResetDefaultLinkLabel.Size = New System.Drawing.Size(72, 13)
        Me.ResetDefaultLinkLabel.TabIndex = 3
        Me.ResetDefaultLinkLabel.TabStop = True
        Me.ResetDefaultLinkLabel.Text = "Reset Default"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.DialogInfoLabelX)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(492, 66)
        Me.Panel1.TabIndex = 4
        '
        'DialogInfoLabelX
        '
        '
        '
        '
        Me.DialogInfoLabelX.BackgroundStyle.Class = ""
        Me.DialogInfoLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DialogInfoLabelX.Location = New System.Drawing.Point(12, 8)
        Me.DialogInfoLabelX.Name = "DialogInfoLabelX"
        Me.DialogInfoLabelX.Size = New System.Drawing.Size(468, 51)
        Me.DialogInfoLabelX.TabIndex = 5
        Me.DialogInfoLabelX.Text = "Place comment here"
        Me.DialogInfoLabelX.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'AdvancedPanelSettingsDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 304)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ResetDefaultLinkLabel)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedPanelSettingsDialog"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advanced Panel Settings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents SlabConductivityLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SlabMaterialTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ResetDefaultLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DialogInfoLabelX As DevComponents.DotNetBar.LabelX

End Class
