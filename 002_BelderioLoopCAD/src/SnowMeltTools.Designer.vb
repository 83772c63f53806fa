<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnowMeltTools
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SnowMeltTools))
        Me.FloorplanActionsPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.DrawWallButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DrawBoundaryButton = New DevComponents.DotNetBar.ButtonItem()
        Me.InsertJogButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RectangleButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.AngledButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CShapeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LShapeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.TShapeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.TrapazoidButton = New DevComponents.DotNetBar.ButtonItem()
        Me.FiveSidedButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SShapeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.EightSidedButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CustomSizeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem()
        Me.DrawObjectButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DrawHolesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem()
        Me.SnowMeltPropertiesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BackgroundSettingsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.SuspendLayout()
        '
        'FloorplanActionsPanel
        '
        Me.FloorplanActionsPanel.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.FloorplanActionsPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.FloorplanActionsPanel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FloorplanActionsPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.FloorplanActionsPanel.BackgroundStyle.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.FloorplanActionsPanel.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FloorplanActionsPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.FloorplanActionsPanel.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FloorplanActionsPanel.BackgroundStyle.BorderRightWidth = 1
        Me.FloorplanActionsPanel.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FloorplanActionsPanel.BackgroundStyle.BorderTopWidth = 1
        Me.FloorplanActionsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FloorplanActionsPanel.FadeEffect = False
        Me.BelderioHelpProvider1.SetHelpKeyword(Me.FloorplanActionsPanel, "Snowmelt/Drawing_a_Snow_Melt_Area.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me.FloorplanActionsPanel, System.Windows.Forms.HelpNavigator.Topic)
        Me.FloorplanActionsPanel.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.DrawWallButton, Me.DrawBoundaryButton, Me.InsertJogButton, Me.RectangleButton, Me.ButtonItem2, Me.LabelItem5, Me.DrawObjectButton, Me.DrawHolesButton, Me.LabelItem6, Me.SnowMeltPropertiesButton, Me.BackgroundSettingsButton})
        Me.FloorplanActionsPanel.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.FloorplanActionsPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.FloorplanActionsPanel.Location = New System.Drawing.Point(0, 0)
        Me.FloorplanActionsPanel.MultiLine = True
        Me.FloorplanActionsPanel.Name = "FloorplanActionsPanel"
        Me.BelderioHelpProvider1.SetShowHelp(Me.FloorplanActionsPanel, True)
        Me.FloorplanActionsPanel.Size = New System.Drawing.Size(175, 492)
        Me.FloorplanActionsPanel.TabIndex = 1
        Me.FloorplanActionsPanel.Text = "ItemPanel1"
        '
        'LabelItem3
        '
        Me.LabelItem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem3.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem3.Name = "LabelItem3"
        Me.LabelItem3.Text = "Snow Melt Areas"
        '
        'DrawWallButton
        '
        Me.DrawWallButton.BeginGroup = True
        Me.DrawWallButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DrawWallButton.Image = ToolIcons.defineroom
        Me.DrawWallButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.DrawWallButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.DrawWallButton.ImagePaddingHorizontal = 20
        Me.DrawWallButton.Name = "DrawWallButton"
        Me.DrawWallButton.Text = "Draw Boundary"
        '
        'DrawBoundaryButton
        '
        Me.DrawBoundaryButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DrawBoundaryButton.Image = ToolIcons.RoomBoundary
        Me.DrawBoundaryButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.DrawBoundaryButton.ImagePaddingHorizontal = 20
        Me.DrawBoundaryButton.Name = "DrawBoundaryButton"
        Me.DrawBoundaryButton.Stretch = True
        Me.DrawBoundaryButton.Text = "Room Boundary / Split"
        Me.DrawBoundaryButton.Visible = False
        '
        'InsertJogButton
        '
        Me.InsertJogButton.BeginGroup = True
        Me.InsertJogButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.InsertJogButton.Image = ToolIcons.InsertWallJog
        Me.InsertJogButton.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.InsertJogButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.InsertJogButton.ImagePaddingHorizontal = 20
        Me.InsertJogButton.Name = "InsertJogButton"
        Me.InsertJogButton.Text = "Insert Bump Out"
        '
        'RectangleButton
        '
        Me.RectangleButton.BeginGroup = True
        Me.RectangleButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.RectangleButton.Image = ToolIcons.Rect
        Me.RectangleButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.RectangleButton.ImagePaddingHorizontal = 20
        Me.RectangleButton.Name = "RectangleButton"
        Me.RectangleButton.Text = "Rectangle"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.AutoExpandOnClick = True
        Me.ButtonItem2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem2.Image = ToolIcons.SubRooms
        Me.ButtonItem2.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.ButtonItem2.ImagePaddingHorizontal = 20
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.PopupSide = DevComponents.DotNetBar.ePopupSide.Right
        Me.ButtonItem2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AngledButton, Me.CShapeButton, Me.LShapeButton, Me.TShapeButton, Me.TrapazoidButton, Me.FiveSidedButton, Me.SShapeButton, Me.EightSidedButton, Me.CustomSizeButton})
        Me.ButtonItem2.Text = "More Shapes"
        '
        'AngledButton
        '
        Me.AngledButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AngledButton.Image = ToolIcons.Angle
        Me.AngledButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.AngledButton.ImagePaddingHorizontal = 8
        Me.AngledButton.Name = "AngledButton"
        Me.AngledButton.Text = "Angled"
        '
        'CShapeButton
        '
        Me.CShapeButton.Image = ToolIcons.CShape
        Me.CShapeButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.CShapeButton.ImagePaddingHorizontal = 8
        Me.CShapeButton.Name = "CShapeButton"
        Me.CShapeButton.Text = "C-Shape"
        '
        'LShapeButton
        '
        Me.LShapeButton.Image = ToolIcons.LShape
        Me.LShapeButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.LShapeButton.ImagePaddingHorizontal = 8
        Me.LShapeButton.Name = "LShapeButton"
        Me.LShapeButton.Text = "L-Shape"
        '
        'TShapeButton
        '
        Me.TShapeButton.Image = ToolIcons.TShape
        Me.TShapeButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.TShapeButton.ImagePaddingHorizontal = 8
        Me.TShapeButton.Name = "TShapeButton"
        Me.TShapeButton.Text = "T-Shape"
        '
        'TrapazoidButton
        '
        Me.TrapazoidButton.Image = ToolIcons.Trapezoid
        Me.TrapazoidButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.TrapazoidButton.ImagePaddingHorizontal = 8
        Me.TrapazoidButton.Name = "TrapazoidButton"
        Me.TrapazoidButton.Text = "Trapazoid"
        '
        'FiveSidedButton
        '
        Me.FiveSidedButton.Image = ToolIcons._5Sided
        Me.FiveSidedButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.FiveSidedButton.ImagePaddingHorizontal = 8
        Me.FiveSidedButton.Name = "FiveSidedButton"
        Me.FiveSidedButton.Text = "5-Sided"
        '
        'SShapeButton
        '
        Me.SShapeButton.Image = ToolIcons.SShape
        Me.SShapeButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.SShapeButton.ImagePaddingHorizontal = 8
        Me.SShapeButton.Name = "SShapeButton"
        Me.SShapeButton.Text = "S-Shape"
        '
        'EightSidedButton
        '
        Me.EightSidedButton.Image = ToolIcons._8Sided
        Me.EightSidedButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.EightSidedButton.ImagePaddingHorizontal = 8
        Me.EightSidedButton.Name = "EightSidedButton"
        Me.EightSidedButton.Text = "8-Sided"
        '
        'CustomSizeButton
        '
        Me.CustomSizeButton.Image = ToolIcons.CustomRoom
        Me.CustomSizeButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.CustomSizeButton.ImagePaddingHorizontal = 8
        Me.CustomSizeButton.Name = "CustomSizeButton"
        Me.CustomSizeButton.Text = "Custom Size..."
        '
        'LabelItem5
        '
        Me.LabelItem5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem5.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem5.Name = "LabelItem5"
        Me.LabelItem5.Text = "Other Objects"
        '
        'DrawObjectButton
        '
        Me.DrawObjectButton.BeginGroup = True
        Me.DrawObjectButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DrawObjectButton.Icon = CType(resources.GetObject("DrawObjectButton.Icon"), System.Drawing.Icon)
        Me.DrawObjectButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.DrawObjectButton.ImagePaddingHorizontal = 20
        Me.DrawObjectButton.Name = "DrawObjectButton"
        Me.DrawObjectButton.Text = "Draw Object"
        '
        'DrawHolesButton
        '
        Me.DrawHolesButton.BeginGroup = True
        Me.DrawHolesButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DrawHolesButton.Image = CType(resources.GetObject("DrawHolesButton.Image"), System.Drawing.Image)
        Me.DrawHolesButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.DrawHolesButton.ImagePaddingHorizontal = 20
        Me.DrawHolesButton.Name = "DrawHolesButton"
        Me.DrawHolesButton.Text = "Draw Holes"
        '
        'LabelItem6
        '
        Me.LabelItem6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem6.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem6.Name = "LabelItem6"
        Me.LabelItem6.Text = "Other Tools"
        '
        'SnowMeltPropertiesButton
        '
        Me.SnowMeltPropertiesButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.SnowMeltPropertiesButton.Image = ToolIcons.PropertiesHH
        Me.SnowMeltPropertiesButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.SnowMeltPropertiesButton.ImagePaddingHorizontal = 20
        Me.SnowMeltPropertiesButton.Name = "SnowMeltPropertiesButton"
        Me.SnowMeltPropertiesButton.Text = "Snow Melt Properties"
        '
        'BackgroundSettingsButton
        '
        Me.BackgroundSettingsButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.BackgroundSettingsButton.Image = ToolIcons.DWGIcon
        Me.BackgroundSettingsButton.ImageListSizeSelection = DevComponents.DotNetBar.eButtonImageListSelection.NotSet
        Me.BackgroundSettingsButton.ImagePaddingHorizontal = 20
        Me.BackgroundSettingsButton.Name = "BackgroundSettingsButton"
        Me.BackgroundSettingsButton.Text = "Background Settings"
        '
        'SnowMeltTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.FloorplanActionsPanel)
        Me.Name = "SnowMeltTools"
        Me.Size = New System.Drawing.Size(175, 492)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FloorplanActionsPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents DrawWallButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrawBoundaryButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RectangleButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AngledButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CShapeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LShapeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TShapeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TrapazoidButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents FiveSidedButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SShapeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents EightSidedButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents DrawObjectButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents SnowMeltPropertiesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CustomSizeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrawHolesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BelderioHelpProvider1 As UI.BelderioHelpProvider
    Friend WithEvents BackgroundSettingsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents InsertJogButton As DevComponents.DotNetBar.ButtonItem

End Class
