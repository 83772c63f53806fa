<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJFenestrationStep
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GlazingGridView = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.HeatLossLabel = New Belderio.UI.MeasureLabel()
        Me.ExcursionLabel = New Belderio.UI.MeasureLabel()
        Me.PeakLoadLabel = New Belderio.UI.MeasureLabel()
        Me.CoolingLoadLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.MicroChart1 = New DevComponents.DotNetBar.MicroChart()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.GridPopup = New DevComponents.DotNetBar.ButtonItem()
        Me.EditButton = New DevComponents.DotNetBar.ButtonItem()
        Me.EditMultipleButton = New System.Windows.Forms.Button()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.FloorplanColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RoomColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SizeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExposureColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RValueColumn = New Belderio.UI.DataGridViewColumns.DataGridViewReadonlyTextWithButtonColumn()
        Me.SHGC = New Belderio.UI.DataGridViewColumns.DataGridViewReadonlyTextWithButtonColumn()
        Me.InternalShadeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ScreenColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExternalColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OverhangColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ForegroundColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HeatingHTMColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CoolingHTMColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HeatingColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CoolingColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PeakColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EditColumn = New DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn()
        CType(Me.GlazingGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel11.SuspendLayout()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GlazingGridView
        '
        Me.GlazingGridView.AllowUserToAddRows = False
        Me.GlazingGridView.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.GlazingGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.GlazingGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GlazingGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GlazingGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FloorplanColumn, Me.RoomColumn, Me.NameColumn, Me.SizeColumn, Me.ExposureColumn, Me.RValueColumn, Me.SHGC, Me.InternalShadeColumn, Me.ScreenColumn, Me.ExternalColumn, Me.OverhangColumn, Me.ForegroundColumn, Me.HeatingHTMColumn, Me.CoolingHTMColumn, Me.HeatingColumn, Me.CoolingColumn, Me.PeakColumn, Me.EditColumn})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GlazingGridView.DefaultCellStyle = DataGridViewCellStyle4
        Me.GlazingGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.GlazingGridView.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.GlazingGridView.Location = New System.Drawing.Point(3, 3)
        Me.GlazingGridView.Name = "GlazingGridView"
        Me.GlazingGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GlazingGridView.Size = New System.Drawing.Size(943, 400)
        Me.GlazingGridView.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel11.BackColor = System.Drawing.Color.White
        Me.Panel11.Controls.Add(Me.HeatLossLabel)
        Me.Panel11.Controls.Add(Me.ExcursionLabel)
        Me.Panel11.Controls.Add(Me.PeakLoadLabel)
        Me.Panel11.Controls.Add(Me.CoolingLoadLabel)
        Me.Panel11.Controls.Add(Me.LabelX1)
        Me.Panel11.Controls.Add(Me.LabelX19)
        Me.Panel11.Controls.Add(Me.LabelX13)
        Me.Panel11.Controls.Add(Me.LabelX12)
        Me.Panel11.Controls.Add(Me.MicroChart1)
        Me.Panel11.Location = New System.Drawing.Point(3, 409)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(589, 113)
        Me.Panel11.TabIndex = 1
        '
        'HeatLossLabel
        '
        Me.HeatLossLabel.AutoSize = True
        Me.HeatLossLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatLossLabel.Location = New System.Drawing.Point(51, 4)
        Me.HeatLossLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeatLossLabel.Name = "HeatLossLabel"
        Me.HeatLossLabel.Size = New System.Drawing.Size(118, 23)
        Me.HeatLossLabel.TabIndex = 1
        '
        'ExcursionLabel
        '
        Me.ExcursionLabel.AutoSize = True
        Me.ExcursionLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ExcursionLabel.Location = New System.Drawing.Point(235, 58)
        Me.ExcursionLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ExcursionLabel.Name = "ExcursionLabel"
        Me.ExcursionLabel.Size = New System.Drawing.Size(121, 23)
        Me.ExcursionLabel.TabIndex = 1
        '
        'PeakLoadLabel
        '
        Me.PeakLoadLabel.AutoSize = True
        Me.PeakLoadLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PeakLoadLabel.Location = New System.Drawing.Point(236, 29)
        Me.PeakLoadLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.PeakLoadLabel.Name = "PeakLoadLabel"
        Me.PeakLoadLabel.Size = New System.Drawing.Size(121, 23)
        Me.PeakLoadLabel.TabIndex = 1
        '
        'CoolingLoadLabel
        '
        Me.CoolingLoadLabel.AutoSize = True
        Me.CoolingLoadLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingLoadLabel.Location = New System.Drawing.Point(236, 3)
        Me.CoolingLoadLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CoolingLoadLabel.Name = "CoolingLoadLabel"
        Me.CoolingLoadLabel.Size = New System.Drawing.Size(121, 23)
        Me.CoolingLoadLabel.TabIndex = 1
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(172, 58)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(60, 23)
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2000
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Excursion:"
        '
        'LabelX19
        '
        '
        '
        '
        Me.LabelX19.BackgroundStyle.Class = ""
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Location = New System.Drawing.Point(173, 29)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(51, 23)
        Me.LabelX19.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2000
        Me.LabelX19.TabIndex = 0
        Me.LabelX19.Text = "Peak:"
        '
        'LabelX13
        '
        '
        '
        '
        Me.LabelX13.BackgroundStyle.Class = ""
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Location = New System.Drawing.Point(172, 3)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(51, 23)
        Me.LabelX13.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2000
        Me.LabelX13.TabIndex = 0
        Me.LabelX13.Text = "Cooling:"
        '
        'LabelX12
        '
        '
        '
        '
        Me.LabelX12.BackgroundStyle.Class = ""
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Location = New System.Drawing.Point(4, 4)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(65, 23)
        Me.LabelX12.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2000
        Me.LabelX12.TabIndex = 0
        Me.LabelX12.Text = "Heating:"
        '
        'MicroChart1
        '
        '
        '
        '
        Me.MicroChart1.BackgroundStyle.Class = ""
        Me.MicroChart1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MicroChart1.LineChartStyle.ControlLine1Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MicroChart1.LineChartStyle.ControlLine1EndValue = 100.0R
        Me.MicroChart1.LineChartStyle.ControlLine1StartValue = 1.0R
        Me.MicroChart1.LineChartStyle.ControlLine2Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.MicroChart1.LineChartStyle.ControlLine2EndValue = 1.0R
        Me.MicroChart1.LineChartStyle.ControlLine2StartValue = 50.0R
        Me.MicroChart1.LineChartStyle.DrawControlLine1 = True
        Me.MicroChart1.LineChartStyle.DrawControlLine2 = True
        Me.MicroChart1.LineChartStyle.DrawZeroLine = False
        Me.MicroChart1.LineChartStyle.HighPointColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MicroChart1.LineChartStyle.LineColor = System.Drawing.Color.RoyalBlue
        Me.MicroChart1.Location = New System.Drawing.Point(356, 4)
        Me.MicroChart1.Name = "MicroChart1"
        Me.MicroChart1.Size = New System.Drawing.Size(230, 106)
        Me.MicroChart1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.MicroChart1.TabIndex = 1
        Me.MicroChart1.Text = "MicroChart1"
        Me.MicroChart1.TooltipValueFormatString = "###,###0"
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.GridPopup})
        Me.ContextMenuBar1.Location = New System.Drawing.Point(711, 437)
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Size = New System.Drawing.Size(75, 25)
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.ContextMenuBar1.TabIndex = 2
        Me.ContextMenuBar1.TabStop = False
        Me.ContextMenuBar1.Text = "ContextMenuBar1"
        '
        'GridPopup
        '
        Me.GridPopup.AutoExpandOnClick = True
        Me.GridPopup.Name = "GridPopup"
        Me.GridPopup.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.EditButton})
        Me.GridPopup.Text = "GridPopup"
        '
        'EditButton
        '
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Text = "Edit..."
        '
        'EditMultipleButton
        '
        Me.EditMultipleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditMultipleButton.Location = New System.Drawing.Point(852, 426)
        Me.EditMultipleButton.Name = "EditMultipleButton"
        Me.EditMultipleButton.Size = New System.Drawing.Size(94, 23)
        Me.EditMultipleButton.TabIndex = 3
        Me.EditMultipleButton.Text = "Edit All Selected"
        Me.EditMultipleButton.UseVisualStyleBackColor = True
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(595, 405)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(351, 15)
        Me.LabelX2.TabIndex = 4
        Me.LabelX2.Text = "To edit multiple windows hold down the 'CTRL' key and select windows."
        '
        'FloorplanColumn
        '
        Me.FloorplanColumn.DataPropertyName = "Floorplan"
        Me.FloorplanColumn.HeaderText = "Floorplan"
        Me.FloorplanColumn.Name = "FloorplanColumn"
        Me.FloorplanColumn.ReadOnly = True
        '
        'RoomColumn
        '
        Me.RoomColumn.DataPropertyName = "Room"
        Me.RoomColumn.HeaderText = "Room"
        Me.RoomColumn.Name = "RoomColumn"
        Me.RoomColumn.ReadOnly = True
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.HeaderText = "Name"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        '
        'SizeColumn
        '
        Me.SizeColumn.DataPropertyName = "Size"
        Me.SizeColumn.HeaderText = "Size"
        Me.SizeColumn.Name = "SizeColumn"
        Me.SizeColumn.ReadOnly = True
        '
        'ExposureColumn
        '
        Me.ExposureColumn.DataPropertyName = "Exposure"
        Me.ExposureColumn.HeaderText = "Exposure"
        Me.ExposureColumn.Name = "ExposureColumn"
        Me.ExposureColumn.ReadOnly = True
        '
        'RValueColumn
        '
        Me.RValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.RValueColumn.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.RValueColumn.BackgroundStyle.Class = "DataGridViewIpAddressBorder"
        Me.RValueColumn.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RValueColumn.ButtonDropDown.Text = "..."
        Me.RValueColumn.ButtonDropDown.Visible = True
        Me.RValueColumn.DataPropertyName = "UValue"
        Me.RValueColumn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RValueColumn.HeaderText = "U-Value"
        Me.RValueColumn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RValueColumn.Name = "RValueColumn"
        Me.RValueColumn.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.RValueColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RValueColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RValueColumn.Text = ""
        Me.RValueColumn.Width = 70
        '
        'SHGC
        '
        Me.SHGC.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.SHGC.BackgroundStyle.Class = "DataGridViewIpAddressBorder"
        Me.SHGC.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.SHGC.ButtonDropDown.Text = "..."
        Me.SHGC.ButtonDropDown.Visible = True
        Me.SHGC.DataPropertyName = "SHGC"
        Me.SHGC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SHGC.HeaderText = "SHGC"
        Me.SHGC.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SHGC.Name = "SHGC"
        Me.SHGC.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.SHGC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SHGC.Text = ""
        '
        'InternalShadeColumn
        '
        Me.InternalShadeColumn.DataPropertyName = "Internal"
        Me.InternalShadeColumn.HeaderText = "Internal"
        Me.InternalShadeColumn.Name = "InternalShadeColumn"
        Me.InternalShadeColumn.ReadOnly = True
        '
        'ScreenColumn
        '
        Me.ScreenColumn.DataPropertyName = "Screen"
        Me.ScreenColumn.HeaderText = "Screen"
        Me.ScreenColumn.Name = "ScreenColumn"
        Me.ScreenColumn.ReadOnly = True
        '
        'ExternalColumn
        '
        Me.ExternalColumn.DataPropertyName = "External"
        Me.ExternalColumn.HeaderText = "External"
        Me.ExternalColumn.Name = "ExternalColumn"
        Me.ExternalColumn.ReadOnly = True
        '
        'OverhangColumn
        '
        Me.OverhangColumn.DataPropertyName = "Overhang"
        Me.OverhangColumn.HeaderText = "Overhang"
        Me.OverhangColumn.Name = "OverhangColumn"
        Me.OverhangColumn.ReadOnly = True
        '
        'ForegroundColumn
        '
        Me.ForegroundColumn.DataPropertyName = "Foreground"
        Me.ForegroundColumn.HeaderText = "Forground"
        Me.ForegroundColumn.Name = "ForegroundColumn"
        Me.ForegroundColumn.ReadOnly = True
        '
        'HeatingHTMColumn
        '
        Me.HeatingHTMColumn.DataPropertyName = "HeatingHTM"
        Me.HeatingHTMColumn.HeaderText = "HeatingHTM"
        Me.HeatingHTMColumn.Name = "HeatingHTMColumn"
        Me.HeatingHTMColumn.ReadOnly = True
        '
        'CoolingHTMColumn
        '
        Me.CoolingHTMColumn.DataPropertyName = "CoolingHTM"
        Me.CoolingHTMColumn.HeaderText = "CoolingHTM"
        Me.CoolingHTMColumn.Name = "CoolingHTMColumn"
        Me.CoolingHTMColumn.ReadOnly = True
        '
        'HeatingColumn
        '
        Me.HeatingColumn.DataPropertyName = "Heating"
        Me.HeatingColumn.HeaderText = "Heating"
        Me.HeatingColumn.Name = "HeatingColumn"
        Me.HeatingColumn.ReadOnly = True
        '
        'CoolingColumn
        '
        Me.CoolingColumn.DataPropertyName = "Cooling"
        Me.CoolingColumn.HeaderText = "Cooling"
        Me.CoolingColumn.Name = "CoolingColumn"
        Me.CoolingColumn.ReadOnly = True
        '
        'PeakColumn
        '
        Me.PeakColumn.DataPropertyName = "Peak"
        Me.PeakColumn.HeaderText = "Peak"
        Me.PeakColumn.Name = "PeakColumn"
        Me.PeakColumn.ReadOnly = True
        '
        'EditColumn
        '
        Me.EditColumn.HeaderText = "Edit"
        Me.EditColumn.Name = "EditColumn"
        Me.EditColumn.ReadOnly = True
        Me.EditColumn.Text = "Edit"
        Me.EditColumn.UseColumnTextForButtonValue = True
        '
        'MJFenestrationStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.EditMultipleButton)
        Me.Controls.Add(Me.ContextMenuBar1)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.GlazingGridView)
        Me.Name = "MJFenestrationStep"
        Me.Size = New System.Drawing.Size(949, 525)
        CType(Me.GlazingGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GlazingGridView As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents HeatLossLabel As Belderio.UI.MeasureLabel
    Friend WithEvents PeakLoadLabel As Belderio.UI.MeasureLabel
    Friend WithEvents CoolingLoadLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MicroChart1 As DevComponents.DotNetBar.MicroChart
    Friend WithEvents ExcursionLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents GridPopup As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents EditButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents EditMultipleButton As System.Windows.Forms.Button
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FloorplanColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RoomColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SizeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExposureColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RValueColumn As UI.DataGridViewColumns.DataGridViewReadonlyTextWithButtonColumn
    Friend WithEvents SHGC As UI.DataGridViewColumns.DataGridViewReadonlyTextWithButtonColumn
    Friend WithEvents InternalShadeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ScreenColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExternalColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OverhangColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ForegroundColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HeatingHTMColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CoolingHTMColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HeatingColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CoolingColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PeakColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EditColumn As DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn

End Class
