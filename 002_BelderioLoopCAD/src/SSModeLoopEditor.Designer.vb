<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSModeLoopEditor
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Grid = New DevComponents.DotNetBar.Controls.DataGridViewX
        Me.NumCircuitsLabelX = New DevComponents.DotNetBar.LabelX
        Me.IsMultiSpacingCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.CircuitAreaLabelX = New DevComponents.DotNetBar.LabelX
        Me.RoomAreaLabelX = New DevComponents.DotNetBar.LabelX
        Me.UnheatedAreaLabelX = New DevComponents.DotNetBar.LabelX
        Me.CoveredAreaLabelX = New DevComponents.DotNetBar.LabelX
        Me.NumberOfCircuitsIntegerInput = New DevComponents.Editors.IntegerInput
        Me.ResetLinkLabel = New System.Windows.Forms.LinkLabel
        Me.OKButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.CoveredAreaNoteLabelX = New DevComponents.DotNetBar.LabelX
        Me.CoveredAreaMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox
        Me.UnheatedAreaMeasureLabel = New Belderio.UI.MeasureLabel
        Me.RoomAreaMeasureLabel = New Belderio.UI.MeasureLabel
        Me.CircuitAreaMeasureLabel = New Belderio.UI.MeasureLabel
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.DialogTitleLabelX = New DevComponents.DotNetBar.LabelX
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.SetPanelSpacingLinkLabel = New System.Windows.Forms.LinkLabel
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumberOfCircuitsIntegerInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.AllowUserToOrderColumns = True
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.DefaultCellStyle = DataGridViewCellStyle1
        Me.Grid.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.Grid.Location = New System.Drawing.Point(4, 92)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(933, 412)
        Me.Grid.TabIndex = 0
        '
        'NumCircuitsLabelX
        '
        Me.NumCircuitsLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.NumCircuitsLabelX.BackgroundStyle.Class = ""
        Me.NumCircuitsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumCircuitsLabelX.Location = New System.Drawing.Point(12, 510)
        Me.NumCircuitsLabelX.Name = "NumCircuitsLabelX"
        Me.NumCircuitsLabelX.Size = New System.Drawing.Size(106, 23)
        Me.NumCircuitsLabelX.TabIndex = 1
        Me.NumCircuitsLabelX.Text = "Number of Circuits:"
        '
        'IsMultiSpacingCheckBoxX
        '
        Me.IsMultiSpacingCheckBoxX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsMultiSpacingCheckBoxX.AutoSize = True
        '
        '
        '
        Me.IsMultiSpacingCheckBoxX.BackgroundStyle.Class = ""
        Me.IsMultiSpacingCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IsMultiSpacingCheckBoxX.Location = New System.Drawing.Point(757, 513)
        Me.IsMultiSpacingCheckBoxX.Name = "IsMultiSpacingCheckBoxX"
        Me.IsMultiSpacingCheckBoxX.Size = New System.Drawing.Size(180, 15)
        Me.IsMultiSpacingCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.IsMultiSpacingCheckBoxX.TabIndex = 4
        Me.IsMultiSpacingCheckBoxX.Text = "Enable multiple spacing settings"
        '
        'CircuitAreaLabelX
        '
        Me.CircuitAreaLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CircuitAreaLabelX.BackgroundStyle.Class = ""
        Me.CircuitAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitAreaLabelX.Location = New System.Drawing.Point(12, 539)
        Me.CircuitAreaLabelX.Name = "CircuitAreaLabelX"
        Me.CircuitAreaLabelX.Size = New System.Drawing.Size(122, 23)
        Me.CircuitAreaLabelX.TabIndex = 5
        Me.CircuitAreaLabelX.Text = "Heated Area:"
        '
        'RoomAreaLabelX
        '
        Me.RoomAreaLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.RoomAreaLabelX.BackgroundStyle.Class = ""
        Me.RoomAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RoomAreaLabelX.Location = New System.Drawing.Point(12, 567)
        Me.RoomAreaLabelX.Name = "RoomAreaLabelX"
        Me.RoomAreaLabelX.Size = New System.Drawing.Size(122, 23)
        Me.RoomAreaLabelX.TabIndex = 6
        Me.RoomAreaLabelX.Text = "Room Area:"
        '
        'UnheatedAreaLabelX
        '
        Me.UnheatedAreaLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.UnheatedAreaLabelX.BackgroundStyle.Class = ""
        Me.UnheatedAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnheatedAreaLabelX.Location = New System.Drawing.Point(12, 595)
        Me.UnheatedAreaLabelX.Name = "UnheatedAreaLabelX"
        Me.UnheatedAreaLabelX.Size = New System.Drawing.Size(142, 23)
        Me.UnheatedAreaLabelX.TabIndex = 7
        Me.UnheatedAreaLabelX.Text = "Unheated Area w/o Loops:"
        '
        'CoveredAreaLabelX
        '
        Me.CoveredAreaLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CoveredAreaLabelX.BackgroundStyle.Class = ""
        Me.CoveredAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoveredAreaLabelX.Location = New System.Drawing.Point(12, 623)
        Me.CoveredAreaLabelX.Name = "CoveredAreaLabelX"
        Me.CoveredAreaLabelX.Size = New System.Drawing.Size(75, 23)
        Me.CoveredAreaLabelX.TabIndex = 8
        Me.CoveredAreaLabelX.Text = "Covered Area:"
        '
        'NumberOfCircuitsIntegerInput
        '
        Me.NumberOfCircuitsIntegerInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.NumberOfCircuitsIntegerInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.NumberOfCircuitsIntegerInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.NumberOfCircuitsIntegerInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.NumberOfCircuitsIntegerInput.Location = New System.Drawing.Point(175, 513)
        Me.NumberOfCircuitsIntegerInput.MaxValue = 2000
        Me.NumberOfCircuitsIntegerInput.MinValue = 1
        Me.NumberOfCircuitsIntegerInput.Name = "NumberOfCircuitsIntegerInput"
        Me.NumberOfCircuitsIntegerInput.ShowUpDown = True
        Me.NumberOfCircuitsIntegerInput.Size = New System.Drawing.Size(122, 20)
        Me.NumberOfCircuitsIntegerInput.TabIndex = 16
        Me.NumberOfCircuitsIntegerInput.Value = 1
        '
        'ResetLinkLabel
        '
        Me.ResetLinkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetLinkLabel.AutoSize = True
        Me.ResetLinkLabel.Location = New System.Drawing.Point(771, 567)
        Me.ResetLinkLabel.Name = "ResetLinkLabel"
        Me.ResetLinkLabel.Size = New System.Drawing.Size(156, 13)
        Me.ResetLinkLabel.TabIndex = 17
        Me.ResetLinkLabel.TabStop = True
        Me.ResetLinkLabel.Text = "Reset Heated Area and Circuits"
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(774, 648)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 18
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.CausesValidation = False
        Me.CancelButton.Location = New System.Drawing.Point(855, 648)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 19
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'CoveredAreaNoteLabelX
        '
        Me.CoveredAreaNoteLabelX.AutoSize = True
        '
        '
        '
        Me.CoveredAreaNoteLabelX.BackgroundStyle.Class = ""
        Me.CoveredAreaNoteLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoveredAreaNoteLabelX.Location = New System.Drawing.Point(349, 627)
        Me.CoveredAreaNoteLabelX.Name = "CoveredAreaNoteLabelX"
        Me.CoveredAreaNoteLabelX.Size = New System.Drawing.Size(197, 15)
        Me.CoveredAreaNoteLabelX.TabIndex = 21
        Me.CoveredAreaNoteLabelX.Text = "(Area with circuits covered by an object)"
        '
        'CoveredAreaMeasureInputTextBox
        '
        Me.CoveredAreaMeasureInputTextBox.AdditionalText = Nothing
        Me.CoveredAreaMeasureInputTextBox.AllowEmpty = True
        Me.CoveredAreaMeasureInputTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CoveredAreaMeasureInputTextBox.Location = New System.Drawing.Point(175, 624)
        Me.CoveredAreaMeasureInputTextBox.Name = "CoveredAreaMeasureInputTextBox"
        Me.CoveredAreaMeasureInputTextBox.ShowButton = False
        Me.CoveredAreaMeasureInputTextBox.ShowUnits = True
        Me.CoveredAreaMeasureInputTextBox.Size = New System.Drawing.Size(200, 20)
        Me.CoveredAreaMeasureInputTextBox.TabIndex = 12
        Me.CoveredAreaMeasureInputTextBox.Template = Nothing
        Me.CoveredAreaMeasureInputTextBox.TextBoxWidth = 125
        Me.CoveredAreaMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CoveredAreaMeasureInputTextBox.WatermarkEnabled = True
        Me.CoveredAreaMeasureInputTextBox.WatermarkFont = Nothing
        Me.CoveredAreaMeasureInputTextBox.WaterMarkText = ""
        '
        'UnheatedAreaMeasureLabel
        '
        Me.UnheatedAreaMeasureLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UnheatedAreaMeasureLabel.AutoSize = True
        Me.UnheatedAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UnheatedAreaMeasureLabel.Location = New System.Drawing.Point(175, 595)
        Me.UnheatedAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.UnheatedAreaMeasureLabel.Name = "UnheatedAreaMeasureLabel"
        Me.UnheatedAreaMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.UnheatedAreaMeasureLabel.TabIndex = 11
        '
        'RoomAreaMeasureLabel
        '
        Me.RoomAreaMeasureLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RoomAreaMeasureLabel.AutoSize = True
        Me.RoomAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RoomAreaMeasureLabel.Location = New System.Drawing.Point(175, 567)
        Me.RoomAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RoomAreaMeasureLabel.Name = "RoomAreaMeasureLabel"
        Me.RoomAreaMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RoomAreaMeasureLabel.TabIndex = 10
        '
        'CircuitAreaMeasureLabel
        '
        Me.CircuitAreaMeasureLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CircuitAreaMeasureLabel.AutoSize = True
        Me.CircuitAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CircuitAreaMeasureLabel.Location = New System.Drawing.Point(175, 539)
        Me.CircuitAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CircuitAreaMeasureLabel.Name = "CircuitAreaMeasureLabel"
        Me.CircuitAreaMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.CircuitAreaMeasureLabel.TabIndex = 9
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(12, 655)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(400, 23)
        Me.LabelX2.TabIndex = 22
        Me.LabelX2.Text = "*Leader Length x2 will be added to the Total Length. "
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.DialogTitleLabelX)
        Me.Panel1.Controls.Add(Me.LabelX3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(942, 86)
        Me.Panel1.TabIndex = 23
        '
        'DialogTitleLabelX
        '
        '
        '
        '
        Me.DialogTitleLabelX.BackgroundStyle.Class = ""
        Me.DialogTitleLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DialogTitleLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DialogTitleLabelX.Location = New System.Drawing.Point(12, 15)
        Me.DialogTitleLabelX.Name = "DialogTitleLabelX"
        Me.DialogTitleLabelX.Size = New System.Drawing.Size(425, 23)
        Me.DialogTitleLabelX.TabIndex = 1
        Me.DialogTitleLabelX.Text = "<b>Customize Circuits</b>"
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(12, 40)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(910, 23)
        Me.LabelX3.TabIndex = 0
        Me.LabelX3.Text = "Edit the circuit details for the selected radiant panel. Click the 'Spacing Setti" & _
            "ngs’ link for assistance with setting multiple spacings."
        '
        'SetPanelSpacingLinkLabel
        '
        Me.SetPanelSpacingLinkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetPanelSpacingLinkLabel.AutoSize = True
        Me.SetPanelSpacingLinkLabel.Location = New System.Drawing.Point(843, 541)
        Me.SetPanelSpacingLinkLabel.Name = "SetPanelSpacingLinkLabel"
        Me.SetPanelSpacingLinkLabel.Size = New System.Drawing.Size(87, 13)
        Me.SetPanelSpacingLinkLabel.TabIndex = 24
        Me.SetPanelSpacingLinkLabel.TabStop = True
        Me.SetPanelSpacingLinkLabel.Text = "Spacing Settings"
        '
        'SSModeLoopEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(942, 681)
        Me.Controls.Add(Me.SetPanelSpacingLinkLabel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.CoveredAreaNoteLabelX)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ResetLinkLabel)
        Me.Controls.Add(Me.NumberOfCircuitsIntegerInput)
        Me.Controls.Add(Me.CoveredAreaMeasureInputTextBox)
        Me.Controls.Add(Me.UnheatedAreaMeasureLabel)
        Me.Controls.Add(Me.RoomAreaMeasureLabel)
        Me.Controls.Add(Me.CircuitAreaMeasureLabel)
        Me.Controls.Add(Me.CoveredAreaLabelX)
        Me.Controls.Add(Me.UnheatedAreaLabelX)
        Me.Controls.Add(Me.RoomAreaLabelX)
        Me.Controls.Add(Me.CircuitAreaLabelX)
        Me.Controls.Add(Me.IsMultiSpacingCheckBoxX)
        Me.Controls.Add(Me.NumCircuitsLabelX)
        Me.Controls.Add(Me.Grid)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SSModeLoopEditor"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Circuit Editor"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumberOfCircuitsIntegerInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Grid As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents NumCircuitsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents IsMultiSpacingCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CircuitAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RoomAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents UnheatedAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoveredAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RoomAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents UnheatedAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents CoveredAreaMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents NumberOfCircuitsIntegerInput As DevComponents.Editors.IntegerInput
    Friend WithEvents ResetLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents CoveredAreaNoteLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DialogTitleLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SetPanelSpacingLinkLabel As System.Windows.Forms.LinkLabel

End Class
