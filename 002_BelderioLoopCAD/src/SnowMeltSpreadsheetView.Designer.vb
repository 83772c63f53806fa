<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnowMeltSpreadsheetView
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

        Dim RadiantSpreadsheetModeCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Grid = New DevComponents.DotNetBar.Controls.DataGridViewX
        Me.DeleteSelectedLabel = New DevComponents.DotNetBar.LabelX
        Me.AddRoomLabel = New DevComponents.DotNetBar.LabelX
        Me.FooterLabel = New DevComponents.DotNetBar.LabelX
        Me.ProjectSummaryLabel = New DevComponents.DotNetBar.PanelEx
        Me.AreaCalculatorLabel = New DevComponents.DotNetBar.LabelX
        Me.CircuitAssignmentLabelX = New DevComponents.DotNetBar.LabelX
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem
        Me.ResetButton = New DevComponents.DotNetBar.ButtonItem
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProjectSummaryLabel.SuspendLayout()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ContextMenuBar1.SetContextMenuEx(Me.Grid, Me.ButtonItem1)
        RadiantSpreadsheetModeCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        RadiantSpreadsheetModeCellStyle.BackColor = System.Drawing.SystemColors.Window
        RadiantSpreadsheetModeCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        RadiantSpreadsheetModeCellStyle.ForeColor = System.Drawing.SystemColors.ControlText
        RadiantSpreadsheetModeCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
        RadiantSpreadsheetModeCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText
        RadiantSpreadsheetModeCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.DefaultCellStyle = RadiantSpreadsheetModeCellStyle
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.Grid.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.Grid.Location = New System.Drawing.Point(3, 24)
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(813, 312)
        Me.Grid.TabIndex = 1
        '
        'DeleteSelectedLabel
        '
        Me.DeleteSelectedLabel.AutoSize = True
        Me.DeleteSelectedLabel.BackgroundStyle.Class = ""
        Me.DeleteSelectedLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DeleteSelectedLabel.Location = New System.Drawing.Point(102, 3)
        Me.DeleteSelectedLabel.Name = "DeleteSelectedLabel"
        Me.DeleteSelectedLabel.Size = New System.Drawing.Size(87, 15)
        Me.DeleteSelectedLabel.TabIndex = 3
        Me.DeleteSelectedLabel.Text = "<a>Delete Snow Melt</a>"
        '
        'AddRoomLabel
        '
        Me.AddRoomLabel.AutoSize = True
        Me.AddRoomLabel.BackgroundStyle.Class = ""
        Me.AddRoomLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AddRoomLabel.Location = New System.Drawing.Point(3, 3)
        Me.AddRoomLabel.Name = "AddRoomLabel"
        Me.AddRoomLabel.Size = New System.Drawing.Size(75, 15)
        Me.AddRoomLabel.TabIndex = 2
        Me.AddRoomLabel.Text = "<a>Add Snow Melt</a>"
        '
        'FooterLabel
        '
        Me.FooterLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FooterLabel.BackgroundStyle.Class = ""
        Me.FooterLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FooterLabel.Location = New System.Drawing.Point(3, 342)
        Me.FooterLabel.Name = "FooterLabel"
        Me.FooterLabel.Size = New System.Drawing.Size(813, 39)
        Me.FooterLabel.TabIndex = 4
        Me.FooterLabel.Text = "LabelX1"
        Me.FooterLabel.WordWrap = True
        '
        'ProjectSummaryLabel
        '
        Me.ProjectSummaryLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProjectSummaryLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ProjectSummaryLabel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ProjectSummaryLabel.ColorSchemeStyle = CType(6, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.ProjectSummaryLabel.Controls.Add(Me.ContextMenuBar1)
        Me.ProjectSummaryLabel.Location = New System.Drawing.Point(422, 3)
        Me.ProjectSummaryLabel.MinimumSize = New System.Drawing.Size(0, 20)
        Me.ProjectSummaryLabel.Name = "ProjectSummaryLabel"
        Me.ProjectSummaryLabel.Size = New System.Drawing.Size(391, 20)
        Me.ProjectSummaryLabel.Style.Alignment = System.Drawing.StringAlignment.Far
        Me.ProjectSummaryLabel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ProjectSummaryLabel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ProjectSummaryLabel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ProjectSummaryLabel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ProjectSummaryLabel.Style.CornerDiameter = 4
        Me.ProjectSummaryLabel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.ProjectSummaryLabel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ProjectSummaryLabel.Style.GradientAngle = 90
        Me.ProjectSummaryLabel.Style.MarginLeft = 3
        Me.ProjectSummaryLabel.Style.MarginRight = 3
        Me.ProjectSummaryLabel.TabIndex = 5
        Me.ProjectSummaryLabel.Text = "PanelEx1"
        '
        'AreaCalculatorLabel
        '
        Me.AreaCalculatorLabel.AutoSize = True
        Me.AreaCalculatorLabel.BackgroundStyle.Class = ""
        Me.AreaCalculatorLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AreaCalculatorLabel.Location = New System.Drawing.Point(213, 3)
        Me.AreaCalculatorLabel.Name = "AreaCalculatorLabel"
        Me.AreaCalculatorLabel.Size = New System.Drawing.Size(77, 15)
        Me.AreaCalculatorLabel.TabIndex = 6
        Me.AreaCalculatorLabel.Text = "<a>Area Calculator</a>"
        '
        'CircuitAssignmentLabelX
        '
        Me.CircuitAssignmentLabelX.BackgroundStyle.Class = ""
        Me.CircuitAssignmentLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitAssignmentLabelX.Location = New System.Drawing.Point(311, -1)
        Me.CircuitAssignmentLabelX.Name = "CircuitAssignmentLabelX"
        Me.CircuitAssignmentLabelX.Size = New System.Drawing.Size(105, 23)
        Me.CircuitAssignmentLabelX.TabIndex = 7
        Me.CircuitAssignmentLabelX.Text = "<a>Assign Manifolds</a>"
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1})
        Me.ContextMenuBar1.Location = New System.Drawing.Point(142, -5)
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Size = New System.Drawing.Size(75, 25)
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = CType(8, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.ContextMenuBar1.TabIndex = 0
        Me.ContextMenuBar1.TabStop = False
        Me.ContextMenuBar1.Text = "ContextMenuBar1"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.AutoExpandOnClick = True
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ResetButton})
        Me.ButtonItem1.Text = "ButtonItem1"
        '
        'ResetButton
        '
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Text = "Reset Area/Circuits"
        '
        'SnowMeltSpreadsheetView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CircuitAssignmentLabelX)
        Me.Controls.Add(Me.AreaCalculatorLabel)
        Me.Controls.Add(Me.ProjectSummaryLabel)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.DeleteSelectedLabel)
        Me.Controls.Add(Me.AddRoomLabel)
        Me.Controls.Add(Me.Grid)
        Me.Name = "SnowMeltSpreadsheetView"
        Me.Size = New System.Drawing.Size(819, 384)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProjectSummaryLabel.ResumeLayout(False)
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grid As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents DeleteSelectedLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents AddRoomLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents FooterLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ProjectSummaryLabel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents AreaCalculatorLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitAssignmentLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ResetButton As DevComponents.DotNetBar.ButtonItem
End Class
