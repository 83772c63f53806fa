<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiTubeSpacingDialog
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lblMultiTubeSpace = New DevComponents.DotNetBar.LabelX()
        Me.lblDescription = New DevComponents.DotNetBar.LabelX()
        Me.lblNo2 = New DevComponents.DotNetBar.LabelX()
        Me.lblNo1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.lblTubeSpacing1 = New DevComponents.DotNetBar.LabelX()
        Me.lblArea = New DevComponents.DotNetBar.LabelX()
        Me.lblTotalArea = New DevComponents.DotNetBar.LabelX()
        Me.lblAvgSpace = New DevComponents.DotNetBar.LabelX()
        Me.lblCaption = New DevComponents.DotNetBar.LabelX()
        Me.DialogHelpButton = New System.Windows.Forms.Button()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.lblNumCircuits = New DevComponents.DotNetBar.LabelX()
        Me.lblAreaRatio1Value = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.lblAreaRatio2Value = New DevComponents.DotNetBar.LabelX()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.MeasureLabelAvgLength = New Belderio.UI.MeasureLabel()
        Me.MeasureLabelAvgSpacing = New Belderio.UI.MeasureLabel()
        Me.MeasureLabelTotalArea = New Belderio.UI.MeasureLabel()
        Me.MeasureLabelLength1 = New Belderio.UI.MeasureLabel()
        Me.MeasureInputArea1 = New Belderio.UI.MeasureInputTextBox()
        Me.MeasureInputTubeSpace1 = New Belderio.UI.MeasureInputComboBox()
        Me.MeasureLabelLength2 = New Belderio.UI.MeasureLabel()
        Me.MeasureInputTubeSpace2 = New Belderio.UI.MeasureInputComboBox()
        Me.MeasureInputArea2 = New Belderio.UI.MeasureInputTextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.CausesValidation = False
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(408, 306)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 6
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.CausesValidation = False
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 7
        Me.Cancel_Button.Text = "Cancel"
        '
        'lblMultiTubeSpace
        '
        Me.lblMultiTubeSpace.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lblMultiTubeSpace.BackgroundStyle.Class = ""
        Me.lblMultiTubeSpace.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblMultiTubeSpace.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMultiTubeSpace.Location = New System.Drawing.Point(26, 12)
        Me.lblMultiTubeSpace.Name = "lblMultiTubeSpace"
        Me.lblMultiTubeSpace.Size = New System.Drawing.Size(279, 23)
        Me.lblMultiTubeSpace.TabIndex = 46
        Me.lblMultiTubeSpace.Text = "Multiple Tube Spacings"
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.lblDescription.BackgroundStyle.Class = ""
        Me.lblDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblDescription.Location = New System.Drawing.Point(26, 36)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(502, 26)
        Me.lblDescription.TabIndex = 45
        Me.lblDescription.Text = "To specify more than one tube spacing for a loop, simply input the desired areas " & _
    "and tube spacing values below."
        Me.lblDescription.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblDescription.WordWrap = True
        '
        'lblNo2
        '
        '
        '
        '
        Me.lblNo2.BackgroundStyle.Class = ""
        Me.lblNo2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblNo2.Location = New System.Drawing.Point(28, 137)
        Me.lblNo2.Name = "lblNo2"
        Me.lblNo2.Size = New System.Drawing.Size(25, 23)
        Me.lblNo2.TabIndex = 57
        Me.lblNo2.Text = "#2"
        '
        'lblNo1
        '
        '
        '
        '
        Me.lblNo1.BackgroundStyle.Class = ""
        Me.lblNo1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblNo1.Location = New System.Drawing.Point(28, 113)
        Me.lblNo1.Name = "lblNo1"
        Me.lblNo1.Size = New System.Drawing.Size(25, 23)
        Me.lblNo1.TabIndex = 56
        Me.lblNo1.Text = "#1:"
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX3.Location = New System.Drawing.Point(414, 89)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(108, 23)
        Me.LabelX3.TabIndex = 64
        Me.LabelX3.Text = "Length:"
        '
        'lblTubeSpacing1
        '
        '
        '
        '
        Me.lblTubeSpacing1.BackgroundStyle.Class = ""
        Me.lblTubeSpacing1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblTubeSpacing1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTubeSpacing1.Location = New System.Drawing.Point(243, 89)
        Me.lblTubeSpacing1.Name = "lblTubeSpacing1"
        Me.lblTubeSpacing1.Size = New System.Drawing.Size(108, 23)
        Me.lblTubeSpacing1.TabIndex = 63
        Me.lblTubeSpacing1.Text = "Tube Spacing:"
        '
        'lblArea
        '
        '
        '
        '
        Me.lblArea.BackgroundStyle.Class = ""
        Me.lblArea.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea.Location = New System.Drawing.Point(56, 89)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(75, 23)
        Me.lblArea.TabIndex = 62
        Me.lblArea.Text = "Area:"
        '
        'lblTotalArea
        '
        '
        '
        '
        Me.lblTotalArea.BackgroundStyle.Class = ""
        Me.lblTotalArea.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblTotalArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalArea.Location = New System.Drawing.Point(28, 185)
        Me.lblTotalArea.Name = "lblTotalArea"
        Me.lblTotalArea.Size = New System.Drawing.Size(85, 23)
        Me.lblTotalArea.TabIndex = 65
        Me.lblTotalArea.Text = "Total Area:"
        '
        'lblAvgSpace
        '
        '
        '
        '
        Me.lblAvgSpace.BackgroundStyle.Class = ""
        Me.lblAvgSpace.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblAvgSpace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvgSpace.Location = New System.Drawing.Point(237, 185)
        Me.lblAvgSpace.Name = "lblAvgSpace"
        Me.lblAvgSpace.Size = New System.Drawing.Size(103, 23)
        Me.lblAvgSpace.TabIndex = 66
        Me.lblAvgSpace.Text = "*Average Spacing:"
        '
        'lblCaption
        '
        Me.lblCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.lblCaption.BackgroundStyle.Class = ""
        Me.lblCaption.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblCaption.Location = New System.Drawing.Point(12, 260)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(253, 23)
        Me.lblCaption.TabIndex = 69
        Me.lblCaption.Text = "*Average tube spacing weighted by tube length"
        '
        'DialogHelpButton
        '
        Me.DialogHelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DialogHelpButton.CausesValidation = False
        Me.DialogHelpButton.Location = New System.Drawing.Point(12, 309)
        Me.DialogHelpButton.Name = "DialogHelpButton"
        Me.DialogHelpButton.Size = New System.Drawing.Size(75, 23)
        Me.DialogHelpButton.TabIndex = 7
        Me.DialogHelpButton.Text = "Help"
        Me.DialogHelpButton.UseVisualStyleBackColor = True
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.Location = New System.Drawing.Point(237, 212)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(103, 23)
        Me.LabelX1.TabIndex = 70
        Me.LabelX1.Text = "Average Length:"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(116, 213)
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(73, 20)
        Me.NumericUpDown1.TabIndex = 5
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblNumCircuits
        '
        '
        '
        '
        Me.lblNumCircuits.BackgroundStyle.Class = ""
        Me.lblNumCircuits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblNumCircuits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumCircuits.Location = New System.Drawing.Point(28, 212)
        Me.lblNumCircuits.Name = "lblNumCircuits"
        Me.lblNumCircuits.Size = New System.Drawing.Size(85, 23)
        Me.lblNumCircuits.TabIndex = 73
        Me.lblNumCircuits.Text = "Num Circuits:"
        '
        'lblAreaRatio1Value
        '
        '
        '
        '
        Me.lblAreaRatio1Value.BackgroundStyle.Class = ""
        Me.lblAreaRatio1Value.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblAreaRatio1Value.Location = New System.Drawing.Point(182, 113)
        Me.lblAreaRatio1Value.Name = "lblAreaRatio1Value"
        Me.lblAreaRatio1Value.Size = New System.Drawing.Size(47, 23)
        Me.lblAreaRatio1Value.TabIndex = 75
        Me.lblAreaRatio1Value.Text = "LabelX2"
        Me.lblAreaRatio1Value.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.Location = New System.Drawing.Point(197, 89)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(32, 23)
        Me.LabelX2.TabIndex = 76
        Me.LabelX2.Text = "%"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblAreaRatio2Value
        '
        '
        '
        '
        Me.lblAreaRatio2Value.BackgroundStyle.Class = ""
        Me.lblAreaRatio2Value.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblAreaRatio2Value.Location = New System.Drawing.Point(182, 137)
        Me.lblAreaRatio2Value.Name = "lblAreaRatio2Value"
        Me.lblAreaRatio2Value.Size = New System.Drawing.Size(47, 23)
        Me.lblAreaRatio2Value.TabIndex = 77
        Me.lblAreaRatio2Value.Text = "LabelX2"
        Me.lblAreaRatio2Value.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'MeasureLabelAvgLength
        '
        Me.MeasureLabelAvgLength.AutoSize = True
        Me.MeasureLabelAvgLength.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelAvgLength.Location = New System.Drawing.Point(343, 212)
        Me.MeasureLabelAvgLength.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabelAvgLength.Name = "MeasureLabelAvgLength"
        Me.MeasureLabelAvgLength.Size = New System.Drawing.Size(106, 23)
        Me.MeasureLabelAvgLength.TabIndex = 71
        '
        'MeasureLabelAvgSpacing
        '
        Me.MeasureLabelAvgSpacing.AutoSize = True
        Me.MeasureLabelAvgSpacing.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelAvgSpacing.Location = New System.Drawing.Point(343, 185)
        Me.MeasureLabelAvgSpacing.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabelAvgSpacing.Name = "MeasureLabelAvgSpacing"
        Me.MeasureLabelAvgSpacing.Size = New System.Drawing.Size(106, 23)
        Me.MeasureLabelAvgSpacing.TabIndex = 68
        '
        'MeasureLabelTotalArea
        '
        Me.MeasureLabelTotalArea.AutoSize = True
        Me.MeasureLabelTotalArea.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelTotalArea.Location = New System.Drawing.Point(119, 185)
        Me.MeasureLabelTotalArea.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabelTotalArea.Name = "MeasureLabelTotalArea"
        Me.MeasureLabelTotalArea.Size = New System.Drawing.Size(129, 23)
        Me.MeasureLabelTotalArea.TabIndex = 67
        '
        'MeasureLabelLength1
        '
        Me.MeasureLabelLength1.AutoSize = True
        Me.MeasureLabelLength1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelLength1.Location = New System.Drawing.Point(414, 113)
        Me.MeasureLabelLength1.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabelLength1.Name = "MeasureLabelLength1"
        Me.MeasureLabelLength1.Size = New System.Drawing.Size(129, 23)
        Me.MeasureLabelLength1.TabIndex = 61
        '
        'MeasureInputArea1
        '
        Me.MeasureInputArea1.AdditionalText = Nothing
        Me.MeasureInputArea1.AllowEmpty = True
        Me.MeasureInputArea1.AutoSize = True
        Me.MeasureInputArea1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureInputArea1.Location = New System.Drawing.Point(56, 115)
        Me.MeasureInputArea1.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureInputArea1.Name = "MeasureInputArea1"
        Me.MeasureInputArea1.ShowButton = False
        Me.MeasureInputArea1.ShowUnits = True
        Me.MeasureInputArea1.Size = New System.Drawing.Size(105, 20)
        Me.MeasureInputArea1.TabIndex = 1
        Me.MeasureInputArea1.Template = Nothing
        Me.MeasureInputArea1.TextBoxWidth = 105
        Me.MeasureInputArea1.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputArea1.WatermarkEnabled = True
        Me.MeasureInputArea1.WatermarkFont = Nothing
        Me.MeasureInputArea1.WaterMarkText = ""
        '
        'MeasureInputTubeSpace1
        '
        Me.MeasureInputTubeSpace1.AdditionalText = Nothing
        Me.MeasureInputTubeSpace1.AllowEmpty = True
        Me.MeasureInputTubeSpace1.AutoSize = True
        Me.MeasureInputTubeSpace1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureInputTubeSpace1.AutoValidateOnSelectionChanged = True
        Me.MeasureInputTubeSpace1.Location = New System.Drawing.Point(243, 113)
        Me.MeasureInputTubeSpace1.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureInputTubeSpace1.Name = "MeasureInputTubeSpace1"
        Me.MeasureInputTubeSpace1.Size = New System.Drawing.Size(152, 22)
        Me.MeasureInputTubeSpace1.Sorted = True
        Me.MeasureInputTubeSpace1.TabIndex = 2
        Me.MeasureInputTubeSpace1.TextBoxWidth = 111
        '
        'MeasureLabelLength2
        '
        Me.MeasureLabelLength2.AutoSize = True
        Me.MeasureLabelLength2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelLength2.Location = New System.Drawing.Point(414, 137)
        Me.MeasureLabelLength2.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabelLength2.Name = "MeasureLabelLength2"
        Me.MeasureLabelLength2.Size = New System.Drawing.Size(129, 23)
        Me.MeasureLabelLength2.TabIndex = 55
        '
        'MeasureInputTubeSpace2
        '
        Me.MeasureInputTubeSpace2.AdditionalText = Nothing
        Me.MeasureInputTubeSpace2.AllowEmpty = True
        Me.MeasureInputTubeSpace2.AutoSize = True
        Me.MeasureInputTubeSpace2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureInputTubeSpace2.AutoValidateOnSelectionChanged = True
        Me.MeasureInputTubeSpace2.Location = New System.Drawing.Point(243, 137)
        Me.MeasureInputTubeSpace2.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureInputTubeSpace2.Name = "MeasureInputTubeSpace2"
        Me.MeasureInputTubeSpace2.Size = New System.Drawing.Size(152, 22)
        Me.MeasureInputTubeSpace2.Sorted = True
        Me.MeasureInputTubeSpace2.TabIndex = 4
        Me.MeasureInputTubeSpace2.TextBoxWidth = 111
        '
        'MeasureInputArea2
        '
        Me.MeasureInputArea2.AdditionalText = Nothing
        Me.MeasureInputArea2.AllowEmpty = True
        Me.MeasureInputArea2.AutoSize = True
        Me.MeasureInputArea2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureInputArea2.Location = New System.Drawing.Point(56, 140)
        Me.MeasureInputArea2.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureInputArea2.Name = "MeasureInputArea2"
        Me.MeasureInputArea2.ShowButton = False
        Me.MeasureInputArea2.ShowUnits = True
        Me.MeasureInputArea2.Size = New System.Drawing.Size(105, 20)
        Me.MeasureInputArea2.TabIndex = 3
        Me.MeasureInputArea2.Template = Nothing
        Me.MeasureInputArea2.TextBoxWidth = 105
        Me.MeasureInputArea2.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputArea2.WatermarkEnabled = True
        Me.MeasureInputArea2.WatermarkFont = Nothing
        Me.MeasureInputArea2.WaterMarkText = ""
        '
        'MultiTubeSpacingDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(566, 347)
        Me.Controls.Add(Me.lblAreaRatio2Value)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.lblAreaRatio1Value)
        Me.Controls.Add(Me.lblNumCircuits)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.MeasureLabelAvgLength)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.DialogHelpButton)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.MeasureLabelAvgSpacing)
        Me.Controls.Add(Me.lblAvgSpace)
        Me.Controls.Add(Me.lblTotalArea)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.lblTubeSpacing1)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.Add(Me.MeasureLabelLength1)
        Me.Controls.Add(Me.MeasureInputArea2)
        Me.Controls.Add(Me.MeasureInputArea1)
        Me.Controls.Add(Me.MeasureInputTubeSpace1)
        Me.Controls.Add(Me.lblNo2)
        Me.Controls.Add(Me.lblNo1)
        Me.Controls.Add(Me.MeasureLabelLength2)
        Me.Controls.Add(Me.MeasureInputTubeSpace2)
        Me.Controls.Add(Me.lblMultiTubeSpace)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MeasureLabelTotalArea)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MultiTubeSpacingDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Multiple Tube Spacings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents lblMultiTubeSpace As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblDescription As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblNo2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblNo1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureLabelLength2 As UI.MeasureLabel
    Friend WithEvents MeasureInputTubeSpace2 As UI.MeasureInputComboBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblTubeSpacing1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblArea As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureLabelLength1 As UI.MeasureLabel
    Friend WithEvents MeasureInputArea1 As UI.MeasureInputTextBox
    Friend WithEvents MeasureInputTubeSpace1 As UI.MeasureInputComboBox
    Friend WithEvents lblTotalArea As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblAvgSpace As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCaption As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureLabelTotalArea As UI.MeasureLabel
    Friend WithEvents MeasureLabelAvgSpacing As UI.MeasureLabel
    Friend WithEvents DialogHelpButton As Button
    Friend WithEvents MeasureLabelAvgLength As UI.MeasureLabel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents lblNumCircuits As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblAreaRatio1Value As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblAreaRatio2Value As DevComponents.DotNetBar.LabelX
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents MeasureInputArea2 As UI.MeasureInputTextBox
End Class
