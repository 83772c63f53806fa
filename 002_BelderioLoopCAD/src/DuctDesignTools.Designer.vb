<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DuctDesignTools
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DuctDesignTools))
        Me.DuctToolsPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.DebugSetupDucts = New System.Windows.Forms.Button()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.AddSupplyButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddReturnButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LayoutSupplyGrills = New DevComponents.DotNetBar.ButtonItem()
        Me.LayoutCurrentRoomButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.LayoutAllRoomsButtonItem = New DevComponents.DotNetBar.ButtonItem()
        Me.GrillSettingsDialog = New DevComponents.DotNetBar.ButtonItem()
        Me.AddAirHandlerButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DrawDuctButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddRiserButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CalculateButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DuctFloorplanOutlines = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.RectangularComboItem = New DevComponents.Editors.ComboItem()
        Me.RoundComboItem = New DevComponents.Editors.ComboItem()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.DuctToolsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DuctToolsPanel
        '
        Me.DuctToolsPanel.AutoScroll = True
        '
        '
        '
        Me.DuctToolsPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.DuctToolsPanel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DuctToolsPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.DuctToolsPanel.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.DuctToolsPanel.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DuctToolsPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.DuctToolsPanel.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DuctToolsPanel.BackgroundStyle.BorderRightWidth = 1
        Me.DuctToolsPanel.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DuctToolsPanel.BackgroundStyle.BorderTopWidth = 1
        Me.DuctToolsPanel.BackgroundStyle.Class = ""
        Me.DuctToolsPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DuctToolsPanel.BackgroundStyle.PaddingBottom = 1
        Me.DuctToolsPanel.BackgroundStyle.PaddingLeft = 1
        Me.DuctToolsPanel.BackgroundStyle.PaddingRight = 1
        Me.DuctToolsPanel.BackgroundStyle.PaddingTop = 1
        Me.DuctToolsPanel.ContainerControlProcessDialogKey = True
        Me.DuctToolsPanel.Controls.Add(Me.DebugSetupDucts)
        Me.DuctToolsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DuctToolsPanel.FadeEffect = False
        Me.BelderioHelpProvider1.SetHelpNavigator(Me.DuctToolsPanel, System.Windows.Forms.HelpNavigator.Topic)
        Me.DuctToolsPanel.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem3, Me.AddSupplyButton, Me.AddReturnButton, Me.LayoutSupplyGrills, Me.GrillSettingsDialog, Me.AddAirHandlerButton, Me.DrawDuctButton, Me.AddRiserButton, Me.CalculateButton, Me.DuctFloorplanOutlines})
        Me.DuctToolsPanel.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.DuctToolsPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.DuctToolsPanel.Location = New System.Drawing.Point(0, 0)
        Me.DuctToolsPanel.Name = "DuctToolsPanel"
        Me.BelderioHelpProvider1.SetShowHelp(Me.DuctToolsPanel, True)
        Me.DuctToolsPanel.Size = New System.Drawing.Size(362, 543)
        Me.DuctToolsPanel.TabIndex = 1
        Me.DuctToolsPanel.Text = "ItemPanel2"
        '
        'DebugSetupDucts
        '
        Me.DebugSetupDucts.Location = New System.Drawing.Point(21, 329)
        Me.DebugSetupDucts.Name = "DebugSetupDucts"
        Me.DebugSetupDucts.Size = New System.Drawing.Size(163, 23)
        Me.DebugSetupDucts.TabIndex = 0
        Me.DebugSetupDucts.Text = "DEBUG: Allow Ducts"
        Me.DebugSetupDucts.UseVisualStyleBackColor = True
        '
        'LabelItem3
        '
        Me.LabelItem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelItem3.ForeColor = System.Drawing.Color.Gray
        Me.LabelItem3.Name = "LabelItem3"
        Me.LabelItem3.PaddingBottom = 5
        Me.LabelItem3.Text = "Air Terminals"
        '
        'AddSupplyButton
        '
        Me.AddSupplyButton.BeginGroup = True
        Me.AddSupplyButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AddSupplyButton.Image = Global.Belderio.LoopCAD.ToolIcons.SupplyAirGrill
        Me.AddSupplyButton.ImagePaddingHorizontal = 25
        Me.AddSupplyButton.Name = "AddSupplyButton"
        Me.AddSupplyButton.Text = "Supply Grill"
        '
        'AddReturnButton
        '
        Me.AddReturnButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AddReturnButton.Image = Global.Belderio.LoopCAD.ToolIcons.ReturnAirGrill
        Me.AddReturnButton.ImagePaddingHorizontal = 25
        Me.AddReturnButton.Name = "AddReturnButton"
        Me.AddReturnButton.Text = "Return Grill"
        '
        'LayoutSupplyGrills
        '
        Me.LayoutSupplyGrills.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.LayoutSupplyGrills.Image = Global.Belderio.LoopCAD.ToolIcons.AutoAirGrill
        Me.LayoutSupplyGrills.ImagePaddingHorizontal = 25
        Me.LayoutSupplyGrills.Name = "LayoutSupplyGrills"
        Me.LayoutSupplyGrills.PopupSide = DevComponents.DotNetBar.ePopupSide.Right
        Me.LayoutSupplyGrills.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LayoutCurrentRoomButtonItem, Me.LayoutAllRoomsButtonItem})
        Me.LayoutSupplyGrills.Text = "Auto Layout Grills"
        '
        'LayoutCurrentRoomButtonItem
        '
        Me.LayoutCurrentRoomButtonItem.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.TextOnlyAlways
        Me.LayoutCurrentRoomButtonItem.Name = "LayoutCurrentRoomButtonItem"
        Me.LayoutCurrentRoomButtonItem.Text = "Auto Layout For Current Room"
        '
        'LayoutAllRoomsButtonItem
        '
        Me.LayoutAllRoomsButtonItem.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.TextOnlyAlways
        Me.LayoutAllRoomsButtonItem.Name = "LayoutAllRoomsButtonItem"
        Me.LayoutAllRoomsButtonItem.Text = "Auto Layout For All Rooms"
        '
        'GrillSettingsDialog
        '
        Me.GrillSettingsDialog.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.GrillSettingsDialog.Image = Global.Belderio.LoopCAD.ToolIcons.AirGrill
        Me.GrillSettingsDialog.ImagePaddingHorizontal = 25
        Me.GrillSettingsDialog.Name = "GrillSettingsDialog"
        Me.GrillSettingsDialog.Text = "Default Grill Settings..."
        '
        'AddAirHandlerButton
        '
        Me.AddAirHandlerButton.BeginGroup = True
        Me.AddAirHandlerButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AddAirHandlerButton.Image = Global.Belderio.LoopCAD.ToolIcons.AirHandler
        Me.AddAirHandlerButton.ImagePaddingHorizontal = 25
        Me.AddAirHandlerButton.Name = "AddAirHandlerButton"
        Me.AddAirHandlerButton.Text = "Air Handler"
        '
        'DrawDuctButton
        '
        Me.DrawDuctButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DrawDuctButton.Image = Global.Belderio.LoopCAD.ToolIcons.DrawDuct
        Me.DrawDuctButton.ImagePaddingHorizontal = 25
        Me.DrawDuctButton.Name = "DrawDuctButton"
        Me.DrawDuctButton.Text = "Draw Duct"
        '
        'AddRiserButton
        '
        Me.AddRiserButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.AddRiserButton.Image = Global.Belderio.LoopCAD.ToolIcons.AddDuctRiser
        Me.AddRiserButton.ImagePaddingHorizontal = 25
        Me.AddRiserButton.Name = "AddRiserButton"
        Me.AddRiserButton.Text = "Duct Riser"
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
        'DuctFloorplanOutlines
        '
        Me.DuctFloorplanOutlines.AutoExpandOnClick = True
        Me.DuctFloorplanOutlines.BeginGroup = True
        Me.DuctFloorplanOutlines.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DuctFloorplanOutlines.Image = CType(resources.GetObject("DuctFloorplanOutlines.Image"), System.Drawing.Image)
        Me.DuctFloorplanOutlines.ImagePaddingHorizontal = 20
        Me.DuctFloorplanOutlines.Name = "DuctFloorplanOutlines"
        Me.DuctFloorplanOutlines.PopupSide = DevComponents.DotNetBar.ePopupSide.Right
        Me.DuctFloorplanOutlines.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1})
        Me.DuctFloorplanOutlines.Text = "Duct Floorplan Outlines"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "ButtonItem1"
        '
        'RectangularComboItem
        '
        Me.RectangularComboItem.Text = "Rectangular"
        '
        'RoundComboItem
        '
        Me.RoundComboItem.Text = "Round"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.Text = "Grill Settings..."
        '
        'DuctDesignTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DuctToolsPanel)
        Me.Name = "DuctDesignTools"
        Me.Size = New System.Drawing.Size(362, 543)
        Me.DuctToolsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DuctToolsPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents AddSupplyButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CalculateButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents LayoutSupplyGrills As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddAirHandlerButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrawDuctButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AddReturnButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents GrillSettingsDialog As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RectangularComboItem As DevComponents.Editors.ComboItem
    Friend WithEvents RoundComboItem As DevComponents.Editors.ComboItem
    Friend WithEvents LayoutCurrentRoomButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LayoutAllRoomsButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DebugSetupDucts As Button
    Friend WithEvents AddRiserButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DuctFloorplanOutlines As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
End Class
