<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSAInternalLoadsControl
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
        Me.components = New System.ComponentModel.Container()
        Me.AdvTreeRooms = New DevComponents.AdvTree.AdvTree()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.Node2 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.TableLayoutPanelInternalLoads = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelDistributeLoad = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.InputBoxBuildingOccupants = New DevComponents.Editors.IntegerInput()
        Me.LabelNumOccupants = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBoxBuildingOccupants = New System.Windows.Forms.PictureBox()
        Me.LabelRoomsOccupiedSummary = New DevComponents.DotNetBar.LabelX()
        Me.LabelRoomsOccupiedNote = New DevComponents.DotNetBar.LabelX()
        Me.LabelRoomsOccupiedHeadline = New DevComponents.DotNetBar.LabelX()
        Me.rdbByArea = New System.Windows.Forms.RadioButton()
        Me.rdbByRoom = New System.Windows.Forms.RadioButton()
        Me.ToolTipCSABuildingLoads = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.AdvTreeRooms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelInternalLoads.SuspendLayout()
        CType(Me.InputBoxBuildingOccupants, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxBuildingOccupants, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AdvTreeRooms
        '
        Me.AdvTreeRooms.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.AdvTreeRooms.AllowDrop = True
        Me.AdvTreeRooms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AdvTreeRooms.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.AdvTreeRooms.BackgroundStyle.Class = "TreeBorderKey"
        Me.AdvTreeRooms.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelInternalLoads.SetColumnSpan(Me.AdvTreeRooms, 3)
        Me.AdvTreeRooms.ColumnsVisible = False
        Me.AdvTreeRooms.FullRowSelect = False
        Me.AdvTreeRooms.GridColumnLines = False
        Me.AdvTreeRooms.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.AdvTreeRooms.Location = New System.Drawing.Point(20, 161)
        Me.AdvTreeRooms.Margin = New System.Windows.Forms.Padding(20, 3, 20, 3)
        Me.AdvTreeRooms.Name = "AdvTreeRooms"
        Me.AdvTreeRooms.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.AdvTreeRooms.NodesConnector = Me.NodeConnector1
        Me.AdvTreeRooms.NodeStyle = Me.ElementStyle2
        Me.AdvTreeRooms.PathSeparator = ";"
        Me.AdvTreeRooms.SelectionBox = False
        Me.AdvTreeRooms.SelectionPerCell = True
        Me.AdvTreeRooms.Size = New System.Drawing.Size(352, 295)
        Me.AdvTreeRooms.Styles.Add(Me.ElementStyle2)
        Me.AdvTreeRooms.TabIndex = 1
        Me.AdvTreeRooms.Text = "Internal Load Selection"
        '
        'Node1
        '
        Me.Node1.Expanded = True
        Me.Node1.Name = "Node1"
        Me.Node1.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node2})
        Me.Node1.Text = "Node1"
        '
        'Node2
        '
        Me.Node2.Name = "Node2"
        Me.Node2.Text = "Node2"
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.Class = ""
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.ControlText
        '
        'TableLayoutPanelInternalLoads
        '
        Me.TableLayoutPanelInternalLoads.AutoSize = True
        Me.TableLayoutPanelInternalLoads.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelInternalLoads.ColumnCount = 3
        Me.TableLayoutPanelInternalLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelInternalLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelInternalLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.LabelDistributeLoad, 0, 7)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.LabelX2, 0, 2)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.InputBoxBuildingOccupants, 1, 1)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.LabelNumOccupants, 0, 1)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.LabelX1, 0, 0)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.AdvTreeRooms, 0, 6)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.PictureBoxBuildingOccupants, 2, 1)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.LabelRoomsOccupiedSummary, 0, 4)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.LabelRoomsOccupiedNote, 0, 5)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.LabelRoomsOccupiedHeadline, 0, 3)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.rdbByArea, 1, 7)
        Me.TableLayoutPanelInternalLoads.Controls.Add(Me.rdbByRoom, 2, 7)
        Me.TableLayoutPanelInternalLoads.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelInternalLoads.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelInternalLoads.Name = "TableLayoutPanelInternalLoads"
        Me.TableLayoutPanelInternalLoads.RowCount = 8
        Me.TableLayoutPanelInternalLoads.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelInternalLoads.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelInternalLoads.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelInternalLoads.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelInternalLoads.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelInternalLoads.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelInternalLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelInternalLoads.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelInternalLoads.Size = New System.Drawing.Size(392, 498)
        Me.TableLayoutPanelInternalLoads.TabIndex = 2
        '
        'LabelDistributeLoad
        '
        Me.LabelDistributeLoad.AutoSize = True
        '
        '
        '
        Me.LabelDistributeLoad.BackgroundStyle.Class = ""
        Me.LabelDistributeLoad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDistributeLoad.Location = New System.Drawing.Point(20, 463)
        Me.LabelDistributeLoad.Margin = New System.Windows.Forms.Padding(20, 4, 10, 20)
        Me.LabelDistributeLoad.Name = "LabelDistributeLoad"
        Me.LabelDistributeLoad.Size = New System.Drawing.Size(80, 15)
        Me.LabelDistributeLoad.TabIndex = 194
        Me.LabelDistributeLoad.Text = "Distribute Load:"
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelInternalLoads.SetColumnSpan(Me.LabelX2, 3)
        Me.LabelX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.Location = New System.Drawing.Point(10, 71)
        Me.LabelX2.Margin = New System.Windows.Forms.Padding(10, 10, 3, 5)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(159, 15)
        Me.LabelX2.TabIndex = 187
        Me.LabelX2.Text = "Rooms Occupied at Peak Load"
        '
        'InputBoxBuildingOccupants
        '
        '
        '
        '
        Me.InputBoxBuildingOccupants.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.InputBoxBuildingOccupants.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InputBoxBuildingOccupants.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.InputBoxBuildingOccupants.Location = New System.Drawing.Point(133, 37)
        Me.InputBoxBuildingOccupants.MaxValue = 200
        Me.InputBoxBuildingOccupants.MinValue = 0
        Me.InputBoxBuildingOccupants.Name = "InputBoxBuildingOccupants"
        Me.InputBoxBuildingOccupants.ShowUpDown = True
        Me.InputBoxBuildingOccupants.Size = New System.Drawing.Size(85, 20)
        Me.InputBoxBuildingOccupants.TabIndex = 185
        Me.InputBoxBuildingOccupants.Value = 3
        '
        'LabelNumOccupants
        '
        Me.LabelNumOccupants.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNumOccupants.AutoSize = True
        '
        '
        '
        Me.LabelNumOccupants.BackgroundStyle.Class = ""
        Me.LabelNumOccupants.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelNumOccupants.Location = New System.Drawing.Point(20, 38)
        Me.LabelNumOccupants.Margin = New System.Windows.Forms.Padding(20, 4, 10, 3)
        Me.LabelNumOccupants.Name = "LabelNumOccupants"
        Me.LabelNumOccupants.Size = New System.Drawing.Size(100, 15)
        Me.LabelNumOccupants.TabIndex = 184
        Me.LabelNumOccupants.Text = "Building Occupants:"
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelInternalLoads.SetColumnSpan(Me.LabelX1, 3)
        Me.LabelX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.Location = New System.Drawing.Point(3, 3)
        Me.LabelX1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(108, 21)
        Me.LabelX1.TabIndex = 7
        Me.LabelX1.Text = "Internal Loads"
        '
        'PictureBoxBuildingOccupants
        '
        Me.PictureBoxBuildingOccupants.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxBuildingOccupants.Image = My.Resources.Resources.information
        Me.PictureBoxBuildingOccupants.Location = New System.Drawing.Point(224, 37)
        Me.PictureBoxBuildingOccupants.Name = "PictureBoxBuildingOccupants"
        Me.PictureBoxBuildingOccupants.Size = New System.Drawing.Size(20, 21)
        Me.PictureBoxBuildingOccupants.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxBuildingOccupants.TabIndex = 188
        Me.PictureBoxBuildingOccupants.TabStop = False
        Me.ToolTipCSABuildingLoads.SetToolTip(Me.PictureBoxBuildingOccupants, "CSA 6.2.4: When the number of persons occupying the house is unknown, a number eq" &
        "ual to the number of bedrooms plus one shall be used.")
        '
        'LabelRoomsOccupiedSummary
        '
        Me.LabelRoomsOccupiedSummary.AutoSize = True
        '
        '
        '
        Me.LabelRoomsOccupiedSummary.BackgroundStyle.Class = ""
        Me.LabelRoomsOccupiedSummary.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelInternalLoads.SetColumnSpan(Me.LabelRoomsOccupiedSummary, 3)
        Me.LabelRoomsOccupiedSummary.Location = New System.Drawing.Point(20, 117)
        Me.LabelRoomsOccupiedSummary.Margin = New System.Windows.Forms.Padding(20, 5, 3, 5)
        Me.LabelRoomsOccupiedSummary.Name = "LabelRoomsOccupiedSummary"
        Me.LabelRoomsOccupiedSummary.Size = New System.Drawing.Size(158, 15)
        Me.LabelRoomsOccupiedSummary.TabIndex = 189
        Me.LabelRoomsOccupiedSummary.Text = "LabelRoomsOccupiedSummary"
        '
        'LabelRoomsOccupiedNote
        '
        Me.LabelRoomsOccupiedNote.AutoSize = True
        '
        '
        '
        Me.LabelRoomsOccupiedNote.BackgroundStyle.Class = ""
        Me.LabelRoomsOccupiedNote.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelInternalLoads.SetColumnSpan(Me.LabelRoomsOccupiedNote, 3)
        Me.LabelRoomsOccupiedNote.Location = New System.Drawing.Point(20, 140)
        Me.LabelRoomsOccupiedNote.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.LabelRoomsOccupiedNote.Name = "LabelRoomsOccupiedNote"
        Me.LabelRoomsOccupiedNote.Size = New System.Drawing.Size(102, 15)
        Me.LabelRoomsOccupiedNote.TabIndex = 190
        Me.LabelRoomsOccupiedNote.Text = "Select Peak Rooms:"
        '
        'LabelRoomsOccupiedHeadline
        '
        Me.LabelRoomsOccupiedHeadline.AutoSize = True
        '
        '
        '
        Me.LabelRoomsOccupiedHeadline.BackgroundStyle.Class = ""
        Me.LabelRoomsOccupiedHeadline.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelInternalLoads.SetColumnSpan(Me.LabelRoomsOccupiedHeadline, 3)
        Me.LabelRoomsOccupiedHeadline.Location = New System.Drawing.Point(20, 94)
        Me.LabelRoomsOccupiedHeadline.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.LabelRoomsOccupiedHeadline.Name = "LabelRoomsOccupiedHeadline"
        Me.LabelRoomsOccupiedHeadline.Size = New System.Drawing.Size(154, 15)
        Me.LabelRoomsOccupiedHeadline.TabIndex = 191
        Me.LabelRoomsOccupiedHeadline.Text = "LabelRoomsOccupiedHeadline"
        '
        'rdbByArea
        '
        Me.rdbByArea.AutoSize = True
        Me.rdbByArea.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.rdbByArea.Location = New System.Drawing.Point(133, 462)
        Me.rdbByArea.Name = "rdbByArea"
        Me.rdbByArea.Size = New System.Drawing.Size(62, 17)
        Me.rdbByArea.TabIndex = 192
        Me.rdbByArea.TabStop = True
        Me.rdbByArea.Text = "By Area"
        Me.rdbByArea.UseVisualStyleBackColor = True
        '
        'rdbByRoom
        '
        Me.rdbByRoom.AutoSize = True
        Me.rdbByRoom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.rdbByRoom.Location = New System.Drawing.Point(224, 462)
        Me.rdbByRoom.Name = "rdbByRoom"
        Me.rdbByRoom.Size = New System.Drawing.Size(124, 17)
        Me.rdbByRoom.TabIndex = 193
        Me.rdbByRoom.TabStop = True
        Me.rdbByRoom.Text = "Equally to each room"
        Me.rdbByRoom.UseVisualStyleBackColor = True
        '
        'ToolTipCSABuildingLoads
        '
        Me.ToolTipCSABuildingLoads.AutomaticDelay = 50
        Me.ToolTipCSABuildingLoads.AutoPopDelay = 10000
        Me.ToolTipCSABuildingLoads.InitialDelay = 50
        Me.ToolTipCSABuildingLoads.ReshowDelay = 10
        '
        'CSAInternalLoadsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanelInternalLoads)
        Me.Name = "CSAInternalLoadsControl"
        Me.Size = New System.Drawing.Size(392, 498)
        CType(Me.AdvTreeRooms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelInternalLoads.ResumeLayout(False)
        Me.TableLayoutPanelInternalLoads.PerformLayout()
        CType(Me.InputBoxBuildingOccupants, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxBuildingOccupants, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AdvTreeRooms As DevComponents.AdvTree.AdvTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents TableLayoutPanelInternalLoads As Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelNumOccupants As DevComponents.DotNetBar.LabelX
    Friend WithEvents InputBoxBuildingOccupants As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ToolTipCSABuildingLoads As Windows.Forms.ToolTip
    Friend WithEvents PictureBoxBuildingOccupants As Windows.Forms.PictureBox
    Friend WithEvents LabelRoomsOccupiedSummary As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelRoomsOccupiedNote As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelRoomsOccupiedHeadline As DevComponents.DotNetBar.LabelX
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents Node2 As DevComponents.AdvTree.Node
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents LabelDistributeLoad As DevComponents.DotNetBar.LabelX
    Friend WithEvents rdbByArea As Windows.Forms.RadioButton
    Friend WithEvents rdbByRoom As Windows.Forms.RadioButton
End Class
