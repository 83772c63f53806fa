<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJConstructionSettingsControl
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
        Dim BuildingRv1 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingRv2 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingRv3 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingRv4 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingRv5 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingRv6 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Dim BuildingRv7 As Belderio.HeatLoss.BuildingRv = New Belderio.HeatLoss.BuildingRv()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.BasementFloorInsulationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.InsulationLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.SlabTypeTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.UnheatedFloorsNote = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveAsDefaultLabel = New System.Windows.Forms.LinkLabel()
        Me.BasementFloorInsulationMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.SLabInsualtionMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.ShortestWidthLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ShortestWidthMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.ResetWindowsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetDoorsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetCeilingsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetSkylightsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetFloorsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetBasementWallsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetBasementFloorInsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetSlabTypeLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetSlabInsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ResetWallsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.UnheatedFloorConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.SkylightConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.RoofConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.DoorConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.WindowConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.BasementWallConstructionTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.WallConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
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
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX3.Location = New System.Drawing.Point(4, 254)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(75, 23)
        Me.LabelX3.TabIndex = 3
        Me.LabelX3.Text = "Basement"
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(3, 390)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(171, 23)
        Me.LabelX4.TabIndex = 4
        Me.LabelX4.Text = "Slab On Grade"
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
        'LabelX10
        '
        Me.LabelX10.AutoSize = True
        '
        '
        '
        Me.LabelX10.BackgroundStyle.Class = ""
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Location = New System.Drawing.Point(124, 293)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(33, 15)
        Me.LabelX10.TabIndex = 10
        Me.LabelX10.Text = "Walls:"
        Me.LabelX10.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'BasementFloorInsulationLabelX
        '
        Me.BasementFloorInsulationLabelX.AutoSize = True
        '
        '
        '
        Me.BasementFloorInsulationLabelX.BackgroundStyle.Class = ""
        Me.BasementFloorInsulationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementFloorInsulationLabelX.Location = New System.Drawing.Point(76, 321)
        Me.BasementFloorInsulationLabelX.Name = "BasementFloorInsulationLabelX"
        Me.BasementFloorInsulationLabelX.Size = New System.Drawing.Size(81, 15)
        Me.BasementFloorInsulationLabelX.TabIndex = 11
        Me.BasementFloorInsulationLabelX.Text = "Floor Insulation:"
        Me.BasementFloorInsulationLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'InsulationLabel
        '
        Me.InsulationLabel.AutoSize = True
        '
        '
        '
        Me.InsulationLabel.BackgroundStyle.Class = ""
        Me.InsulationLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InsulationLabel.Location = New System.Drawing.Point(104, 450)
        Me.InsulationLabel.Name = "InsulationLabel"
        Me.InsulationLabel.Size = New System.Drawing.Size(53, 15)
        Me.InsulationLabel.TabIndex = 11
        Me.InsulationLabel.Text = "Insulation:"
        Me.InsulationLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX13
        '
        Me.LabelX13.AutoSize = True
        '
        '
        '
        Me.LabelX13.BackgroundStyle.Class = ""
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Location = New System.Drawing.Point(102, 419)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(55, 15)
        Me.LabelX13.TabIndex = 10
        Me.LabelX13.Text = "Slab Type:"
        Me.LabelX13.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SlabTypeTextBox
        '
        Me.SlabTypeTextBox.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.SlabTypeTextBox.Border.Class = "TextBoxBorder"
        Me.SlabTypeTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlabTypeTextBox.ButtonCustom.Visible = True
        Me.SlabTypeTextBox.Location = New System.Drawing.Point(164, 419)
        Me.SlabTypeTextBox.Name = "SlabTypeTextBox"
        Me.SlabTypeTextBox.ReadOnly = True
        Me.SlabTypeTextBox.Size = New System.Drawing.Size(370, 20)
        Me.SlabTypeTextBox.TabIndex = 80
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
        'BasementFloorInsulationMeasureInputTextBox
        '
        Me.BasementFloorInsulationMeasureInputTextBox.AdditionalText = Nothing
        Me.BasementFloorInsulationMeasureInputTextBox.AllowEmpty = False
        Me.BasementFloorInsulationMeasureInputTextBox.AutoSize = True
        Me.BasementFloorInsulationMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementFloorInsulationMeasureInputTextBox.Location = New System.Drawing.Point(164, 319)
        Me.BasementFloorInsulationMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BasementFloorInsulationMeasureInputTextBox.Name = "BasementFloorInsulationMeasureInputTextBox"
        Me.BasementFloorInsulationMeasureInputTextBox.ShowButton = False
        Me.BasementFloorInsulationMeasureInputTextBox.ShowUnits = True
        Me.BasementFloorInsulationMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.BasementFloorInsulationMeasureInputTextBox.TabIndex = 70
        Me.BasementFloorInsulationMeasureInputTextBox.Template = Nothing
        Me.BasementFloorInsulationMeasureInputTextBox.TextBoxWidth = 85
        Me.BasementFloorInsulationMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementFloorInsulationMeasureInputTextBox.WatermarkEnabled = True
        Me.BasementFloorInsulationMeasureInputTextBox.WatermarkFont = Nothing
        Me.BasementFloorInsulationMeasureInputTextBox.WaterMarkText = ""
        '
        'SLabInsualtionMeasureInputTextBox
        '
        Me.SLabInsualtionMeasureInputTextBox.AdditionalText = Nothing
        Me.SLabInsualtionMeasureInputTextBox.AllowEmpty = False
        Me.SLabInsualtionMeasureInputTextBox.AutoSize = True
        Me.SLabInsualtionMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SLabInsualtionMeasureInputTextBox.Location = New System.Drawing.Point(164, 450)
        Me.SLabInsualtionMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SLabInsualtionMeasureInputTextBox.Name = "SLabInsualtionMeasureInputTextBox"
        Me.SLabInsualtionMeasureInputTextBox.ShowButton = False
        Me.SLabInsualtionMeasureInputTextBox.ShowUnits = True
        Me.SLabInsualtionMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.SLabInsualtionMeasureInputTextBox.TabIndex = 90
        Me.SLabInsualtionMeasureInputTextBox.Template = Nothing
        Me.SLabInsualtionMeasureInputTextBox.TextBoxWidth = 85
        Me.SLabInsualtionMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SLabInsualtionMeasureInputTextBox.WatermarkEnabled = True
        Me.SLabInsualtionMeasureInputTextBox.WatermarkFont = Nothing
        Me.SLabInsualtionMeasureInputTextBox.WaterMarkText = ""
        '
        'ShortestWidthLabelX
        '
        Me.ShortestWidthLabelX.AutoSize = True
        '
        '
        '
        Me.ShortestWidthLabelX.BackgroundStyle.Class = ""
        Me.ShortestWidthLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ShortestWidthLabelX.Location = New System.Drawing.Point(80, 352)
        Me.ShortestWidthLabelX.Name = "ShortestWidthLabelX"
        Me.ShortestWidthLabelX.Size = New System.Drawing.Size(78, 15)
        Me.ShortestWidthLabelX.TabIndex = 104
        Me.ShortestWidthLabelX.Text = "Shortest Width:"
        Me.ShortestWidthLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ShortestWidthMeasureInputTextBox
        '
        Me.ShortestWidthMeasureInputTextBox.AdditionalText = Nothing
        Me.ShortestWidthMeasureInputTextBox.AllowEmpty = False
        Me.ShortestWidthMeasureInputTextBox.AutoSize = True
        Me.ShortestWidthMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ShortestWidthMeasureInputTextBox.Location = New System.Drawing.Point(164, 350)
        Me.ShortestWidthMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ShortestWidthMeasureInputTextBox.Name = "ShortestWidthMeasureInputTextBox"
        Me.ShortestWidthMeasureInputTextBox.ShowButton = False
        Me.ShortestWidthMeasureInputTextBox.ShowUnits = True
        Me.ShortestWidthMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.ShortestWidthMeasureInputTextBox.TabIndex = 105
        Me.ShortestWidthMeasureInputTextBox.Template = Nothing
        Me.ShortestWidthMeasureInputTextBox.TextBoxWidth = 85
        Me.ShortestWidthMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.ShortestWidthMeasureInputTextBox.WatermarkEnabled = True
        Me.ShortestWidthMeasureInputTextBox.WatermarkFont = Nothing
        Me.ShortestWidthMeasureInputTextBox.WaterMarkText = ""
        '
        'ResetWindowsLinkLabel
        '
        Me.ResetWindowsLinkLabel.AutoSize = True
        Me.ResetWindowsLinkLabel.Location = New System.Drawing.Point(555, 67)
        Me.ResetWindowsLinkLabel.Name = "ResetWindowsLinkLabel"
        Me.ResetWindowsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetWindowsLinkLabel.TabIndex = 471
        Me.ResetWindowsLinkLabel.TabStop = True
        Me.ResetWindowsLinkLabel.Text = "(Apply To All)"
        '
        'ResetDoorsLinkLabel
        '
        Me.ResetDoorsLinkLabel.AutoSize = True
        Me.ResetDoorsLinkLabel.Location = New System.Drawing.Point(555, 102)
        Me.ResetDoorsLinkLabel.Name = "ResetDoorsLinkLabel"
        Me.ResetDoorsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetDoorsLinkLabel.TabIndex = 471
        Me.ResetDoorsLinkLabel.TabStop = True
        Me.ResetDoorsLinkLabel.Text = "(Apply To All)"
        '
        'ResetCeilingsLinkLabel
        '
        Me.ResetCeilingsLinkLabel.AutoSize = True
        Me.ResetCeilingsLinkLabel.Location = New System.Drawing.Point(555, 137)
        Me.ResetCeilingsLinkLabel.Name = "ResetCeilingsLinkLabel"
        Me.ResetCeilingsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetCeilingsLinkLabel.TabIndex = 471
        Me.ResetCeilingsLinkLabel.TabStop = True
        Me.ResetCeilingsLinkLabel.Text = "(Apply To All)"
        '
        'ResetSkylightsLinkLabel
        '
        Me.ResetSkylightsLinkLabel.AutoSize = True
        Me.ResetSkylightsLinkLabel.Location = New System.Drawing.Point(555, 172)
        Me.ResetSkylightsLinkLabel.Name = "ResetSkylightsLinkLabel"
        Me.ResetSkylightsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetSkylightsLinkLabel.TabIndex = 471
        Me.ResetSkylightsLinkLabel.TabStop = True
        Me.ResetSkylightsLinkLabel.Text = "(Apply To All)"
        '
        'ResetFloorsLinkLabel
        '
        Me.ResetFloorsLinkLabel.AutoSize = True
        Me.ResetFloorsLinkLabel.Location = New System.Drawing.Point(555, 204)
        Me.ResetFloorsLinkLabel.Name = "ResetFloorsLinkLabel"
        Me.ResetFloorsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetFloorsLinkLabel.TabIndex = 471
        Me.ResetFloorsLinkLabel.TabStop = True
        Me.ResetFloorsLinkLabel.Text = "(Apply To All)"
        '
        'ResetBasementWallsLinkLabel
        '
        Me.ResetBasementWallsLinkLabel.AutoSize = True
        Me.ResetBasementWallsLinkLabel.Location = New System.Drawing.Point(555, 289)
        Me.ResetBasementWallsLinkLabel.Name = "ResetBasementWallsLinkLabel"
        Me.ResetBasementWallsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetBasementWallsLinkLabel.TabIndex = 471
        Me.ResetBasementWallsLinkLabel.TabStop = True
        Me.ResetBasementWallsLinkLabel.Text = "(Apply To All)"
        '
        'ResetBasementFloorInsLinkLabel
        '
        Me.ResetBasementFloorInsLinkLabel.AutoSize = True
        Me.ResetBasementFloorInsLinkLabel.Location = New System.Drawing.Point(555, 321)
        Me.ResetBasementFloorInsLinkLabel.Name = "ResetBasementFloorInsLinkLabel"
        Me.ResetBasementFloorInsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetBasementFloorInsLinkLabel.TabIndex = 471
        Me.ResetBasementFloorInsLinkLabel.TabStop = True
        Me.ResetBasementFloorInsLinkLabel.Text = "(Apply To All)"
        '
        'ResetSlabTypeLinkLabel
        '
        Me.ResetSlabTypeLinkLabel.AutoSize = True
        Me.ResetSlabTypeLinkLabel.Location = New System.Drawing.Point(555, 419)
        Me.ResetSlabTypeLinkLabel.Name = "ResetSlabTypeLinkLabel"
        Me.ResetSlabTypeLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetSlabTypeLinkLabel.TabIndex = 471
        Me.ResetSlabTypeLinkLabel.TabStop = True
        Me.ResetSlabTypeLinkLabel.Text = "(Apply To All)"
        '
        'ResetSlabInsLinkLabel
        '
        Me.ResetSlabInsLinkLabel.AutoSize = True
        Me.ResetSlabInsLinkLabel.Location = New System.Drawing.Point(555, 450)
        Me.ResetSlabInsLinkLabel.Name = "ResetSlabInsLinkLabel"
        Me.ResetSlabInsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetSlabInsLinkLabel.TabIndex = 471
        Me.ResetSlabInsLinkLabel.TabStop = True
        Me.ResetSlabInsLinkLabel.Text = "(Apply To All)"
        '
        'ResetWallsLinkLabel
        '
        Me.ResetWallsLinkLabel.AutoSize = True
        Me.ResetWallsLinkLabel.Location = New System.Drawing.Point(555, 32)
        Me.ResetWallsLinkLabel.Name = "ResetWallsLinkLabel"
        Me.ResetWallsLinkLabel.Size = New System.Drawing.Size(74, 13)
        Me.ResetWallsLinkLabel.TabIndex = 471
        Me.ResetWallsLinkLabel.TabStop = True
        Me.ResetWallsLinkLabel.Text = "(Apply To All)"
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
        BuildingRv1.Name = Nothing
        BuildingRv1.Rv = Nothing
        BuildingRv1.Source = ""
        BuildingRv1.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Undefined
        Me.UnheatedFloorConstructionInput.Selected = BuildingRv1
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
        BuildingRv2.Name = Nothing
        BuildingRv2.Rv = Nothing
        BuildingRv2.Source = ""
        BuildingRv2.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Undefined
        Me.SkylightConstructionInput.Selected = BuildingRv2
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
        BuildingRv3.Name = Nothing
        BuildingRv3.Rv = Nothing
        BuildingRv3.Source = ""
        BuildingRv3.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Undefined
        Me.RoofConstructionInput.Selected = BuildingRv3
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
        BuildingRv4.Name = Nothing
        BuildingRv4.Rv = Nothing
        BuildingRv4.Source = ""
        BuildingRv4.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Undefined
        Me.DoorConstructionInput.Selected = BuildingRv4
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
        BuildingRv5.Name = Nothing
        BuildingRv5.Rv = Nothing
        BuildingRv5.Source = ""
        BuildingRv5.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Undefined
        Me.WindowConstructionInput.Selected = BuildingRv5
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
        'BasementWallConstructionTextBox
        '
        Me.BasementWallConstructionTextBox.AdditionalText = Nothing
        Me.BasementWallConstructionTextBox.AllowEmpty = True
        Me.BasementWallConstructionTextBox.AutoSize = True
        Me.BasementWallConstructionTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementWallConstructionTextBox.Location = New System.Drawing.Point(164, 289)
        Me.BasementWallConstructionTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BasementWallConstructionTextBox.Name = "BasementWallConstructionTextBox"
        BuildingRv6.Name = Nothing
        BuildingRv6.Rv = Nothing
        BuildingRv6.Source = ""
        BuildingRv6.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Undefined
        Me.BasementWallConstructionTextBox.Selected = BuildingRv6
        Me.BasementWallConstructionTextBox.ShowButton = True
        Me.BasementWallConstructionTextBox.ShowUnits = True
        Me.BasementWallConstructionTextBox.Size = New System.Drawing.Size(369, 20)
        Me.BasementWallConstructionTextBox.TabIndex = 0
        Me.BasementWallConstructionTextBox.Template = Nothing
        Me.BasementWallConstructionTextBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.BasementWallConstructionTextBox.TextBoxReadonly = True
        Me.BasementWallConstructionTextBox.TextBoxWidth = 369
        Me.BasementWallConstructionTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementWallConstructionTextBox.WatermarkEnabled = False
        Me.BasementWallConstructionTextBox.WatermarkFont = Nothing
        Me.BasementWallConstructionTextBox.WaterMarkText = ""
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
        BuildingRv7.Name = Nothing
        BuildingRv7.Rv = Nothing
        BuildingRv7.Source = ""
        BuildingRv7.StructureType = Belderio.HeatLoss.StructureConstructionTypes.Undefined
        Me.WallConstructionInput.Selected = BuildingRv7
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
        'MJConstructionSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.ResetSlabInsLinkLabel)
        Me.Controls.Add(Me.ResetSlabTypeLinkLabel)
        Me.Controls.Add(Me.ResetBasementFloorInsLinkLabel)
        Me.Controls.Add(Me.ResetBasementWallsLinkLabel)
        Me.Controls.Add(Me.ResetFloorsLinkLabel)
        Me.Controls.Add(Me.ResetSkylightsLinkLabel)
        Me.Controls.Add(Me.ResetCeilingsLinkLabel)
        Me.Controls.Add(Me.ResetDoorsLinkLabel)
        Me.Controls.Add(Me.ResetWindowsLinkLabel)
        Me.Controls.Add(Me.ResetWallsLinkLabel)
        Me.Controls.Add(Me.ShortestWidthMeasureInputTextBox)
        Me.Controls.Add(Me.ShortestWidthLabelX)
        Me.Controls.Add(Me.BasementFloorInsulationLabelX)
        Me.Controls.Add(Me.BasementFloorInsulationMeasureInputTextBox)
        Me.Controls.Add(Me.SaveAsDefaultLabel)
        Me.Controls.Add(Me.UnheatedFloorConstructionInput)
        Me.Controls.Add(Me.SkylightConstructionInput)
        Me.Controls.Add(Me.LabelX19)
        Me.Controls.Add(Me.RoofConstructionInput)
        Me.Controls.Add(Me.DoorConstructionInput)
        Me.Controls.Add(Me.WindowConstructionInput)
        Me.Controls.Add(Me.BasementWallConstructionTextBox)
        Me.Controls.Add(Me.WallConstructionInput)
        Me.Controls.Add(Me.UnheatedFloorsNote)
        Me.Controls.Add(Me.SLabInsualtionMeasureInputTextBox)
        Me.Controls.Add(Me.InsulationLabel)
        Me.Controls.Add(Me.LabelX13)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.SlabTypeTextBox)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Project_Settings_RH.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "MJConstructionSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(849, 480)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BasementFloorInsulationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents InsulationLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SlabTypeTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents BasementFloorInsulationMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents SLabInsualtionMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents UnheatedFloorsNote As DevComponents.DotNetBar.LabelX
    Friend WithEvents WallConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents WindowConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents DoorConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents RoofConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents SkylightConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UnheatedFloorConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents SaveAsDefaultLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents BasementWallConstructionTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents ShortestWidthLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ShortestWidthMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents ResetWindowsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetDoorsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetCeilingsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetSkylightsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetFloorsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetBasementWallsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetBasementFloorInsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetSlabTypeLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetSlabInsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ResetWallsLinkLabel As LinkLabel
End Class
