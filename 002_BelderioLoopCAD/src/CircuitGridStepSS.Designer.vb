<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CircuitGridStepSS
    Inherits UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.CircuitTree = New DevComponents.AdvTree.AdvTree()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.UpdateCalcButton = New System.Windows.Forms.Button()
        Me.AddTemperatureButton = New System.Windows.Forms.Button()
        Me.ResetWaterTempsButtom = New System.Windows.Forms.Button()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.WaterTempControlLabel = New DevComponents.DotNetBar.LabelX()
        Me.TempControlTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.WaterTempControlPanel = New System.Windows.Forms.Panel()
        Me.ExpandAllLink = New DevComponents.DotNetBar.LabelX()
        Me.CollapseAllLink = New DevComponents.DotNetBar.LabelX()
        Me.CopyToCliboardLabelX = New DevComponents.DotNetBar.LabelX()
        Me.AssignManifoldsButton = New System.Windows.Forms.Button()
        CType(Me.CircuitTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WaterTempControlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'CircuitTree
        '
        Me.CircuitTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.CircuitTree.AllowDrop = True
        Me.CircuitTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CircuitTree.BackColor = System.Drawing.SystemColors.Window
        Me.CircuitTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.CircuitTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.CircuitTree.Location = New System.Drawing.Point(8, 32)
        Me.CircuitTree.Name = "CircuitTree"
        Me.CircuitTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.CircuitTree.NodesConnector = Me.NodeConnector1
        Me.CircuitTree.NodeStyle = Me.ElementStyle1
        Me.CircuitTree.PathSeparator = ";"
        Me.CircuitTree.Size = New System.Drawing.Size(1096, 432)
        Me.CircuitTree.Styles.Add(Me.ElementStyle1)
        Me.CircuitTree.TabIndex = 0
        Me.CircuitTree.Text = "AdvTree1"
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
        'UpdateCalcButton
        '
        Me.UpdateCalcButton.Location = New System.Drawing.Point(8, 3)
        Me.UpdateCalcButton.Name = "UpdateCalcButton"
        Me.UpdateCalcButton.Size = New System.Drawing.Size(79, 23)
        Me.UpdateCalcButton.TabIndex = 1
        Me.UpdateCalcButton.Text = "Update"
        Me.UpdateCalcButton.UseVisualStyleBackColor = True
        '
        'AddTemperatureButton
        '
        Me.AddTemperatureButton.Location = New System.Drawing.Point(93, 3)
        Me.AddTemperatureButton.Name = "AddTemperatureButton"
        Me.AddTemperatureButton.Size = New System.Drawing.Size(100, 23)
        Me.AddTemperatureButton.TabIndex = 2
        Me.AddTemperatureButton.Text = "Add Temperature"
        Me.AddTemperatureButton.UseVisualStyleBackColor = True
        '
        'ResetWaterTempsButtom
        '
        Me.ResetWaterTempsButtom.Location = New System.Drawing.Point(199, 3)
        Me.ResetWaterTempsButtom.Name = "ResetWaterTempsButtom"
        Me.ResetWaterTempsButtom.Size = New System.Drawing.Size(75, 23)
        Me.ResetWaterTempsButtom.TabIndex = 3
        Me.ResetWaterTempsButtom.Text = "Reset All"
        Me.ResetWaterTempsButtom.UseVisualStyleBackColor = True
        '
        'WaterTempControlLabel
        '
        Me.WaterTempControlLabel.AutoSize = True
        '
        '
        '
        Me.WaterTempControlLabel.BackgroundStyle.Class = ""
        Me.WaterTempControlLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WaterTempControlLabel.Location = New System.Drawing.Point(3, 6)
        Me.WaterTempControlLabel.Name = "WaterTempControlLabel"
        Me.WaterTempControlLabel.Size = New System.Drawing.Size(142, 15)
        Me.WaterTempControlLabel.TabIndex = 5
        Me.WaterTempControlLabel.Text = "Default Water Temp Control:"
        Me.WaterTempControlLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TempControlTextBox
        '
        '
        '
        '
        Me.TempControlTextBox.Border.Class = "TextBoxBorder"
        Me.TempControlTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TempControlTextBox.ButtonCustom.Visible = True
        Me.TempControlTextBox.Location = New System.Drawing.Point(150, 3)
        Me.TempControlTextBox.Name = "TempControlTextBox"
        Me.TempControlTextBox.Size = New System.Drawing.Size(284, 20)
        Me.TempControlTextBox.TabIndex = 4
        '
        'WaterTempControlPanel
        '
        Me.WaterTempControlPanel.Controls.Add(Me.WaterTempControlLabel)
        Me.WaterTempControlPanel.Controls.Add(Me.TempControlTextBox)
        Me.WaterTempControlPanel.Location = New System.Drawing.Point(406, 1)
        Me.WaterTempControlPanel.Name = "WaterTempControlPanel"
        Me.WaterTempControlPanel.Size = New System.Drawing.Size(451, 26)
        Me.WaterTempControlPanel.TabIndex = 6
        '
        'ExpandAllLink
        '
        Me.ExpandAllLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.ExpandAllLink.BackgroundStyle.Class = ""
        Me.ExpandAllLink.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ExpandAllLink.Location = New System.Drawing.Point(8, 465)
        Me.ExpandAllLink.Name = "ExpandAllLink"
        Me.ExpandAllLink.Size = New System.Drawing.Size(79, 23)
        Me.ExpandAllLink.TabIndex = 7
        Me.ExpandAllLink.Text = "<a>Expand All (+)</a>"
        '
        'CollapseAllLink
        '
        Me.CollapseAllLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CollapseAllLink.BackgroundStyle.Class = ""
        Me.CollapseAllLink.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CollapseAllLink.Location = New System.Drawing.Point(93, 465)
        Me.CollapseAllLink.Name = "CollapseAllLink"
        Me.CollapseAllLink.Size = New System.Drawing.Size(79, 23)
        Me.CollapseAllLink.TabIndex = 7
        Me.CollapseAllLink.Text = "<a>Collapse All (-)</a>"
        '
        'CopyToCliboardLabelX
        '
        Me.CopyToCliboardLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CopyToCliboardLabelX.AutoSize = True
        '
        '
        '
        Me.CopyToCliboardLabelX.BackgroundStyle.Class = ""
        Me.CopyToCliboardLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CopyToCliboardLabelX.Location = New System.Drawing.Point(181, 469)
        Me.CopyToCliboardLabelX.Name = "CopyToCliboardLabelX"
        Me.CopyToCliboardLabelX.Size = New System.Drawing.Size(93, 15)
        Me.CopyToCliboardLabelX.TabIndex = 9
        Me.CopyToCliboardLabelX.Text = "<a>Copy To Clipboard</a>"
        '
        'AssignManifoldsButton
        '
        Me.AssignManifoldsButton.Location = New System.Drawing.Point(280, 3)
        Me.AssignManifoldsButton.Name = "AssignManifoldsButton"
        Me.AssignManifoldsButton.Size = New System.Drawing.Size(111, 23)
        Me.AssignManifoldsButton.TabIndex = 10
        Me.AssignManifoldsButton.Text = "Assign Manifolds"
        Me.AssignManifoldsButton.UseVisualStyleBackColor = True
        '
        'CircuitGridStepSS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AssignManifoldsButton)
        Me.Controls.Add(Me.CopyToCliboardLabelX)
        Me.Controls.Add(Me.CollapseAllLink)
        Me.Controls.Add(Me.ExpandAllLink)
        Me.Controls.Add(Me.WaterTempControlPanel)
        Me.Controls.Add(Me.ResetWaterTempsButtom)
        Me.Controls.Add(Me.AddTemperatureButton)
        Me.Controls.Add(Me.UpdateCalcButton)
        Me.Controls.Add(Me.CircuitTree)
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "CircuitGridStepSS"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(1113, 488)
        CType(Me.CircuitTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WaterTempControlPanel.ResumeLayout(False)
        Me.WaterTempControlPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CircuitTree As DevComponents.AdvTree.AdvTree
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents UpdateCalcButton As System.Windows.Forms.Button
    Friend WithEvents ResetWaterTempsButtom As System.Windows.Forms.Button
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Public WithEvents AddTemperatureButton As Button
    Friend WithEvents WaterTempControlLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TempControlTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents WaterTempControlPanel As Panel
    Friend WithEvents ExpandAllLink As DevComponents.DotNetBar.LabelX
    Friend WithEvents CollapseAllLink As DevComponents.DotNetBar.LabelX
    Friend WithEvents CopyToCliboardLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AssignManifoldsButton As Button
End Class
