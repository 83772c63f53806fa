<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BuildingDataStepDataBound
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
        Me.UnitsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SummaryLabelX = New DevComponents.DotNetBar.LabelX()
        Me.DataGridViewX = New DevComponents.DotNetBar.Controls.DataGridViewX()
        CType(Me.DataGridViewX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UnitsLabelX
        '
        Me.UnitsLabelX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.UnitsLabelX.BackgroundStyle.Class = ""
        Me.UnitsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnitsLabelX.Location = New System.Drawing.Point(3, 254)
        Me.UnitsLabelX.Name = "UnitsLabelX"
        Me.UnitsLabelX.Size = New System.Drawing.Size(421, 23)
        Me.UnitsLabelX.TabIndex = 5
        Me.UnitsLabelX.Text = "LabelX1"
        '
        'SummaryLabelX
        '
        Me.SummaryLabelX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.SummaryLabelX.BackgroundStyle.Class = ""
        Me.SummaryLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SummaryLabelX.Location = New System.Drawing.Point(3, 2)
        Me.SummaryLabelX.Name = "SummaryLabelX"
        Me.SummaryLabelX.Size = New System.Drawing.Size(421, 23)
        Me.SummaryLabelX.TabIndex = 4
        Me.SummaryLabelX.Text = "LabelX1"
        '
        'DataGridViewX
        '
        Me.DataGridViewX.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewX.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewX.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewX.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridViewX.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.DataGridViewX.Location = New System.Drawing.Point(3, 28)
        Me.DataGridViewX.Name = "DataGridViewX"
        Me.DataGridViewX.Size = New System.Drawing.Size(421, 220)
        Me.DataGridViewX.TabIndex = 3
        '
        'BuildingDataStepDataBound
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UnitsLabelX)
        Me.Controls.Add(Me.SummaryLabelX)
        Me.Controls.Add(Me.DataGridViewX)
        Me.Name = "BuildingDataStepDataBound"
        Me.Size = New System.Drawing.Size(427, 278)
        CType(Me.DataGridViewX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UnitsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SummaryLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DataGridViewX As DevComponents.DotNetBar.Controls.DataGridViewX
End Class
