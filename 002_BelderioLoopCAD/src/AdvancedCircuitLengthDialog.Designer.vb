<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedCircuitLengthDialog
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.DataGridViewX1 = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.CircuitNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurrentLength = New Belderio.UI.MeasureDataViewColumn()
        Me.CustomLength = New Belderio.UI.MeasureDataViewColumn()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.MyCancelButton = New System.Windows.Forms.Button()
        Me.TargetLengthInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.ClearLabel = New DevComponents.DotNetBar.LabelX()
        CType(Me.DataGridViewX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelX1
        '
        Me.LabelX1.Location = New System.Drawing.Point(13, 12)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(121, 21)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Custom Target Length:"
        '
        'DataGridViewX1
        '
        Me.DataGridViewX1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewX1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CircuitNum, Me.CurrentLength, Me.CustomLength})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewX1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewX1.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.DataGridViewX1.Location = New System.Drawing.Point(22, 112)
        Me.DataGridViewX1.Name = "DataGridViewX1"
        Me.DataGridViewX1.Size = New System.Drawing.Size(298, 55)
        Me.DataGridViewX1.TabIndex = 2
        Me.DataGridViewX1.Visible = False
        '
        'CircuitNum
        '
        Me.CircuitNum.DataPropertyName = "CircuitNum"
        Me.CircuitNum.HeaderText = "#"
        Me.CircuitNum.Name = "CircuitNum"
        Me.CircuitNum.ReadOnly = True
        Me.CircuitNum.Width = 50
        '
        'CurrentLength
        '
        Me.CurrentLength.DataPropertyName = "CircuitLength"
        Me.CurrentLength.HeaderText = "CurrentLength"
        Me.CurrentLength.InputTemplate = Nothing
        Me.CurrentLength.Name = "CurrentLength"
        '
        'CustomLength
        '
        Me.CustomLength.DataPropertyName = "TargetLength"
        Me.CustomLength.HeaderText = "CustomLength"
        Me.CustomLength.InputTemplate = Nothing
        Me.CustomLength.Name = "CustomLength"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(219, 59)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'MyCancelButton
        '
        Me.MyCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyCancelButton.Location = New System.Drawing.Point(300, 59)
        Me.MyCancelButton.Name = "MyCancelButton"
        Me.MyCancelButton.Size = New System.Drawing.Size(75, 23)
        Me.MyCancelButton.TabIndex = 4
        Me.MyCancelButton.Text = "Cancel"
        Me.MyCancelButton.UseVisualStyleBackColor = True
        '
        'TargetLengthInputBox
        '
        Me.TargetLengthInputBox.AdditionalText = Nothing
        Me.TargetLengthInputBox.AutoSize = True
        Me.TargetLengthInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TargetLengthInputBox.Location = New System.Drawing.Point(137, 14)
        Me.TargetLengthInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.TargetLengthInputBox.Name = "TargetLengthInputBox"
        Me.TargetLengthInputBox.ShowButton = False
        Me.TargetLengthInputBox.Size = New System.Drawing.Size(146, 22)
        Me.TargetLengthInputBox.TabIndex = 5
        Me.TargetLengthInputBox.Template = Nothing
        Me.TargetLengthInputBox.TextBoxWidth = 105
        Me.TargetLengthInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.TargetLengthInputBox.WatermarkEnabled = True
        Me.TargetLengthInputBox.WatermarkFont = Nothing
        Me.TargetLengthInputBox.WaterMarkText = ""
        '
        'ClearLabel
        '
        Me.ClearLabel.Location = New System.Drawing.Point(300, 12)
        Me.ClearLabel.Name = "ClearLabel"
        Me.ClearLabel.Size = New System.Drawing.Size(75, 23)
        Me.ClearLabel.TabIndex = 6
        Me.ClearLabel.Text = "<a>Clear</a>"
        '
        'AdvancedCircuitLengthDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(387, 94)
        Me.Controls.Add(Me.ClearLabel)
        Me.Controls.Add(Me.TargetLengthInputBox)
        Me.Controls.Add(Me.MyCancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.DataGridViewX1)
        Me.Controls.Add(Me.LabelX1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedCircuitLengthDialog"
        Me.Text = "Advanced Circuit Length Customization"
        CType(Me.DataGridViewX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DataGridViewX1 As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents OkButton As Button
    Friend WithEvents MyCancelButton As Button
    Friend WithEvents TargetLengthInputBox As UI.MeasureInputTextBox
    Friend WithEvents CircuitNum As DataGridViewTextBoxColumn
    Friend WithEvents CurrentLength As UI.MeasureDataViewColumn
    Friend WithEvents CustomLength As UI.MeasureDataViewColumn
    Friend WithEvents ClearLabel As DevComponents.DotNetBar.LabelX
End Class
