<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSModeCircuitAssignmentDialog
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SSModeCircuitAssignmentDialog))
        Me.Grid = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.ManifoldsComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ManifoldLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ClearSubManifoldsLinkLabel = New System.Windows.Forms.LinkLabel()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.DefaultCellStyle = DataGridViewCellStyle1
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.Grid.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.Grid.Location = New System.Drawing.Point(12, 109)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(776, 365)
        Me.Grid.TabIndex = 0
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.CausesValidation = False
        Me.CancelButton.Location = New System.Drawing.Point(713, 480)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 21
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(632, 480)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 20
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'ManifoldsComboBoxEx
        '
        Me.ManifoldsComboBoxEx.DisplayMember = "Text"
        Me.ManifoldsComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ManifoldsComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ManifoldsComboBoxEx.FormattingEnabled = True
        Me.ManifoldsComboBoxEx.ItemHeight = 14
        Me.ManifoldsComboBoxEx.Location = New System.Drawing.Point(119, 83)
        Me.ManifoldsComboBoxEx.Name = "ManifoldsComboBoxEx"
        Me.ManifoldsComboBoxEx.Size = New System.Drawing.Size(227, 20)
        Me.ManifoldsComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ManifoldsComboBoxEx.TabIndex = 22
        '
        'ManifoldLabelX
        '
        '
        '
        '
        Me.ManifoldLabelX.BackgroundStyle.Class = ""
        Me.ManifoldLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ManifoldLabelX.Location = New System.Drawing.Point(13, 82)
        Me.ManifoldLabelX.Name = "ManifoldLabelX"
        Me.ManifoldLabelX.Size = New System.Drawing.Size(100, 23)
        Me.ManifoldLabelX.TabIndex = 23
        Me.ManifoldLabelX.Text = "Manifold Location:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.LabelX2)
        Me.Panel1.Controls.Add(Me.LabelX1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(800, 76)
        Me.Panel1.TabIndex = 24
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.Location = New System.Drawing.Point(13, 12)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(227, 21)
        Me.LabelX2.TabIndex = 0
        Me.LabelX2.Text = "<b>Circuit to Manifold Assignment</b>"
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(13, 36)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(775, 34)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = resources.GetString("LabelX1.Text")
        Me.LabelX1.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX1.WordWrap = True
        '
        'ClearSubManifoldsLinkLabel
        '
        Me.ClearSubManifoldsLinkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearSubManifoldsLinkLabel.AutoSize = True
        Me.ClearSubManifoldsLinkLabel.Location = New System.Drawing.Point(687, 93)
        Me.ClearSubManifoldsLinkLabel.Name = "ClearSubManifoldsLinkLabel"
        Me.ClearSubManifoldsLinkLabel.Size = New System.Drawing.Size(105, 13)
        Me.ClearSubManifoldsLinkLabel.TabIndex = 25
        Me.ClearSubManifoldsLinkLabel.TabStop = True
        Me.ClearSubManifoldsLinkLabel.Text = "Reset Sub-Manifolds"
        '
        'SSModeCircuitAssignmentDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 513)
        Me.Controls.Add(Me.ClearSubManifoldsLinkLabel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ManifoldLabelX)
        Me.Controls.Add(Me.ManifoldsComboBoxEx)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.Grid)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SSModeCircuitAssignmentDialog"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manifold Assignment"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grid As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents ManifoldsComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ManifoldLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ClearSubManifoldsLinkLabel As LinkLabel
End Class
