<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJInternalLoadsSettings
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblDetailsLink = New System.Windows.Forms.LinkLabel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ScenarioCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ModeCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.RoomLoadPanel = New System.Windows.Forms.Panel()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.RoomGridView = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.BlockPanel = New System.Windows.Forms.Panel()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.ActivePanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelModeNote = New DevComponents.DotNetBar.LabelX()
        Me.MjInternalLoadsControl1 = New Belderio.LoopCAD.MJInternalLoadsControl()
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OccupantColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SensibleColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LatentColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LoadsColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EditColumn = New DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn()
        Me.Panel1.SuspendLayout()
        Me.RoomLoadPanel.SuspendLayout()
        CType(Me.RoomGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BlockPanel.SuspendLayout()
        Me.ActivePanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblDetailsLink)
        Me.Panel1.Controls.Add(Me.LabelX1)
        Me.Panel1.Controls.Add(Me.ScenarioCombo)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(423, 26)
        Me.Panel1.TabIndex = 100
        '
        'lblDetailsLink
        '
        Me.lblDetailsLink.AutoSize = True
        Me.lblDetailsLink.Location = New System.Drawing.Point(281, 7)
        Me.lblDetailsLink.Name = "lblDetailsLink"
        Me.lblDetailsLink.Size = New System.Drawing.Size(39, 13)
        Me.lblDetailsLink.TabIndex = 101
        Me.lblDetailsLink.TabStop = True
        Me.lblDetailsLink.Text = "Details"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(4, 4)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(106, 19)
        Me.LabelX1.TabIndex = 1
        Me.LabelX1.Text = "Default Scenario"
        '
        'ScenarioCombo
        '
        Me.ScenarioCombo.DisplayMember = "Text"
        Me.ScenarioCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ScenarioCombo.FormattingEnabled = True
        Me.ScenarioCombo.ItemHeight = 14
        Me.ScenarioCombo.Location = New System.Drawing.Point(111, 3)
        Me.ScenarioCombo.Name = "ScenarioCombo"
        Me.ScenarioCombo.Size = New System.Drawing.Size(164, 20)
        Me.ScenarioCombo.Style = CType(8, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.ScenarioCombo.TabIndex = 100
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.Location = New System.Drawing.Point(4, 4)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(158, 23)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "Internal Loads"
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(3, 3)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingLeft = 5
        Me.LabelX3.Size = New System.Drawing.Size(105, 19)
        Me.LabelX3.TabIndex = 1
        Me.LabelX3.Text = "Mode"
        '
        'ModeCombo
        '
        Me.ModeCombo.DisplayMember = "Text"
        Me.ModeCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ModeCombo.FormattingEnabled = True
        Me.ModeCombo.ItemHeight = 14
        Me.ModeCombo.Location = New System.Drawing.Point(114, 3)
        Me.ModeCombo.Name = "ModeCombo"
        Me.ModeCombo.Size = New System.Drawing.Size(164, 20)
        Me.ModeCombo.Style = CType(8, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.ModeCombo.TabIndex = 100
        '
        'RoomLoadPanel
        '
        Me.RoomLoadPanel.Controls.Add(Me.LabelX4)
        Me.RoomLoadPanel.Controls.Add(Me.RoomGridView)
        Me.RoomLoadPanel.Location = New System.Drawing.Point(695, 169)
        Me.RoomLoadPanel.Name = "RoomLoadPanel"
        Me.RoomLoadPanel.Size = New System.Drawing.Size(720, 450)
        Me.RoomLoadPanel.TabIndex = 130
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(12, 5)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(75, 23)
        Me.LabelX4.TabIndex = 1
        Me.LabelX4.Text = "Rooms"
        '
        'RoomGridView
        '
        Me.RoomGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RoomGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameColumn, Me.OccupantColumn, Me.SensibleColumn, Me.LatentColumn, Me.LoadsColumn, Me.EditColumn})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RoomGridView.DefaultCellStyle = DataGridViewCellStyle1
        Me.RoomGridView.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.RoomGridView.Location = New System.Drawing.Point(12, 32)
        Me.RoomGridView.Name = "RoomGridView"
        Me.RoomGridView.RowHeadersVisible = False
        Me.RoomGridView.Size = New System.Drawing.Size(696, 407)
        Me.RoomGridView.TabIndex = 0
        '
        'BlockPanel
        '
        Me.BlockPanel.Controls.Add(Me.LabelX5)
        Me.BlockPanel.Controls.Add(Me.Panel1)
        Me.BlockPanel.Controls.Add(Me.MjInternalLoadsControl1)
        Me.BlockPanel.Location = New System.Drawing.Point(21, 12)
        Me.BlockPanel.Name = "BlockPanel"
        Me.BlockPanel.Size = New System.Drawing.Size(526, 450)
        Me.BlockPanel.TabIndex = 120
        '
        'LabelX5
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(196, 37)
        Me.LabelX5.Margin = New System.Windows.Forms.Padding(25, 3, 3, 3)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.PaddingTop = 3
        Me.LabelX5.Size = New System.Drawing.Size(137, 23)
        Me.LabelX5.TabIndex = 111
        Me.LabelX5.Text = "(Number of bedrooms + 1)"
        Me.LabelX5.TextLineAlignment = System.Drawing.StringAlignment.[Near]
        Me.LabelX5.WordWrap = True
        '
        'ActivePanel
        '
        Me.ActivePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ActivePanel.Controls.Add(Me.BlockPanel)
        Me.ActivePanel.Location = New System.Drawing.Point(9, 72)
        Me.ActivePanel.Name = "ActivePanel"
        Me.ActivePanel.Size = New System.Drawing.Size(750, 476)
        Me.ActivePanel.TabIndex = 110
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.LabelModeNote, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ModeCombo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX3, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 31)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(512, 41)
        Me.TableLayoutPanel1.TabIndex = 131
        '
        'LabelModeNote
        '
        Me.LabelModeNote.BackgroundStyle.Class = ""
        Me.LabelModeNote.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelModeNote.Location = New System.Drawing.Point(306, 3)
        Me.LabelModeNote.Margin = New System.Windows.Forms.Padding(25, 3, 3, 3)
        Me.LabelModeNote.Name = "LabelModeNote"
        Me.LabelModeNote.PaddingTop = 3
        Me.LabelModeNote.Size = New System.Drawing.Size(203, 35)
        Me.LabelModeNote.TabIndex = 101
        Me.LabelModeNote.Text = "(Use 'Room' mode if you want to assign loads to specific rooms.)"
        Me.LabelModeNote.TextLineAlignment = System.Drawing.StringAlignment.[Near]
        Me.LabelModeNote.WordWrap = True
        '
        'MjInternalLoadsControl1
        '
        Me.MjInternalLoadsControl1.Location = New System.Drawing.Point(3, 32)
        Me.MjInternalLoadsControl1.Name = "MjInternalLoadsControl1"
        Me.MjInternalLoadsControl1.Size = New System.Drawing.Size(513, 378)
        Me.MjInternalLoadsControl1.TabIndex = 110
        '
        'NameColumn
        '
        Me.NameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.FillWeight = 30.0!
        Me.NameColumn.HeaderText = "Name"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.Width = 60
        '
        'OccupantColumn
        '
        Me.OccupantColumn.DataPropertyName = "Occupants"
        Me.OccupantColumn.HeaderText = "Occupants"
        Me.OccupantColumn.Name = "OccupantColumn"
        Me.OccupantColumn.Width = 80
        '
        'SensibleColumn
        '
        Me.SensibleColumn.DataPropertyName = "Sensible"
        Me.SensibleColumn.HeaderText = "Sensible"
        Me.SensibleColumn.MinimumWidth = 105
        Me.SensibleColumn.Name = "SensibleColumn"
        Me.SensibleColumn.Width = 105
        '
        'LatentColumn
        '
        Me.LatentColumn.DataPropertyName = "Latent"
        Me.LatentColumn.HeaderText = "Latent"
        Me.LatentColumn.MinimumWidth = 105
        Me.LatentColumn.Name = "LatentColumn"
        Me.LatentColumn.Width = 105
        '
        'LoadsColumn
        '
        Me.LoadsColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.LoadsColumn.DataPropertyName = "LoadsText"
        Me.LoadsColumn.FillWeight = 70.0!
        Me.LoadsColumn.HeaderText = "Loads"
        Me.LoadsColumn.Name = "LoadsColumn"
        '
        'EditColumn
        '
        Me.EditColumn.HeaderText = ""
        Me.EditColumn.Name = "EditColumn"
        Me.EditColumn.Text = "Edit"
        Me.EditColumn.UseColumnTextForButtonValue = True
        '
        'MJInternalLoadsSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.RoomLoadPanel)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.ActivePanel)
        Me.Name = "MJInternalLoadsSettings"
        Me.Size = New System.Drawing.Size(1018, 575)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.RoomLoadPanel.ResumeLayout(False)
        CType(Me.RoomGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BlockPanel.ResumeLayout(False)
        Me.ActivePanel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MjInternalLoadsControl1 As MJInternalLoadsControl
    Friend WithEvents Panel1 As Panel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ScenarioCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ModeCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents RoomLoadPanel As Panel
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents RoomGridView As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents BlockPanel As Panel
    Friend WithEvents ActivePanel As Panel
    Friend WithEvents lblDetailsLink As LinkLabel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents LabelModeNote As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NameColumn As DataGridViewTextBoxColumn
    Friend WithEvents OccupantColumn As DataGridViewTextBoxColumn
    Friend WithEvents SensibleColumn As DataGridViewTextBoxColumn
    Friend WithEvents LatentColumn As DataGridViewTextBoxColumn
    Friend WithEvents LoadsColumn As DataGridViewTextBoxColumn
    Friend WithEvents EditColumn As DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn
End Class
