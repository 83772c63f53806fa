<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CoilMappingEditor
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
        Me.CoilsAdvTree = New DevComponents.AdvTree.AdvTree()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.UnassignedAdvTree = New DevComponents.AdvTree.AdvTree()
        Me.Node2 = New DevComponents.AdvTree.Node()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.UnassignedLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TubeTypeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.TubeTypeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.OKCmdButton = New System.Windows.Forms.Button()
        Me.CancelCmdButton = New System.Windows.Forms.Button()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.CoilsPopupButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.AddCoilButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.AddCoilLabelItem = New DevComponents.DotNetBar.LabelItem()
        Me.MoveToUnassignedButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.UnassignedPopupButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.MoveToCoilButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.MoveToUnassignedLabelX = New DevComponents.DotNetBar.LabelX()
        Me.DeleteCoilLabelX = New DevComponents.DotNetBar.LabelX()
        Me.AddCoilLabelX = New DevComponents.DotNetBar.LabelX()
        Me.MoveToCoilLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ExpandLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CollapseLabelX = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.DlgButtonHelp = New System.Windows.Forms.Button()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        CType(Me.CoilsAdvTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UnassignedAdvTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.SuspendLayout()
        '
        'CoilsAdvTree
        '
        Me.CoilsAdvTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.CoilsAdvTree.AllowDrop = True
        Me.CoilsAdvTree.BackColor = System.Drawing.SystemColors.Window
        Me.CoilsAdvTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.CoilsAdvTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoilsAdvTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CoilsAdvTree.DragDropNodeCopyEnabled = False
        Me.CoilsAdvTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.CoilsAdvTree.Location = New System.Drawing.Point(0, 56)
        Me.CoilsAdvTree.Margin = New System.Windows.Forms.Padding(0, 3, 5, 0)
        Me.CoilsAdvTree.MultiSelect = True
        Me.CoilsAdvTree.MultiSelectRule = DevComponents.AdvTree.eMultiSelectRule.AnyNode
        Me.CoilsAdvTree.Name = "CoilsAdvTree"
        Me.CoilsAdvTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.CoilsAdvTree.NodesConnector = Me.NodeConnector1
        Me.CoilsAdvTree.NodeStyle = Me.ElementStyle1
        Me.CoilsAdvTree.PathSeparator = ";"
        Me.CoilsAdvTree.Size = New System.Drawing.Size(524, 416)
        Me.CoilsAdvTree.Styles.Add(Me.ElementStyle1)
        Me.CoilsAdvTree.TabIndex = 0
        Me.CoilsAdvTree.Text = "AdvTree1"
        '
        'Node1
        '
        Me.Node1.Expanded = True
        Me.Node1.Name = "Node1"
        Me.Node1.Text = "Node1"
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.Class = ""
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'UnassignedAdvTree
        '
        Me.UnassignedAdvTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.UnassignedAdvTree.AllowDrop = True
        Me.UnassignedAdvTree.BackColor = System.Drawing.SystemColors.Window
        Me.UnassignedAdvTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.UnassignedAdvTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnassignedAdvTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UnassignedAdvTree.DragDropNodeCopyEnabled = False
        Me.UnassignedAdvTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.UnassignedAdvTree.Location = New System.Drawing.Point(534, 56)
        Me.UnassignedAdvTree.Margin = New System.Windows.Forms.Padding(5, 3, 0, 0)
        Me.UnassignedAdvTree.MultiSelect = True
        Me.UnassignedAdvTree.Name = "UnassignedAdvTree"
        Me.UnassignedAdvTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node2})
        Me.UnassignedAdvTree.NodesConnector = Me.NodeConnector2
        Me.UnassignedAdvTree.NodeStyle = Me.ElementStyle2
        Me.UnassignedAdvTree.PathSeparator = ";"
        Me.UnassignedAdvTree.Size = New System.Drawing.Size(524, 416)
        Me.UnassignedAdvTree.Styles.Add(Me.ElementStyle2)
        Me.UnassignedAdvTree.TabIndex = 0
        Me.UnassignedAdvTree.Text = "AdvTree1"
        '
        'Node2
        '
        Me.Node2.Expanded = True
        Me.Node2.Name = "Node2"
        Me.Node2.Text = "Node1"
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.Class = ""
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.ControlText
        '
        'UnassignedLabelX
        '
        Me.UnassignedLabelX.AutoSize = True
        '
        '
        '
        Me.UnassignedLabelX.BackgroundStyle.Class = ""
        Me.UnassignedLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnassignedLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnassignedLabelX.Location = New System.Drawing.Point(2, 0)
        Me.UnassignedLabelX.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.UnassignedLabelX.Name = "UnassignedLabelX"
        Me.UnassignedLabelX.Size = New System.Drawing.Size(104, 15)
        Me.UnassignedLabelX.TabIndex = 4
        Me.UnassignedLabelX.Text = "Unassigned Circuits"
        '
        'TubeTypeComboBoxEx
        '
        Me.TubeTypeComboBoxEx.DisplayMember = "Text"
        Me.TubeTypeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.TubeTypeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TubeTypeComboBoxEx.FormattingEnabled = True
        Me.TubeTypeComboBoxEx.ItemHeight = 14
        Me.TubeTypeComboBoxEx.Location = New System.Drawing.Point(104, 21)
        Me.TubeTypeComboBoxEx.Name = "TubeTypeComboBoxEx"
        Me.TubeTypeComboBoxEx.Size = New System.Drawing.Size(363, 20)
        Me.TubeTypeComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.TubeTypeComboBoxEx.TabIndex = 5
        '
        'TubeTypeLabelX
        '
        Me.TubeTypeLabelX.AutoSize = True
        '
        '
        '
        Me.TubeTypeLabelX.BackgroundStyle.Class = ""
        Me.TubeTypeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TubeTypeLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TubeTypeLabelX.Location = New System.Drawing.Point(13, 21)
        Me.TubeTypeLabelX.Name = "TubeTypeLabelX"
        Me.TubeTypeLabelX.Size = New System.Drawing.Size(83, 15)
        Me.TubeTypeLabelX.TabIndex = 6
        Me.TubeTypeLabelX.Text = "Coil Tube Type:"
        '
        'OKCmdButton
        '
        Me.OKCmdButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKCmdButton.Location = New System.Drawing.Point(931, 566)
        Me.OKCmdButton.Name = "OKCmdButton"
        Me.OKCmdButton.Size = New System.Drawing.Size(75, 23)
        Me.OKCmdButton.TabIndex = 12
        Me.OKCmdButton.Text = "OK"
        Me.OKCmdButton.UseVisualStyleBackColor = True
        '
        'CancelCmdButton
        '
        Me.CancelCmdButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelCmdButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelCmdButton.Location = New System.Drawing.Point(1012, 566)
        Me.CancelCmdButton.Name = "CancelCmdButton"
        Me.CancelCmdButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelCmdButton.TabIndex = 13
        Me.CancelCmdButton.Text = "Cancel"
        Me.CancelCmdButton.UseVisualStyleBackColor = True
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CoilsPopupButtonItem, Me.UnassignedPopupButtonItem})
        Me.ContextMenuBar1.Location = New System.Drawing.Point(597, 10)
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Size = New System.Drawing.Size(104, 47)
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.ContextMenuBar1.TabIndex = 14
        Me.ContextMenuBar1.TabStop = False
        Me.ContextMenuBar1.Text = "ContextMenuBar1"
        '
        'CoilsPopupButtonItem
        '
        Me.CoilsPopupButtonItem.AutoExpandOnClick = True
        Me.CoilsPopupButtonItem.Name = "CoilsPopupButtonItem"
        Me.CoilsPopupButtonItem.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddCoilButtonItem, Me.MoveToUnassignedButtonItem, Me.DeleteButtonItem})
        Me.CoilsPopupButtonItem.Text = "Coils Popup"
        '
        'AddCoilButtonItem
        '
        Me.AddCoilButtonItem.Name = "AddCoilButtonItem"
        Me.AddCoilButtonItem.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddCoilLabelItem})
        Me.AddCoilButtonItem.Text = "Add Coil"
        '
        'AddCoilLabelItem
        '
        Me.AddCoilLabelItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.AddCoilLabelItem.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.AddCoilLabelItem.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.AddCoilLabelItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.AddCoilLabelItem.Name = "AddCoilLabelItem"
        Me.AddCoilLabelItem.PaddingBottom = 1
        Me.AddCoilLabelItem.PaddingLeft = 10
        Me.AddCoilLabelItem.PaddingTop = 1
        Me.AddCoilLabelItem.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.AddCoilLabelItem.Text = "LabelItem1"
        '
        'MoveToUnassignedButtonItem
        '
        Me.MoveToUnassignedButtonItem.Name = "MoveToUnassignedButtonItem"
        Me.MoveToUnassignedButtonItem.Text = "Move to Unassigned"
        '
        'DeleteButtonItem
        '
        Me.DeleteButtonItem.BeginGroup = True
        Me.DeleteButtonItem.Name = "DeleteButtonItem"
        Me.DeleteButtonItem.Text = "Delete"
        '
        'UnassignedPopupButtonItem
        '
        Me.UnassignedPopupButtonItem.AutoExpandOnClick = True
        Me.UnassignedPopupButtonItem.Name = "UnassignedPopupButtonItem"
        Me.UnassignedPopupButtonItem.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MoveToCoilButtonItem})
        Me.UnassignedPopupButtonItem.Text = "Unassigned"
        '
        'MoveToCoilButtonItem
        '
        Me.MoveToCoilButtonItem.Name = "MoveToCoilButtonItem"
        Me.MoveToCoilButtonItem.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem2})
        Me.MoveToCoilButtonItem.Text = "Move To Coil"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.Text = "ButtonItem2"
        '
        'MoveToUnassignedLabelX
        '
        Me.MoveToUnassignedLabelX.AutoSize = True
        '
        '
        '
        Me.MoveToUnassignedLabelX.BackgroundStyle.Class = ""
        Me.MoveToUnassignedLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MoveToUnassignedLabelX.Location = New System.Drawing.Point(150, 5)
        Me.MoveToUnassignedLabelX.Name = "MoveToUnassignedLabelX"
        Me.MoveToUnassignedLabelX.Size = New System.Drawing.Size(118, 15)
        Me.MoveToUnassignedLabelX.TabIndex = 2
        Me.MoveToUnassignedLabelX.Text = "<a>Move to Unassigned &gt;&gt;</a>"
        '
        'DeleteCoilLabelX
        '
        Me.DeleteCoilLabelX.AutoSize = True
        '
        '
        '
        Me.DeleteCoilLabelX.BackgroundStyle.Class = ""
        Me.DeleteCoilLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DeleteCoilLabelX.Location = New System.Drawing.Point(82, 5)
        Me.DeleteCoilLabelX.Name = "DeleteCoilLabelX"
        Me.DeleteCoilLabelX.Size = New System.Drawing.Size(32, 15)
        Me.DeleteCoilLabelX.TabIndex = 1
        Me.DeleteCoilLabelX.Text = "<a>Delete</a>"
        '
        'AddCoilLabelX
        '
        Me.AddCoilLabelX.AutoSize = True
        '
        '
        '
        Me.AddCoilLabelX.BackgroundStyle.Class = ""
        Me.AddCoilLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AddCoilLabelX.Location = New System.Drawing.Point(3, 5)
        Me.AddCoilLabelX.Name = "AddCoilLabelX"
        Me.AddCoilLabelX.Size = New System.Drawing.Size(43, 15)
        Me.AddCoilLabelX.TabIndex = 0
        Me.AddCoilLabelX.Text = "<a>Add Coil</a>"
        '
        'MoveToCoilLabelX
        '
        Me.MoveToCoilLabelX.AutoSize = True
        '
        '
        '
        Me.MoveToCoilLabelX.BackgroundStyle.Class = ""
        Me.MoveToCoilLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MoveToCoilLabelX.Location = New System.Drawing.Point(5, 5)
        Me.MoveToCoilLabelX.Margin = New System.Windows.Forms.Padding(5, 3, 3, 0)
        Me.MoveToCoilLabelX.Name = "MoveToCoilLabelX"
        Me.MoveToCoilLabelX.Size = New System.Drawing.Size(79, 15)
        Me.MoveToCoilLabelX.TabIndex = 0
        Me.MoveToCoilLabelX.Text = ChrW(&H200E) & "<a>&lt;&lt; Move to Coil</a>"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CoilsAdvTree, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelEx1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UnassignedAdvTree, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelEx2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelEx3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelEx4, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 8)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1058, 492)
        Me.TableLayoutPanel1.TabIndex = 17
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Margin = New System.Windows.Forms.Padding(0, 0, 5, 3)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(524, 20)
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.Style.LineAlignment = System.Drawing.StringAlignment.Near
        Me.PanelEx1.TabIndex = 30
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.Location = New System.Drawing.Point(2, 0)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(28, 15)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Coils"
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.PanelEx2.Controls.Add(Me.UnassignedLabelX)
        Me.PanelEx2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelEx2.Location = New System.Drawing.Point(534, 0)
        Me.PanelEx2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 3)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(524, 20)
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.Style.LineAlignment = System.Drawing.StringAlignment.Near
        Me.PanelEx2.TabIndex = 31
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.PanelEx3.Controls.Add(Me.MoveToUnassignedLabelX)
        Me.PanelEx3.Controls.Add(Me.AddCoilLabelX)
        Me.PanelEx3.Controls.Add(Me.DeleteCoilLabelX)
        Me.PanelEx3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx3.Location = New System.Drawing.Point(0, 26)
        Me.PanelEx3.Margin = New System.Windows.Forms.Padding(0, 3, 5, 3)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Size = New System.Drawing.Size(524, 24)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 32
        '
        'PanelEx4
        '
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.PanelEx4.Controls.Add(Me.MoveToCoilLabelX)
        Me.PanelEx4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx4.Location = New System.Drawing.Point(534, 26)
        Me.PanelEx4.Margin = New System.Windows.Forms.Padding(5, 3, 0, 3)
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Size = New System.Drawing.Size(524, 24)
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        Me.PanelEx4.TabIndex = 33
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.ExpandLabelX)
        Me.Panel1.Controls.Add(Me.CollapseLabelX)
        Me.Panel1.Location = New System.Drawing.Point(0, 472)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(521, 20)
        Me.Panel1.TabIndex = 34
        '
        'ExpandLabelX
        '
        Me.ExpandLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ExpandLabelX.AutoSize = True
        Me.ExpandLabelX.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.ExpandLabelX.BackgroundStyle.Class = ""
        Me.ExpandLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ExpandLabelX.Location = New System.Drawing.Point(0, 3)
        Me.ExpandLabelX.Name = "ExpandLabelX"
        Me.ExpandLabelX.Size = New System.Drawing.Size(71, 15)
        Me.ExpandLabelX.TabIndex = 29
        Me.ExpandLabelX.Text = "<a>Expand All (+)</a>"
        '
        'CollapseLabelX
        '
        Me.CollapseLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CollapseLabelX.AutoSize = True
        Me.CollapseLabelX.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CollapseLabelX.BackgroundStyle.Class = ""
        Me.CollapseLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CollapseLabelX.Location = New System.Drawing.Point(80, 3)
        Me.CollapseLabelX.Name = "CollapseLabelX"
        Me.CollapseLabelX.Size = New System.Drawing.Size(73, 15)
        Me.CollapseLabelX.TabIndex = 28
        Me.CollapseLabelX.Text = "<a>Collapse All (-)</a>"
        '
        'PanelEx5
        '
        Me.PanelEx5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.PanelEx5.Controls.Add(Me.TableLayoutPanel1)
        Me.PanelEx5.Location = New System.Drawing.Point(13, 53)
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Size = New System.Drawing.Size(1074, 507)
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx5.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        Me.PanelEx5.TabIndex = 30
        Me.PanelEx5.Text = "0"
        '
        'DlgButtonHelp
        '
        Me.DlgButtonHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DlgButtonHelp.Location = New System.Drawing.Point(12, 566)
        Me.DlgButtonHelp.Name = "DlgButtonHelp"
        Me.DlgButtonHelp.Size = New System.Drawing.Size(75, 23)
        Me.DlgButtonHelp.TabIndex = 31
        Me.DlgButtonHelp.Text = "Help"
        Me.DlgButtonHelp.UseVisualStyleBackColor = True
        '
        'CoilMappingEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelCmdButton
        Me.ClientSize = New System.Drawing.Size(1099, 596)
        Me.Controls.Add(Me.DlgButtonHelp)
        Me.Controls.Add(Me.PanelEx5)
        Me.Controls.Add(Me.ContextMenuBar1)
        Me.Controls.Add(Me.CancelCmdButton)
        Me.Controls.Add(Me.OKCmdButton)
        Me.Controls.Add(Me.TubeTypeLabelX)
        Me.Controls.Add(Me.TubeTypeComboBoxEx)
        Me.Name = "CoilMappingEditor"
        Me.ShowIcon = False
        Me.Text = "Coil Schedule Editor"
        CType(Me.CoilsAdvTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UnassignedAdvTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelEx5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CoilsAdvTree As DevComponents.AdvTree.AdvTree
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents UnassignedAdvTree As DevComponents.AdvTree.AdvTree
    Friend WithEvents Node2 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents UnassignedLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubeTypeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TubeTypeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents OKCmdButton As System.Windows.Forms.Button
    Friend WithEvents CancelCmdButton As System.Windows.Forms.Button
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents CoilsPopupButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddCoilButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents UnassignedPopupButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MoveToCoilButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MoveToUnassignedButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddCoilLabelItem As DevComponents.DotNetBar.LabelItem
    Friend WithEvents MoveToUnassignedLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DeleteCoilLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AddCoilLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents MoveToCoilLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ExpandLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CollapseLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DlgButtonHelp As System.Windows.Forms.Button
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
End Class
