<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RadiantSpreadsheetView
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Grid = New DevComponents.DotNetBar.Controls.DataGridViewX
        Me.AddRoomLabel = New DevComponents.DotNetBar.LabelX
        Me.GridMenuBar = New DevComponents.DotNetBar.ContextMenuBar
        Me.RoomMenuButton = New DevComponents.DotNetBar.ButtonItem
        Me.RoomPropertiesButton = New DevComponents.DotNetBar.ButtonItem
        Me.ResetButton = New DevComponents.DotNetBar.ButtonItem
        Me.DeleteSelectedLabel = New DevComponents.DotNetBar.LabelX
        Me.FooterLabel = New DevComponents.DotNetBar.LabelX
        Me.ProjectSummaryLabel = New DevComponents.DotNetBar.PanelEx
        Me.PropertiesLabel = New DevComponents.DotNetBar.LabelX
        Me.AreaCalculatorLabel = New DevComponents.DotNetBar.LabelX
        Me.SpacingCalculatorLabel = New DevComponents.DotNetBar.LabelX
        Me.CircuitAssignmentLabelX = New DevComponents.DotNetBar.LabelX
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridMenuBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProjectSummaryLabel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridMenuBar.SetContextMenuEx(Me.Grid, Me.RoomMenuButton)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.DefaultCellStyle = DataGridViewCellStyle1
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.Grid.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.Grid.Location = New System.Drawing.Point(3, 32)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(858, 300)
        Me.Grid.TabIndex = 0
        '
        'AddRoomLabel
        '
        Me.AddRoomLabel.AutoSize = True
        '
        '
        '
        Me.AddRoomLabel.BackgroundStyle.Class = ""
        Me.AddRoomLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AddRoomLabel.Location = New System.Drawing.Point(3, 11)
        Me.AddRoomLabel.Name = "AddRoomLabel"
        Me.AddRoomLabel.Size = New System.Drawing.Size(53, 15)
        Me.AddRoomLabel.TabIndex = 1
        Me.AddRoomLabel.Text = "<a>Add Room</a>"
        '
        'GridMenuBar
        '
        Me.GridMenuBar.AntiAlias = True
        Me.GridMenuBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.RoomMenuButton})
        Me.GridMenuBar.Location = New System.Drawing.Point(145, 3)
        Me.GridMenuBar.Name = "GridMenuBar"
        Me.GridMenuBar.Size = New System.Drawing.Size(75, 25)
        Me.GridMenuBar.Stretch = True
        Me.GridMenuBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GridMenuBar.TabIndex = 2
        Me.GridMenuBar.TabStop = False
        Me.GridMenuBar.Text = "ContextMenuBar1"
        '
        'RoomMenuButton
        '
        Me.RoomMenuButton.AutoExpandOnClick = True
        Me.RoomMenuButton.Name = "RoomMenuButton"
        Me.RoomMenuButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.RoomPropertiesButton, Me.ResetButton})
        Me.RoomMenuButton.Text = "ButtonItem1"
        '
        'RoomPropertiesButton
        '
        Me.RoomPropertiesButton.Name = "RoomPropertiesButton"
        Me.RoomPropertiesButton.Text = "Properties..."
        '
        'ResetButton
        '
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Text = "Reset Area/Circuits"
        '
        'DeleteSelectedLabel
        '
        Me.DeleteSelectedLabel.AutoSize = True
        '
        '
        '
        Me.DeleteSelectedLabel.BackgroundStyle.Class = ""
        Me.DeleteSelectedLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DeleteSelectedLabel.Location = New System.Drawing.Point(73, 11)
        Me.DeleteSelectedLabel.Name = "DeleteSelectedLabel"
        Me.DeleteSelectedLabel.Size = New System.Drawing.Size(65, 15)
        Me.DeleteSelectedLabel.TabIndex = 1
        Me.DeleteSelectedLabel.Text = "<a>Delete Room</a>"
        '
        'FooterLabel
        '
        Me.FooterLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.FooterLabel.BackgroundStyle.Class = ""
        Me.FooterLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FooterLabel.Location = New System.Drawing.Point(4, 339)
        Me.FooterLabel.Name = "FooterLabel"
        Me.FooterLabel.Size = New System.Drawing.Size(857, 39)
        Me.FooterLabel.TabIndex = 3
        Me.FooterLabel.Text = "LabelX1"
        Me.FooterLabel.WordWrap = True
        '
        'ProjectSummaryLabel
        '
        Me.ProjectSummaryLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProjectSummaryLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ProjectSummaryLabel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ProjectSummaryLabel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.ProjectSummaryLabel.Controls.Add(Me.GridMenuBar)
        Me.ProjectSummaryLabel.Location = New System.Drawing.Point(477, 5)
        Me.ProjectSummaryLabel.MinimumSize = New System.Drawing.Size(0, 20)
        Me.ProjectSummaryLabel.Name = "ProjectSummaryLabel"
        Me.ProjectSummaryLabel.Size = New System.Drawing.Size(378, 20)
        Me.ProjectSummaryLabel.Style.Alignment = System.Drawing.StringAlignment.Far
        Me.ProjectSummaryLabel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
        Me.ProjectSummaryLabel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground2
        Me.ProjectSummaryLabel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ProjectSummaryLabel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBorder
        Me.ProjectSummaryLabel.Style.CornerDiameter = 4
        Me.ProjectSummaryLabel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.ProjectSummaryLabel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ProjectSummaryLabel.Style.GradientAngle = 90
        Me.ProjectSummaryLabel.Style.MarginLeft = 3
        Me.ProjectSummaryLabel.Style.MarginRight = 3
        Me.ProjectSummaryLabel.TabIndex = 4
        Me.ProjectSummaryLabel.Text = "PanelEx1"
        '
        'PropertiesLabel
        '
        Me.PropertiesLabel.AutoSize = True
        '
        '
        '
        Me.PropertiesLabel.BackgroundStyle.Class = ""
        Me.PropertiesLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PropertiesLabel.Location = New System.Drawing.Point(156, 11)
        Me.PropertiesLabel.Name = "PropertiesLabel"
        Me.PropertiesLabel.Size = New System.Drawing.Size(51, 15)
        Me.PropertiesLabel.TabIndex = 5
        Me.PropertiesLabel.Text = "<a>Properties</a>"
        '
        'AreaCalculatorLabel
        '
        Me.AreaCalculatorLabel.AutoSize = True
        '
        '
        '
        Me.AreaCalculatorLabel.BackgroundStyle.Class = ""
        Me.AreaCalculatorLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AreaCalculatorLabel.Location = New System.Drawing.Point(229, 11)
        Me.AreaCalculatorLabel.Name = "AreaCalculatorLabel"
        Me.AreaCalculatorLabel.Size = New System.Drawing.Size(77, 15)
        Me.AreaCalculatorLabel.TabIndex = 5
        Me.AreaCalculatorLabel.Text = "<a>Area Calculator</a>"
        '
        'SpacingCalculatorLabel
        '
        Me.SpacingCalculatorLabel.AutoSize = True
        '
        '
        '
        Me.SpacingCalculatorLabel.BackgroundStyle.Class = ""
        Me.SpacingCalculatorLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SpacingCalculatorLabel.Location = New System.Drawing.Point(322, 11)
        Me.SpacingCalculatorLabel.Name = "SpacingCalculatorLabel"
        Me.SpacingCalculatorLabel.Size = New System.Drawing.Size(93, 15)
        Me.SpacingCalculatorLabel.TabIndex = 5
        Me.SpacingCalculatorLabel.Text = "<a>Spacing Calculator</a>"
        '
        'CircuitAssignmentLabelX
        '
        '
        '
        '
        Me.CircuitAssignmentLabelX.BackgroundStyle.Class = ""
        Me.CircuitAssignmentLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitAssignmentLabelX.Location = New System.Drawing.Point(431, 7)
        Me.CircuitAssignmentLabelX.Name = "CircuitAssignmentLabelX"
        Me.CircuitAssignmentLabelX.Size = New System.Drawing.Size(105, 23)
        Me.CircuitAssignmentLabelX.TabIndex = 6
        Me.CircuitAssignmentLabelX.Text = "<a>Assign Manifolds</a>"
        '
        'RadiantSpreadsheetView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CircuitAssignmentLabelX)
        Me.Controls.Add(Me.SpacingCalculatorLabel)
        Me.Controls.Add(Me.AreaCalculatorLabel)
        Me.Controls.Add(Me.PropertiesLabel)
        Me.Controls.Add(Me.ProjectSummaryLabel)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.DeleteSelectedLabel)
        Me.Controls.Add(Me.AddRoomLabel)
        Me.Controls.Add(Me.Grid)
        Me.Name = "RadiantSpreadsheetView"
        Me.Size = New System.Drawing.Size(864, 381)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridMenuBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProjectSummaryLabel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grid As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents AddRoomLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents GridMenuBar As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents DeleteSelectedLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents FooterLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ProjectSummaryLabel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RoomMenuButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RoomPropertiesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PropertiesLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents AreaCalculatorLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpacingCalculatorLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitAssignmentLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ResetButton As DevComponents.DotNetBar.ButtonItem
End Class
