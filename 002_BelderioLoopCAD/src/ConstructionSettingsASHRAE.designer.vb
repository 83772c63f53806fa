<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConstructionSettingsASHRAE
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
        Me.components = New System.ComponentModel.Container()
        Dim BuildingConstruction3 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingConstruction4 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingConstruction5 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingConstruction6 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingConstruction7 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingConstruction8 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.UnheatedFloorsNote = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveAsDefaultLabel = New System.Windows.Forms.LinkLabel()
        Me.UnheatedFloorConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.SkylightConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.RoofConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.DoorConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.WindowConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.WallConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.FoundationFieldsSettingsControl = New Belderio.LoopCAD.FoundationFieldsSettingsControl()
        Me.ResetWallsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetWindowsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetDoorsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetCeilingLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetSkylightsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetFloorsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(124, 36)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(33, 15)
        Me.LabelX1.TabIndex = 1
        Me.LabelX1.Text = "Walls:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.Location = New System.Drawing.Point(3, 3)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(181, 23)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "Above Grade"
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(107, 68)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(50, 15)
        Me.LabelX5.TabIndex = 5
        Me.LabelX5.Text = "Windows:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        Me.LabelX6.AutoSize = True
        '
        '
        '
        Me.LabelX6.BackgroundStyle.Class = ""
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(81, 104)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(76, 15)
        Me.LabelX6.TabIndex = 6
        Me.LabelX6.Text = "Exterior Doors:"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX7
        '
        Me.LabelX7.AutoSize = True
        '
        '
        '
        Me.LabelX7.BackgroundStyle.Class = ""
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(91, 140)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(66, 15)
        Me.LabelX7.TabIndex = 7
        Me.LabelX7.Text = "Roof/Ceiling:"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.Class = ""
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(15, 204)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(142, 23)
        Me.LabelX8.TabIndex = 8
        Me.LabelX8.Text = "Exposed Unheated Floors:"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'UnheatedFloorsNote
        '
        Me.UnheatedFloorsNote.AutoSize = True
        '
        '
        '
        Me.UnheatedFloorsNote.BackgroundStyle.Class = ""
        Me.UnheatedFloorsNote.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnheatedFloorsNote.Location = New System.Drawing.Point(344, 231)
        Me.UnheatedFloorsNote.Name = "UnheatedFloorsNote"
        Me.UnheatedFloorsNote.Size = New System.Drawing.Size(190, 15)
        Me.UnheatedFloorsNote.TabIndex = 16
        Me.UnheatedFloorsNote.Text = "(For rooms not heated by radiant floor)"
        '
        'LabelX19
        '
        Me.LabelX19.AutoSize = True
        '
        '
        '
        Me.LabelX19.BackgroundStyle.Class = ""
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Location = New System.Drawing.Point(108, 174)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(50, 15)
        Me.LabelX19.TabIndex = 22
        Me.LabelX19.Text = "Skylights:"
        Me.LabelX19.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SaveAsDefaultLabel
        '
        Me.SaveAsDefaultLabel.AutoSize = True
        Me.SaveAsDefaultLabel.Location = New System.Drawing.Point(644, 32)
        Me.SaveAsDefaultLabel.Name = "SaveAsDefaultLabel"
        Me.SaveAsDefaultLabel.Size = New System.Drawing.Size(84, 13)
        Me.SaveAsDefaultLabel.TabIndex = 100
        Me.SaveAsDefaultLabel.TabStop = True
        Me.SaveAsDefaultLabel.Text = "Save As Default"
        Me.SaveAsDefaultLabel.Visible = False
        '
        'UnheatedFloorConstructionInput
        '
        Me.UnheatedFloorConstructionInput.AdditionalText = Nothing
        Me.UnheatedFloorConstructionInput.AllowEmpty = True
        Me.UnheatedFloorConstructionInput.AutoSize = True
        Me.UnheatedFloorConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UnheatedFloorConstructionInput.Location = New System.Drawing.Point(164, 206)
        Me.UnheatedFloorConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.UnheatedFloorConstructionInput.Name = "UnheatedFloorConstructionInput"
        BuildingConstruction3.Name = Nothing
        BuildingConstruction3.Rv = Nothing
        BuildingConstruction3.Source = ""
        BuildingConstruction3.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Unknown
        Me.UnheatedFloorConstructionInput.Selected = BuildingConstruction3
        Me.UnheatedFloorConstructionInput.ShowButton = True
        Me.UnheatedFloorConstructionInput.ShowUnits = True
        Me.UnheatedFloorConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.UnheatedFloorConstructionInput.TabIndex = 50
        Me.UnheatedFloorConstructionInput.Template = Nothing
        Me.UnheatedFloorConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.UnheatedFloorConstructionInput.TextBoxReadonly = True
        Me.UnheatedFloorConstructionInput.TextBoxWidth = 369
        Me.UnheatedFloorConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.UnheatedFloorConstructionInput.WatermarkEnabled = False
        Me.UnheatedFloorConstructionInput.WatermarkFont = Nothing
        Me.UnheatedFloorConstructionInput.WaterMarkText = ""
        '
        'SkylightConstructionInput
        '
        Me.SkylightConstructionInput.AdditionalText = Nothing
        Me.SkylightConstructionInput.AllowEmpty = True
        Me.SkylightConstructionInput.AutoSize = True
        Me.SkylightConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SkylightConstructionInput.Location = New System.Drawing.Point(164, 172)
        Me.SkylightConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.SkylightConstructionInput.Name = "SkylightConstructionInput"
        BuildingConstruction4.Name = Nothing
        BuildingConstruction4.Rv = Nothing
        BuildingConstruction4.Source = ""
        BuildingConstruction4.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Unknown
        Me.SkylightConstructionInput.Selected = BuildingConstruction4
        Me.SkylightConstructionInput.ShowButton = True
        Me.SkylightConstructionInput.ShowUnits = True
        Me.SkylightConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.SkylightConstructionInput.TabIndex = 40
        Me.SkylightConstructionInput.Template = Nothing
        Me.SkylightConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.SkylightConstructionInput.TextBoxReadonly = True
        Me.SkylightConstructionInput.TextBoxWidth = 369
        Me.SkylightConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SkylightConstructionInput.WatermarkEnabled = False
        Me.SkylightConstructionInput.WatermarkFont = Nothing
        Me.SkylightConstructionInput.WaterMarkText = ""
        '
        'RoofConstructionInput
        '
        Me.RoofConstructionInput.AdditionalText = Nothing
        Me.RoofConstructionInput.AllowEmpty = True
        Me.RoofConstructionInput.AutoSize = True
        Me.RoofConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RoofConstructionInput.Location = New System.Drawing.Point(164, 137)
        Me.RoofConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.RoofConstructionInput.Name = "RoofConstructionInput"
        BuildingConstruction5.Name = Nothing
        BuildingConstruction5.Rv = Nothing
        BuildingConstruction5.Source = ""
        BuildingConstruction5.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Unknown
        Me.RoofConstructionInput.Selected = BuildingConstruction5
        Me.RoofConstructionInput.ShowButton = True
        Me.RoofConstructionInput.ShowUnits = True
        Me.RoofConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.RoofConstructionInput.TabIndex = 30
        Me.RoofConstructionInput.Template = Nothing
        Me.RoofConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.RoofConstructionInput.TextBoxReadonly = True
        Me.RoofConstructionInput.TextBoxWidth = 369
        Me.RoofConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.RoofConstructionInput.WatermarkEnabled = False
        Me.RoofConstructionInput.WatermarkFont = Nothing
        Me.RoofConstructionInput.WaterMarkText = ""
        '
        'DoorConstructionInput
        '
        Me.DoorConstructionInput.AdditionalText = Nothing
        Me.DoorConstructionInput.AllowEmpty = True
        Me.DoorConstructionInput.AutoSize = True
        Me.DoorConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DoorConstructionInput.Location = New System.Drawing.Point(164, 102)
        Me.DoorConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.DoorConstructionInput.Name = "DoorConstructionInput"
        BuildingConstruction6.Name = Nothing
        BuildingConstruction6.Rv = Nothing
        BuildingConstruction6.Source = ""
        BuildingConstruction6.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Unknown
        Me.DoorConstructionInput.Selected = BuildingConstruction6
        Me.DoorConstructionInput.ShowButton = True
        Me.DoorConstructionInput.ShowUnits = True
        Me.DoorConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.DoorConstructionInput.TabIndex = 20
        Me.DoorConstructionInput.Template = Nothing
        Me.DoorConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.DoorConstructionInput.TextBoxReadonly = True
        Me.DoorConstructionInput.TextBoxWidth = 369
        Me.DoorConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.DoorConstructionInput.WatermarkEnabled = False
        Me.DoorConstructionInput.WatermarkFont = Nothing
        Me.DoorConstructionInput.WaterMarkText = ""
        '
        'WindowConstructionInput
        '
        Me.WindowConstructionInput.AdditionalText = Nothing
        Me.WindowConstructionInput.AllowEmpty = True
        Me.WindowConstructionInput.AutoSize = True
        Me.WindowConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WindowConstructionInput.Location = New System.Drawing.Point(164, 67)
        Me.WindowConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.WindowConstructionInput.Name = "WindowConstructionInput"
        BuildingConstruction7.Name = Nothing
        BuildingConstruction7.Rv = Nothing
        BuildingConstruction7.Source = ""
        BuildingConstruction7.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Unknown
        Me.WindowConstructionInput.Selected = BuildingConstruction7
        Me.WindowConstructionInput.ShowButton = True
        Me.WindowConstructionInput.ShowUnits = True
        Me.WindowConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.WindowConstructionInput.TabIndex = 10
        Me.WindowConstructionInput.Template = Nothing
        Me.WindowConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.WindowConstructionInput.TextBoxReadonly = True
        Me.WindowConstructionInput.TextBoxWidth = 369
        Me.WindowConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WindowConstructionInput.WatermarkEnabled = False
        Me.WindowConstructionInput.WatermarkFont = Nothing
        Me.WindowConstructionInput.WaterMarkText = ""
        '
        'WallConstructionInput
        '
        Me.WallConstructionInput.AdditionalText = Nothing
        Me.WallConstructionInput.AllowEmpty = True
        Me.WallConstructionInput.AutoSize = True
        Me.WallConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WallConstructionInput.Location = New System.Drawing.Point(164, 32)
        Me.WallConstructionInput.Margin = New System.Windows.Forms.Padding(0)
        Me.WallConstructionInput.Name = "WallConstructionInput"
        BuildingConstruction8.Name = Nothing
        BuildingConstruction8.Rv = Nothing
        BuildingConstruction8.Source = ""
        BuildingConstruction8.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Unknown
        Me.WallConstructionInput.Selected = BuildingConstruction8
        Me.WallConstructionInput.ShowButton = True
        Me.WallConstructionInput.ShowUnits = True
        Me.WallConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.WallConstructionInput.TabIndex = 0
        Me.WallConstructionInput.Template = Nothing
        Me.WallConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.WallConstructionInput.TextBoxReadonly = True
        Me.WallConstructionInput.TextBoxWidth = 369
        Me.WallConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WallConstructionInput.WatermarkEnabled = False
        Me.WallConstructionInput.WatermarkFont = Nothing
        Me.WallConstructionInput.WaterMarkText = ""
        '
        'FoundationFieldsSettingsControl
        '
        Me.FoundationFieldsSettingsControl.Location = New System.Drawing.Point(3, 274)
        Me.FoundationFieldsSettingsControl.Name = "FoundationFieldsSettingsControl"
        Me.FoundationFieldsSettingsControl.Size = New System.Drawing.Size(812, 571)
        Me.FoundationFieldsSettingsControl.TabIndex = 101
        '
        'ResetWallsLinkLabel
        '
        Me.ResetWallsLinkLabel.AutoSize = True
        Me.ResetWallsLinkLabel.Location = New System.Drawing.Point(545, 37)
        Me.ResetWallsLinkLabel.Name = "ResetWallsLinkLabel"
        Me.ResetWallsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetWallsLinkLabel.TabIndex = 102
        Me.ResetWallsLinkLabel.TabStop = True
        Me.ResetWallsLinkLabel.Text = "(Apply To All)"
        '
        'ResetWindowsLinkLabel
        '
        Me.ResetWindowsLinkLabel.AutoSize = True
        Me.ResetWindowsLinkLabel.Location = New System.Drawing.Point(545, 70)
        Me.ResetWindowsLinkLabel.Name = "ResetWindowsLinkLabel"
        Me.ResetWindowsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetWindowsLinkLabel.TabIndex = 102
        Me.ResetWindowsLinkLabel.TabStop = True
        Me.ResetWindowsLinkLabel.Text = "(Apply To All)"
        '
        'ResetDoorsLinkLabel
        '
        Me.ResetDoorsLinkLabel.AutoSize = True
        Me.ResetDoorsLinkLabel.Location = New System.Drawing.Point(545, 106)
        Me.ResetDoorsLinkLabel.Name = "ResetDoorsLinkLabel"
        Me.ResetDoorsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetDoorsLinkLabel.TabIndex = 102
        Me.ResetDoorsLinkLabel.TabStop = True
        Me.ResetDoorsLinkLabel.Text = "(Apply To All)"
        '
        'ResetCeilingLinkLabel
        '
        Me.ResetCeilingLinkLabel.AutoSize = True
        Me.ResetCeilingLinkLabel.Location = New System.Drawing.Point(545, 141)
        Me.ResetCeilingLinkLabel.Name = "ResetCeilingLinkLabel"
        Me.ResetCeilingLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetCeilingLinkLabel.TabIndex = 102
        Me.ResetCeilingLinkLabel.TabStop = True
        Me.ResetCeilingLinkLabel.Text = "(Apply To All)"
        '
        'ResetSkylightsLinkLabel
        '
        Me.ResetSkylightsLinkLabel.AutoSize = True
        Me.ResetSkylightsLinkLabel.Location = New System.Drawing.Point(545, 175)
        Me.ResetSkylightsLinkLabel.Name = "ResetSkylightsLinkLabel"
        Me.ResetSkylightsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetSkylightsLinkLabel.TabIndex = 102
        Me.ResetSkylightsLinkLabel.TabStop = True
        Me.ResetSkylightsLinkLabel.Text = "(Apply To All)"
        '
        'ResetFloorsLinkLabel
        '
        Me.ResetFloorsLinkLabel.AutoSize = True
        Me.ResetFloorsLinkLabel.Location = New System.Drawing.Point(545, 207)
        Me.ResetFloorsLinkLabel.Name = "ResetFloorsLinkLabel"
        Me.ResetFloorsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetFloorsLinkLabel.TabIndex = 102
        Me.ResetFloorsLinkLabel.TabStop = True
        Me.ResetFloorsLinkLabel.Text = "(Apply To All)"
        '
        'ConstructionSettingsASHRAE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.FoundationFieldsSettingsControl)
        Me.Controls.Add(Me.SaveAsDefaultLabel)
        Me.Controls.Add(Me.UnheatedFloorConstructionInput)
        Me.Controls.Add(Me.SkylightConstructionInput)
        Me.Controls.Add(Me.LabelX19)
        Me.Controls.Add(Me.ResetFloorsLinkLabel)
        Me.Controls.Add(Me.ResetSkylightsLinkLabel)
        Me.Controls.Add(Me.ResetCeilingLinkLabel)
        Me.Controls.Add(Me.ResetDoorsLinkLabel)
        Me.Controls.Add(Me.ResetWindowsLinkLabel)
        Me.Controls.Add(Me.ResetWallsLinkLabel)
        Me.Controls.Add(Me.RoofConstructionInput)
        Me.Controls.Add(Me.DoorConstructionInput)
        Me.Controls.Add(Me.WindowConstructionInput)
        Me.Controls.Add(Me.WallConstructionInput)
        Me.Controls.Add(Me.UnheatedFloorsNote)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Project_Settings_RH.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ConstructionSettingsASHRAE"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(815, 597)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents UnheatedFloorsNote As DevComponents.DotNetBar.LabelX
    Friend WithEvents WallConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents WindowConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents DoorConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents RoofConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents SkylightConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UnheatedFloorConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents SaveAsDefaultLabel As LinkLabel
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents FoundationFieldsSettingsControl As FoundationFieldsSettingsControl
    Friend WithEvents ResetWallsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetWindowsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetDoorsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetCeilingLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetSkylightsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetFloorsLinkLabel As System.Windows.Forms.LinkLabel
End Class
