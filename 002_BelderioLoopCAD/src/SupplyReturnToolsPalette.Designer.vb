<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SupplyReturnToolsPalette
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.CircuitToolsPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.AddSourceButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.PipeToolContainer = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.GalleryGroup1 = New DevComponents.DotNetBar.GalleryGroup()
        Me.GalleryGroup2 = New DevComponents.DotNetBar.GalleryGroup()
        Me.GalleryGroup3 = New DevComponents.DotNetBar.GalleryGroup()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.ResetSizingButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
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
        Me.CircuitToolsPanel.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddSourceButton, Me.LabelItem3, Me.PipeToolContainer, Me.ResetSizingButton, Me.LabelItem1})
        Me.CircuitToolsPanel.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.CircuitToolsPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.CircuitToolsPanel.Location = New System.Drawing.Point(0, 0)
        Me.CircuitToolsPanel.Name = "CircuitToolsPanel"
        Me.BelderioHelpProvider1.SetShowHelp(Me.CircuitToolsPanel, True)
        Me.CircuitToolsPanel.Size = New System.Drawing.Size(362, 543)
        Me.CircuitToolsPanel.TabIndex = 1
        Me.CircuitToolsPanel.Text = "ItemPanel2"
        '
        'AddSourceButton
        '
        Me.AddSourceButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AddSourceButton.Image = ToolIcons.WaterSource
        Me.AddSourceButton.ImagePaddingHorizontal = 25
        Me.AddSourceButton.ImagePaddingVertical = 25
        Me.AddSourceButton.Name = "AddSourceButton"
        Me.AddSourceButton.Text = "Add Building Source"
        '
        'LabelItem3
        '
        Me.LabelItem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem3.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem3.Name = "LabelItem3"
        Me.LabelItem3.PaddingBottom = 5
        Me.LabelItem3.Text = "Draw Pipe"
        '
        'PipeToolContainer
        '
        Me.PipeToolContainer.BackgroundStyle.Class = ""
        Me.PipeToolContainer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PipeToolContainer.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.PipeToolContainer.Name = "PipeToolContainer"
        '
        'LabelItem1
        '
        Me.LabelItem1.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.LabelItem1.BorderType = DevComponents.DotNetBar.eBorderType.[SingleLine]
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.Text = "<br></br><b>Elevation Changes:</b><br></br><br></br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "T" &
    "o account for elevation change of a pipe <br></br>run, right-click on the pipe " &
    "and enter a value for <br></br>'Additional Length'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LabelItem1.WordWrap = True
        '
        'GalleryGroup1
        '
        Me.GalleryGroup1.Name = "GalleryGroup1"
        Me.GalleryGroup1.Text = "GalleryGroup1"
        '
        'GalleryGroup2
        '
        Me.GalleryGroup2.Name = "GalleryGroup2"
        Me.GalleryGroup2.Text = "GalleryGroup2"
        '
        'GalleryGroup3
        '
        Me.GalleryGroup3.Name = "GalleryGroup3"
        Me.GalleryGroup3.Text = "GalleryGroup3"
        '
        'ButtonItem3
        '
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.Text = "Add Fixture"
        '
        'ResetSizingButton
        '
        Me.ResetSizingButton.AutoExpandOnClick = True
        Me.ResetSizingButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ResetSizingButton.Image = My.Resources.Resources.reload
        Me.ResetSizingButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ResetSizingButton.ImagePaddingHorizontal = 25
        Me.ResetSizingButton.ImagePaddingVertical = 25
        Me.ResetSizingButton.ImageSmall = My.Resources.Resources.reload
        Me.ResetSizingButton.Name = "ResetSizingButton"
        Me.ResetSizingButton.PopupSide = DevComponents.DotNetBar.ePopupSide.Right
        Me.ResetSizingButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.ButtonItem2})
        Me.ResetSizingButton.Text = "Reset Sizing"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "ButtonItem1"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.Text = "ButtonItem2"
        '
        'SupplyReturnToolsPalette
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CircuitToolsPanel)
        Me.Name = "SupplyReturnToolsPalette"
        Me.Size = New System.Drawing.Size(362, 543)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CircuitToolsPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents PipeToolContainer As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents AddSourceButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GalleryGroup1 As DevComponents.DotNetBar.GalleryGroup
    Friend WithEvents GalleryGroup2 As DevComponents.DotNetBar.GalleryGroup
    Friend WithEvents GalleryGroup3 As DevComponents.DotNetBar.GalleryGroup
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ResetSizingButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
End Class
