<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditCircuitAreaTools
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
        Me.CircuitToolsPanel = New DevComponents.DotNetBar.ItemPanel
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem
        Me.AddManifoldButton = New DevComponents.DotNetBar.ButtonItem
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
        Me.CircuitEntryButton = New DevComponents.DotNetBar.ButtonItem
        Me.CircuitAreaButton = New DevComponents.DotNetBar.ButtonItem
        Me.CircuitAreaJogButton = New DevComponents.DotNetBar.ButtonItem
        Me.SplitRoomButton = New DevComponents.DotNetBar.ButtonItem
        Me.DeleteAreasButton = New DevComponents.DotNetBar.ButtonItem
        Me.ExitEditorButton = New DevComponents.DotNetBar.ButtonItem
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider
        Me.SuspendLayout()
        '
        'CircuitToolsPanel
        '
        Me.CircuitToolsPanel.AutoScroll = True
        '
        '
        '
        Me.CircuitToolsPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.CircuitToolsPanel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitToolsPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.CircuitToolsPanel.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.CircuitToolsPanel.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitToolsPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.CircuitToolsPanel.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitToolsPanel.BackgroundStyle.BorderRightWidth = 1
        Me.CircuitToolsPanel.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.CircuitToolsPanel.BackgroundStyle.BorderTopWidth = 1
        Me.CircuitToolsPanel.BackgroundStyle.Class = ""
        Me.CircuitToolsPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircuitToolsPanel.BackgroundStyle.PaddingBottom = 1
        Me.CircuitToolsPanel.BackgroundStyle.PaddingLeft = 1
        Me.CircuitToolsPanel.BackgroundStyle.PaddingRight = 1
        Me.CircuitToolsPanel.BackgroundStyle.PaddingTop = 1
        Me.CircuitToolsPanel.ContainerControlProcessDialogKey = True
        Me.CircuitToolsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CircuitToolsPanel.FadeEffect = False
        Me.BelderioHelpProvider1.SetHelpNavigator(Me.CircuitToolsPanel, System.Windows.Forms.HelpNavigator.Topic)
        Me.CircuitToolsPanel.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.AddManifoldButton, Me.LabelItem1, Me.CircuitEntryButton, Me.CircuitAreaButton, Me.CircuitAreaJogButton, Me.SplitRoomButton, Me.DeleteAreasButton, Me.ExitEditorButton})
        Me.CircuitToolsPanel.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.CircuitToolsPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.CircuitToolsPanel.Location = New System.Drawing.Point(0, 0)
        Me.CircuitToolsPanel.Name = "CircuitToolsPanel"
        Me.BelderioHelpProvider1.SetShowHelp(Me.CircuitToolsPanel, True)
        Me.CircuitToolsPanel.Size = New System.Drawing.Size(362, 543)
        Me.CircuitToolsPanel.TabIndex = 1
        Me.CircuitToolsPanel.Text = "ItemPanel2"
        '
        'LabelItem3
        '
        Me.LabelItem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem3.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem3.Name = "LabelItem3"
        Me.LabelItem3.PaddingBottom = 5
        Me.LabelItem3.Text = "Manifolds"
        '
        'AddManifoldButton
        '
        Me.AddManifoldButton.BeginGroup = True
        Me.AddManifoldButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AddManifoldButton.Image = ToolIcons.ADDMANIFOLD
        Me.AddManifoldButton.ImagePaddingHorizontal = 25
        Me.AddManifoldButton.Name = "AddManifoldButton"
        Me.AddManifoldButton.Text = "Add Manifold"
        '
        'LabelItem1
        '
        Me.LabelItem1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem1.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.PaddingBottom = 5
        Me.LabelItem1.Text = "Edit Circuit Areas"
        '
        'CircuitEntryButton
        '
        Me.CircuitEntryButton.BeginGroup = True
        Me.CircuitEntryButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CircuitEntryButton.Image = ToolIcons.id_defineentryvector
        Me.CircuitEntryButton.ImagePaddingHorizontal = 25
        Me.CircuitEntryButton.Name = "CircuitEntryButton"
        Me.CircuitEntryButton.Text = "Circuit Entry"
        '
        'CircuitAreaButton
        '
        Me.CircuitAreaButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CircuitAreaButton.Image = ToolIcons.DrawCircuitArea
        Me.CircuitAreaButton.ImagePaddingHorizontal = 25
        Me.CircuitAreaButton.Name = "CircuitAreaButton"
        Me.CircuitAreaButton.Text = "Draw/Split Circuit Area"
        Me.CircuitAreaButton.Tooltip = "Draw a new Circuit Area or split and existing room into multiple circuit areas"
        '
        'CircuitAreaJogButton
        '
        Me.CircuitAreaJogButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CircuitAreaJogButton.Image = ToolIcons.InsertCircuitAreaJog
        Me.CircuitAreaJogButton.ImagePaddingHorizontal = 25
        Me.CircuitAreaJogButton.Name = "CircuitAreaJogButton"
        Me.CircuitAreaJogButton.Text = "Insert Jog"
        Me.CircuitAreaJogButton.Tooltip = "Insert a jog or offset on a Circuit Area boundary"
        '
        'SplitRoomButton
        '
        Me.SplitRoomButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.SplitRoomButton.Image = ToolIcons.SplitRoom
        Me.SplitRoomButton.ImagePaddingHorizontal = 25
        Me.SplitRoomButton.Name = "SplitRoomButton"
        Me.SplitRoomButton.Text = "Split Room"
        '
        'DeleteAreasButton
        '
        Me.DeleteAreasButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DeleteAreasButton.Image = ToolIcons.DeleteAllCircuitAreas
        Me.DeleteAreasButton.ImagePaddingHorizontal = 25
        Me.DeleteAreasButton.Name = "DeleteAreasButton"
        Me.DeleteAreasButton.Text = "Delete All Circuit Areas"
        Me.DeleteAreasButton.Tooltip = "Delete all Circuit Areas on the current floorplan"
        '
        'ExitEditorButton
        '
        Me.ExitEditorButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ExitEditorButton.Image = ToolIcons.ExitIcon
        Me.ExitEditorButton.ImagePaddingHorizontal = 25
        Me.ExitEditorButton.Name = "ExitEditorButton"
        Me.ExitEditorButton.Text = "Close Area Editor"
        Me.ExitEditorButton.Tooltip = "Go back to the Circuits Step"
        '
        'EditCircuitAreaTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CircuitToolsPanel)
        Me.Name = "EditCircuitAreaTools"
        Me.Size = New System.Drawing.Size(362, 543)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CircuitToolsPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents AddManifoldButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents CircuitAreaButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ExitEditorButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CircuitAreaJogButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteAreasButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CircuitEntryButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SplitRoomButton As DevComponents.DotNetBar.ButtonItem
End Class
