<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJHotWaterPipesSettings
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.DataGridViewHotWaterPipes = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelSegmentLoss = New DevComponents.DotNetBar.LabelX()
        Me.LabelExposedLength = New DevComponents.DotNetBar.LabelX()
        Me.ButtonAddHotWaterPipe = New System.Windows.Forms.Button()
        Me.ButtonRemoveHotWaterPipe = New System.Windows.Forms.Button()
        CType(Me.DataGridViewHotWaterPipes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.Location = New System.Drawing.Point(3, 3)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(230, 23)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Hot Water Pipes"
        '
        'DataGridViewHotWaterPipes
        '
        Me.DataGridViewHotWaterPipes.AllowUserToAddRows = False
        Me.DataGridViewHotWaterPipes.AllowUserToDeleteRows = False
        Me.DataGridViewHotWaterPipes.AllowUserToResizeColumns = False
        Me.DataGridViewHotWaterPipes.AllowUserToResizeRows = False
        Me.DataGridViewHotWaterPipes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewHotWaterPipes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewHotWaterPipes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewHotWaterPipes.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewHotWaterPipes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridViewHotWaterPipes.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.DataGridViewHotWaterPipes.Location = New System.Drawing.Point(4, 3)
        Me.DataGridViewHotWaterPipes.Name = "DataGridViewHotWaterPipes"
        Me.DataGridViewHotWaterPipes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewHotWaterPipes.Size = New System.Drawing.Size(893, 189)
        Me.DataGridViewHotWaterPipes.TabIndex = 1
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(678, 198)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(117, 23)
        Me.LabelX2.TabIndex = 4
        Me.LabelX2.Text = "Total Exposed Length:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(678, 221)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(117, 23)
        Me.LabelX3.TabIndex = 5
        Me.LabelX3.Text = "Total Segment Loss:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LabelSegmentLoss)
        Me.Panel1.Controls.Add(Me.LabelExposedLength)
        Me.Panel1.Controls.Add(Me.DataGridViewHotWaterPipes)
        Me.Panel1.Controls.Add(Me.LabelX3)
        Me.Panel1.Controls.Add(Me.LabelX2)
        Me.Panel1.Location = New System.Drawing.Point(3, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(900, 249)
        Me.Panel1.TabIndex = 6
        '
        'LabelSegmentLoss
        '
        '
        '
        '
        Me.LabelSegmentLoss.BackgroundStyle.Class = ""
        Me.LabelSegmentLoss.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSegmentLoss.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSegmentLoss.Location = New System.Drawing.Point(801, 221)
        Me.LabelSegmentLoss.Name = "LabelSegmentLoss"
        Me.LabelSegmentLoss.Size = New System.Drawing.Size(95, 23)
        Me.LabelSegmentLoss.TabIndex = 10
        Me.LabelSegmentLoss.Text = "LabelSegmentLoss"
        Me.LabelSegmentLoss.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelExposedLength
        '
        '
        '
        '
        Me.LabelExposedLength.BackgroundStyle.Class = ""
        Me.LabelExposedLength.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelExposedLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExposedLength.Location = New System.Drawing.Point(801, 198)
        Me.LabelExposedLength.Name = "LabelExposedLength"
        Me.LabelExposedLength.Size = New System.Drawing.Size(95, 23)
        Me.LabelExposedLength.TabIndex = 9
        Me.LabelExposedLength.Text = "LabelExposedLength"
        Me.LabelExposedLength.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ButtonAddHotWaterPipe
        '
        Me.ButtonAddHotWaterPipe.Location = New System.Drawing.Point(130, 3)
        Me.ButtonAddHotWaterPipe.Name = "ButtonAddHotWaterPipe"
        Me.ButtonAddHotWaterPipe.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAddHotWaterPipe.TabIndex = 7
        Me.ButtonAddHotWaterPipe.Text = "Add"
        Me.ButtonAddHotWaterPipe.UseVisualStyleBackColor = True
        '
        'ButtonRemoveHotWaterPipe
        '
        Me.ButtonRemoveHotWaterPipe.Location = New System.Drawing.Point(211, 3)
        Me.ButtonRemoveHotWaterPipe.Name = "ButtonRemoveHotWaterPipe"
        Me.ButtonRemoveHotWaterPipe.Size = New System.Drawing.Size(75, 23)
        Me.ButtonRemoveHotWaterPipe.TabIndex = 8
        Me.ButtonRemoveHotWaterPipe.Text = "Remove"
        Me.ButtonRemoveHotWaterPipe.UseVisualStyleBackColor = True
        '
        'MJHotWaterPipesSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonRemoveHotWaterPipe)
        Me.Controls.Add(Me.ButtonAddHotWaterPipe)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "MJHotWaterPipesSettings"
        Me.Size = New System.Drawing.Size(907, 387)
        CType(Me.DataGridViewHotWaterPipes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DataGridViewHotWaterPipes As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelSegmentLoss As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelExposedLength As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonAddHotWaterPipe As Button
    Friend WithEvents ButtonRemoveHotWaterPipe As Button
End Class
