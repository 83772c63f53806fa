Imports Belderio.HeatLoss.ManualJ
Imports DevComponents.DotNetBar.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJInternalLoadsControl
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.AddLoadButton = New DevComponents.DotNetBar.ButtonX()
        Me.LoadGridView = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.SmallPlantInput = New DevComponents.Editors.IntegerInput()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MediumPlantInput = New DevComponents.Editors.IntegerInput()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LargePlantInput = New DevComponents.Editors.IntegerInput()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.OccupantsPanel = New System.Windows.Forms.Panel()
        Me.NumOccupantsInput = New DevComponents.Editors.IntegerInput()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SensibleColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LatentColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RemoveColumn = New DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn()
        CType(Me.LoadGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.SmallPlantInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.MediumPlantInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.LargePlantInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OccupantsPanel.SuspendLayout()
        CType(Me.NumOccupantsInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AddLoadButton
        '
        Me.AddLoadButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AddLoadButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.AddLoadButton.Location = New System.Drawing.Point(6, 145)
        Me.AddLoadButton.Name = "AddLoadButton"
        Me.AddLoadButton.PopupSide = DevComponents.DotNetBar.ePopupSide.Right
        Me.AddLoadButton.Size = New System.Drawing.Size(75, 18)
        Me.AddLoadButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.AddLoadButton.TabIndex = 140
        Me.AddLoadButton.Text = "Add >>"
        '
        'LoadGridView
        '
        Me.LoadGridView.AllowUserToAddRows = False
        Me.LoadGridView.BackgroundColor = System.Drawing.SystemColors.Control
        Me.LoadGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LoadGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameColumn, Me.SensibleColumn, Me.LatentColumn, Me.RemoveColumn})
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LoadGridView.DefaultCellStyle = DataGridViewCellStyle11
        Me.LoadGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.LoadGridView.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.LoadGridView.Location = New System.Drawing.Point(3, 169)
        Me.LoadGridView.Name = "LoadGridView"
        Me.LoadGridView.ReadOnly = True
        Me.LoadGridView.RowHeadersVisible = False
        Me.LoadGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LoadGridView.Size = New System.Drawing.Size(510, 197)
        Me.LoadGridView.TabIndex = 150
        '
        'LabelX8
        '
        Me.LabelX8.AutoSize = True
        '
        '
        '
        Me.LabelX8.BackgroundStyle.Class = ""
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(382, 145)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(120, 15)
        Me.LabelX8.TabIndex = 11
        Me.LabelX8.Text = "Appliances/Adjustments"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.SmallPlantInput)
        Me.Panel3.Controls.Add(Me.LabelX5)
        Me.Panel3.Location = New System.Drawing.Point(3, 93)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(445, 25)
        Me.Panel3.TabIndex = 130
        '
        'SmallPlantInput
        '
        '
        '
        '
        Me.SmallPlantInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.SmallPlantInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SmallPlantInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.SmallPlantInput.Location = New System.Drawing.Point(108, 3)
        Me.SmallPlantInput.MaxValue = 200
        Me.SmallPlantInput.MinValue = 0
        Me.SmallPlantInput.Name = "SmallPlantInput"
        Me.SmallPlantInput.ShowUpDown = True
        Me.SmallPlantInput.Size = New System.Drawing.Size(61, 20)
        Me.SmallPlantInput.TabIndex = 100
        Me.SmallPlantInput.Value = 3
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(3, 3)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(64, 15)
        Me.LabelX5.TabIndex = 2
        Me.LabelX5.Text = "Small Plants"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.MediumPlantInput)
        Me.Panel2.Controls.Add(Me.LabelX4)
        Me.Panel2.Location = New System.Drawing.Point(3, 63)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(445, 25)
        Me.Panel2.TabIndex = 120
        '
        'MediumPlantInput
        '
        '
        '
        '
        Me.MediumPlantInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.MediumPlantInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MediumPlantInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.MediumPlantInput.Location = New System.Drawing.Point(108, 3)
        Me.MediumPlantInput.MaxValue = 200
        Me.MediumPlantInput.MinValue = 0
        Me.MediumPlantInput.Name = "MediumPlantInput"
        Me.MediumPlantInput.ShowUpDown = True
        Me.MediumPlantInput.Size = New System.Drawing.Size(61, 20)
        Me.MediumPlantInput.TabIndex = 100
        Me.MediumPlantInput.Value = 3
        '
        'LabelX4
        '
        Me.LabelX4.AutoSize = True
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(3, 3)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(75, 15)
        Me.LabelX4.TabIndex = 2
        Me.LabelX4.Text = "Medium Plants"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LargePlantInput)
        Me.Panel1.Controls.Add(Me.LabelX3)
        Me.Panel1.Location = New System.Drawing.Point(3, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(445, 25)
        Me.Panel1.TabIndex = 110
        '
        'LargePlantInput
        '
        '
        '
        '
        Me.LargePlantInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.LargePlantInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LargePlantInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.LargePlantInput.Location = New System.Drawing.Point(108, 3)
        Me.LargePlantInput.MaxValue = 200
        Me.LargePlantInput.MinValue = 0
        Me.LargePlantInput.Name = "LargePlantInput"
        Me.LargePlantInput.ShowUpDown = True
        Me.LargePlantInput.Size = New System.Drawing.Size(61, 20)
        Me.LargePlantInput.TabIndex = 100
        Me.LargePlantInput.Value = 3
        '
        'LabelX3
        '
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(3, 3)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(64, 15)
        Me.LabelX3.TabIndex = 2
        Me.LabelX3.Text = "Large Plants"
        '
        'OccupantsPanel
        '
        Me.OccupantsPanel.Controls.Add(Me.NumOccupantsInput)
        Me.OccupantsPanel.Controls.Add(Me.LabelX2)
        Me.OccupantsPanel.Location = New System.Drawing.Point(3, 3)
        Me.OccupantsPanel.Name = "OccupantsPanel"
        Me.OccupantsPanel.Size = New System.Drawing.Size(445, 25)
        Me.OccupantsPanel.TabIndex = 100
        '
        'NumOccupantsInput
        '
        '
        '
        '
        Me.NumOccupantsInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.NumOccupantsInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumOccupantsInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.NumOccupantsInput.Location = New System.Drawing.Point(108, 3)
        Me.NumOccupantsInput.MaxValue = 200
        Me.NumOccupantsInput.MinValue = 0
        Me.NumOccupantsInput.Name = "NumOccupantsInput"
        Me.NumOccupantsInput.ShowUpDown = True
        Me.NumOccupantsInput.Size = New System.Drawing.Size(61, 20)
        Me.NumOccupantsInput.TabIndex = 100
        Me.NumOccupantsInput.Value = 3
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(3, 3)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(55, 15)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "Occupants"
        '
        'NameColumn
        '
        Me.NameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NameColumn.DataPropertyName = "Text"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NameColumn.DefaultCellStyle = DataGridViewCellStyle12
        Me.NameColumn.HeaderText = "Name"
        Me.NameColumn.MinimumWidth = 205
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        '
        'SensibleColumn
        '
        Me.SensibleColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.SensibleColumn.DataPropertyName = "Sensible"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.SensibleColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.SensibleColumn.HeaderText = "Sensible"
        Me.SensibleColumn.MinimumWidth = 105
        Me.SensibleColumn.Name = "SensibleColumn"
        Me.SensibleColumn.ReadOnly = True
        Me.SensibleColumn.Width = 105
        '
        'LatentColumn
        '
        Me.LatentColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LatentColumn.DataPropertyName = "Latent"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.LatentColumn.DefaultCellStyle = DataGridViewCellStyle5
        Me.LatentColumn.HeaderText = "Latent"
        Me.LatentColumn.MinimumWidth = 105
        Me.LatentColumn.Name = "LatentColumn"
        Me.LatentColumn.ReadOnly = True
        Me.LatentColumn.Width = 105
        '
        'RemoveColumn
        '
        Me.RemoveColumn.HeaderText = ""
        Me.RemoveColumn.Name = "RemoveColumn"
        Me.RemoveColumn.ReadOnly = True
        Me.RemoveColumn.Text = "Remove"
        Me.RemoveColumn.UseColumnTextForButtonValue = True
        Me.RemoveColumn.Width = 80
        '
        'MJInternalLoadsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AddLoadButton)
        Me.Controls.Add(Me.LoadGridView)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.OccupantsPanel)
        Me.Name = "MJInternalLoadsControl"
        Me.Size = New System.Drawing.Size(517, 382)
        CType(Me.LoadGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.SmallPlantInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MediumPlantInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.LargePlantInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OccupantsPanel.ResumeLayout(False)
        Me.OccupantsPanel.PerformLayout()
        CType(Me.NumOccupantsInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AddLoadButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LoadGridView As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents SmallPlantInput As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MediumPlantInput As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LargePlantInput As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents OccupantsPanel As System.Windows.Forms.Panel
    Friend WithEvents NumOccupantsInput As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SensibleColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LatentColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RemoveColumn As DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn

End Class
