<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickDesignTools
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QuickDesignTools))
        Me.CircuitToolsPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.AddManifoldButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CircuitReserveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CalculateButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ConvertToFullDrawingButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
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
        Me.CircuitToolsPanel.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.AddManifoldButton, Me.CircuitReserveButton, Me.CalculateButton, Me.ConvertToFullDrawingButton})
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
        'CircuitReserveButton
        '
        Me.CircuitReserveButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CircuitReserveButton.Image = ToolIcons.AddCircuitReserve
        Me.CircuitReserveButton.ImagePaddingHorizontal = 25
        Me.CircuitReserveButton.Name = "CircuitReserveButton"
        Me.CircuitReserveButton.Text = "Circuit Reserve"
        '
        'CalculateButton
        '
        Me.CalculateButton.BeginGroup = True
        Me.CalculateButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.CalculateButton.Image = CType(resources.GetObject("CalculateButton.Image"), System.Drawing.Image)
        Me.CalculateButton.ImagePaddingHorizontal = 25
        Me.CalculateButton.Name = "CalculateButton"
        Me.CalculateButton.Text = "Update Calculations"
        '
        'ConvertToFullDrawingButton
        '
        Me.ConvertToFullDrawingButton.BeginGroup = True
        Me.ConvertToFullDrawingButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ConvertToFullDrawingButton.Image = CType(resources.GetObject("ConvertToFullDrawingButton.Image"), System.Drawing.Image)
        Me.ConvertToFullDrawingButton.ImagePaddingHorizontal = 25
        Me.ConvertToFullDrawingButton.Name = "ConvertToFullDrawingButton"
        Me.ConvertToFullDrawingButton.Text = "Convert To Full Drawing"
        '
        'QuickQuoteTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CircuitToolsPanel)
        Me.Name = "QuickQuoteTools"
        Me.Size = New System.Drawing.Size(362, 543)
        Me.ResumeLayout(False)

	End Sub
	Friend WithEvents CircuitToolsPanel As DevComponents.DotNetBar.ItemPanel
	Friend WithEvents AddManifoldButton As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents CalculateButton As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents CircuitReserveButton As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents ConvertToFullDrawingButton As DevComponents.DotNetBar.ButtonItem
End Class
