<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZoneGridView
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
        Me.ZoneTree = New DevComponents.AdvTree.AdvTree()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        CType(Me.ZoneTree,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'ZoneTree
        '
        Me.ZoneTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.ZoneTree.AllowDrop = true
        Me.ZoneTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ZoneTree.BackColor = System.Drawing.SystemColors.Window
        Me.ZoneTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.BelderioHelpProvider1.SetHelpKeyword(Me.ZoneTree, Belderio.CAD.Application.App.AW.RootHelpTopic & "/CAD_and_Data_Views.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me.ZoneTree, System.Windows.Forms.HelpNavigator.Topic)
        Me.ZoneTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ZoneTree.Location = New System.Drawing.Point(3, 3)
        Me.ZoneTree.Name = "ZoneTree"
        Me.ZoneTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.ZoneTree.NodesConnector = Me.NodeConnector1
        Me.ZoneTree.NodeStyle = Me.ElementStyle1
        Me.ZoneTree.PathSeparator = ";"
        Me.BelderioHelpProvider1.SetShowHelp(Me.ZoneTree, true)
        Me.ZoneTree.Size = New System.Drawing.Size(731, 344)
        Me.ZoneTree.Styles.Add(Me.ElementStyle1)
        Me.ZoneTree.SuspendPaint = false
        Me.ZoneTree.TabIndex = 0
        Me.ZoneTree.Text = "AdvTree1"
        '
        'Node1
        '
        Me.Node1.Expanded = true
        Me.Node1.Name = "Node1"
        Me.Node1.Text = "Node1"
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'ZoneGridView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ZoneTree)
        Me.Name = "ZoneGridView"
        Me.Size = New System.Drawing.Size(737, 350)
        CType(Me.ZoneTree,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents ZoneTree As DevComponents.AdvTree.AdvTree
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
End Class
