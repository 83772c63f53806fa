Imports DevComponents.DotNetBar
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HeatlossSummaryControl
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
        Me.HeatLossTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.TotalLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.GrossRoomAreaMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.GrossAreaLabelX = New DevComponents.DotNetBar.LabelX()
        Me.VolumeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FloorLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CeilingLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.WallLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.WindowLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.DoorLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SkylightLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.InfiltrationLabelX = New DevComponents.DotNetBar.LabelX()
        Me.VolumeMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.FloorLossesMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.CeilingLossesMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.WallLossesMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.WindowLossesMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.DoorLossesMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.SkylightLossesMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.InfiltrationMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.AdditionalLabelX = New DevComponents.DotNetBar.LabelX()
        Me.AdditionalLossesMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.AdditionalReadOnlyLossesLabelX = New DevComponents.DotNetBar.LabelX()
        Me.IntRoomAreaLabelX = New DevComponents.DotNetBar.LabelX()
        Me.IntRoomAreaMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.TotalHeatlossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.FloorLossesUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.CeilingLossesUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.WallLossesUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.WindowLossesUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.DoorLossesUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.SkylightLossesUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.InfiltrationLossesUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.AdditionalUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.AdditionalUserUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.TotalHeatlossLineLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TotalHeatlossUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.AdditionalMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.NotesLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ManualHLNoteLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TotalsNoteLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RecoveredBackLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RecoveredBackLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RecoveredBackLossUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.NetHeatLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.NetHeatLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.NetHeatLossUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.PanelBackLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.PanelBackLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.PanelBackLossUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ManualLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.ManualLossUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.HeatLossTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeatLossTableLayoutPanel
        '
        Me.HeatLossTableLayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeatLossTableLayoutPanel.AutoSize = True
        Me.HeatLossTableLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatLossTableLayoutPanel.ColumnCount = 3
        Me.HeatLossTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.HeatLossTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.HeatLossTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.TotalLossLabelX, 0, 15)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.GrossRoomAreaMeasureLabel, 1, 2)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.GrossAreaLabelX, 0, 2)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.VolumeLabelX, 0, 0)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.FloorLossLabelX, 0, 3)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.CeilingLossLabelX, 0, 5)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.WallLossLabelX, 0, 6)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.WindowLossLabelX, 0, 7)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.DoorLossLabelX, 0, 8)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.SkylightLossLabelX, 0, 9)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.InfiltrationLabelX, 0, 10)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.VolumeMeasureLabel, 1, 0)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.FloorLossesMeasureLabel, 1, 3)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.CeilingLossesMeasureLabel, 1, 5)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.WallLossesMeasureLabel, 1, 6)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.WindowLossesMeasureLabel, 1, 7)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.DoorLossesMeasureLabel, 1, 8)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.SkylightLossesMeasureLabel, 1, 9)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.InfiltrationMeasureLabel, 1, 10)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.AdditionalLabelX, 0, 11)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.AdditionalLossesMeasureInputTextBox, 1, 11)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.AdditionalReadOnlyLossesLabelX, 0, 12)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.IntRoomAreaLabelX, 0, 1)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.IntRoomAreaMeasureLabel, 1, 1)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.TotalHeatlossMeasureLabel, 1, 15)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.FloorLossesUnitMeasureLabel, 2, 3)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.CeilingLossesUnitMeasureLabel, 2, 5)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.WallLossesUnitMeasureLabel, 2, 6)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.WindowLossesUnitMeasureLabel, 2, 7)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.DoorLossesUnitMeasureLabel, 2, 8)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.SkylightLossesUnitMeasureLabel, 2, 9)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.InfiltrationLossesUnitMeasureLabel, 2, 10)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.AdditionalUnitMeasureLabel, 2, 12)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.AdditionalUserUnitMeasureLabel, 2, 11)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.TotalHeatlossLineLabelX, 0, 14)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.TotalHeatlossUnitMeasureLabel, 2, 15)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.AdditionalMeasureLabel, 1, 12)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.NotesLabelX, 0, 18)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.ManualHLNoteLabelX, 0, 20)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.TotalsNoteLabelX, 0, 19)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.RecoveredBackLossLabelX, 0, 16)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.RecoveredBackLossMeasureLabel, 1, 16)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.RecoveredBackLossUnitMeasureLabel, 2, 16)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.NetHeatLossLabelX, 0, 17)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.NetHeatLossMeasureLabel, 1, 17)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.NetHeatLossUnitMeasureLabel, 2, 17)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.PanelBackLossLabelX, 0, 4)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.PanelBackLossMeasureLabel, 1, 4)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.PanelBackLossUnitMeasureLabel, 2, 4)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.LabelX1, 0, 13)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.ManualLossMeasureLabel, 1, 13)
        Me.HeatLossTableLayoutPanel.Controls.Add(Me.ManualLossUnitMeasureLabel, 2, 13)
        Me.HeatLossTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeatLossTableLayoutPanel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.HeatLossTableLayoutPanel.Name = "HeatLossTableLayoutPanel"
        Me.HeatLossTableLayoutPanel.RowCount = 21
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HeatLossTableLayoutPanel.Size = New System.Drawing.Size(515, 468)
        Me.HeatLossTableLayoutPanel.TabIndex = 1
        '
        'TotalLossLabelX
        '
        Me.TotalLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TotalLossLabelX.AutoSize = True
        Me.TotalLossLabelX.BackgroundStyle.Class = ""
        Me.TotalLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalLossLabelX.Location = New System.Drawing.Point(90, 331)
        Me.TotalLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TotalLossLabelX.Name = "TotalLossLabelX"
        Me.TotalLossLabelX.Size = New System.Drawing.Size(82, 15)
        Me.TotalLossLabelX.TabIndex = 3
        Me.TotalLossLabelX.Text = "Total Heat Loss:"
        Me.TotalLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'GrossRoomAreaMeasureLabel
        '
        Me.GrossRoomAreaMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.GrossRoomAreaMeasureLabel.AutoSize = True
        Me.GrossRoomAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GrossRoomAreaMeasureLabel.Location = New System.Drawing.Point(178, 46)
        Me.GrossRoomAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.GrossRoomAreaMeasureLabel.Name = "GrossRoomAreaMeasureLabel"
        Me.GrossRoomAreaMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.GrossRoomAreaMeasureLabel.TabIndex = 30
        '
        'GrossAreaLabelX
        '
        Me.GrossAreaLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.GrossAreaLabelX.AutoSize = True
        Me.GrossAreaLabelX.BackgroundStyle.Class = ""
        Me.GrossAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GrossAreaLabelX.Location = New System.Drawing.Point(79, 50)
        Me.GrossAreaLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.GrossAreaLabelX.Name = "GrossAreaLabelX"
        Me.GrossAreaLabelX.Size = New System.Drawing.Size(93, 15)
        Me.GrossAreaLabelX.TabIndex = 41
        Me.GrossAreaLabelX.Text = "Gross Room Area:"
        Me.GrossAreaLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'VolumeLabelX
        '
        Me.VolumeLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.VolumeLabelX.AutoSize = True
        Me.VolumeLabelX.BackgroundStyle.Class = ""
        Me.VolumeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.VolumeLabelX.Location = New System.Drawing.Point(97, 4)
        Me.VolumeLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.VolumeLabelX.Name = "VolumeLabelX"
        Me.VolumeLabelX.Size = New System.Drawing.Size(75, 15)
        Me.VolumeLabelX.TabIndex = 0
        Me.VolumeLabelX.Text = "Room Volume:"
        Me.VolumeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FloorLossLabelX
        '
        Me.FloorLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FloorLossLabelX.AutoSize = True
        Me.FloorLossLabelX.BackgroundStyle.Class = ""
        Me.FloorLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FloorLossLabelX.Location = New System.Drawing.Point(60, 73)
        Me.FloorLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.FloorLossLabelX.Name = "FloorLossLabelX"
        Me.FloorLossLabelX.Size = New System.Drawing.Size(112, 15)
        Me.FloorLossLabelX.TabIndex = 1
        Me.FloorLossLabelX.Text = "Non-Panel Floor Loss:"
        Me.FloorLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CeilingLossLabelX
        '
        Me.CeilingLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CeilingLossLabelX.AutoSize = True
        Me.CeilingLossLabelX.BackgroundStyle.Class = ""
        Me.CeilingLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CeilingLossLabelX.Location = New System.Drawing.Point(106, 116)
        Me.CeilingLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CeilingLossLabelX.Name = "CeilingLossLabelX"
        Me.CeilingLossLabelX.Size = New System.Drawing.Size(66, 15)
        Me.CeilingLossLabelX.TabIndex = 2
        Me.CeilingLossLabelX.Text = "Ceiling Loss:"
        Me.CeilingLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'WallLossLabelX
        '
        Me.WallLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.WallLossLabelX.AutoSize = True
        Me.WallLossLabelX.BackgroundStyle.Class = ""
        Me.WallLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WallLossLabelX.Location = New System.Drawing.Point(119, 139)
        Me.WallLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.WallLossLabelX.Name = "WallLossLabelX"
        Me.WallLossLabelX.Size = New System.Drawing.Size(53, 15)
        Me.WallLossLabelX.TabIndex = 3
        Me.WallLossLabelX.Text = "Wall Loss:"
        Me.WallLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'WindowLossLabelX
        '
        Me.WindowLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.WindowLossLabelX.AutoSize = True
        Me.WindowLossLabelX.BackgroundStyle.Class = ""
        Me.WindowLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WindowLossLabelX.Location = New System.Drawing.Point(101, 162)
        Me.WindowLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.WindowLossLabelX.Name = "WindowLossLabelX"
        Me.WindowLossLabelX.Size = New System.Drawing.Size(71, 15)
        Me.WindowLossLabelX.TabIndex = 4
        Me.WindowLossLabelX.Text = "Window Loss:"
        Me.WindowLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DoorLossLabelX
        '
        Me.DoorLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DoorLossLabelX.AutoSize = True
        Me.DoorLossLabelX.BackgroundStyle.Class = ""
        Me.DoorLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DoorLossLabelX.Location = New System.Drawing.Point(116, 185)
        Me.DoorLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.DoorLossLabelX.Name = "DoorLossLabelX"
        Me.DoorLossLabelX.Size = New System.Drawing.Size(56, 15)
        Me.DoorLossLabelX.TabIndex = 5
        Me.DoorLossLabelX.Text = "Door Loss:"
        Me.DoorLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SkylightLossLabelX
        '
        Me.SkylightLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SkylightLossLabelX.AutoSize = True
        Me.SkylightLossLabelX.BackgroundStyle.Class = ""
        Me.SkylightLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SkylightLossLabelX.Location = New System.Drawing.Point(102, 208)
        Me.SkylightLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.SkylightLossLabelX.Name = "SkylightLossLabelX"
        Me.SkylightLossLabelX.Size = New System.Drawing.Size(70, 15)
        Me.SkylightLossLabelX.TabIndex = 6
        Me.SkylightLossLabelX.Text = "Skylight Loss:"
        Me.SkylightLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'InfiltrationLabelX
        '
        Me.InfiltrationLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.InfiltrationLabelX.AutoSize = True
        Me.InfiltrationLabelX.BackgroundStyle.Class = ""
        Me.InfiltrationLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InfiltrationLabelX.Location = New System.Drawing.Point(92, 231)
        Me.InfiltrationLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.InfiltrationLabelX.Name = "InfiltrationLabelX"
        Me.InfiltrationLabelX.Size = New System.Drawing.Size(80, 15)
        Me.InfiltrationLabelX.TabIndex = 7
        Me.InfiltrationLabelX.Text = "Infiltration Loss:"
        Me.InfiltrationLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'VolumeMeasureLabel
        '
        Me.VolumeMeasureLabel.AutoSize = True
        Me.VolumeMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.VolumeMeasureLabel.Location = New System.Drawing.Point(178, 0)
        Me.VolumeMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.VolumeMeasureLabel.Name = "VolumeMeasureLabel"
        Me.VolumeMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.VolumeMeasureLabel.TabIndex = 8
        '
        'FloorLossesMeasureLabel
        '
        Me.FloorLossesMeasureLabel.AutoSize = True
        Me.FloorLossesMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FloorLossesMeasureLabel.Location = New System.Drawing.Point(178, 69)
        Me.FloorLossesMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.FloorLossesMeasureLabel.Name = "FloorLossesMeasureLabel"
        Me.FloorLossesMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.FloorLossesMeasureLabel.TabIndex = 9
        '
        'CeilingLossesMeasureLabel
        '
        Me.CeilingLossesMeasureLabel.AutoSize = True
        Me.CeilingLossesMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CeilingLossesMeasureLabel.Location = New System.Drawing.Point(178, 112)
        Me.CeilingLossesMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CeilingLossesMeasureLabel.Name = "CeilingLossesMeasureLabel"
        Me.CeilingLossesMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.CeilingLossesMeasureLabel.TabIndex = 10
        '
        'WallLossesMeasureLabel
        '
        Me.WallLossesMeasureLabel.AutoSize = True
        Me.WallLossesMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WallLossesMeasureLabel.Location = New System.Drawing.Point(178, 135)
        Me.WallLossesMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.WallLossesMeasureLabel.Name = "WallLossesMeasureLabel"
        Me.WallLossesMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.WallLossesMeasureLabel.TabIndex = 11
        '
        'WindowLossesMeasureLabel
        '
        Me.WindowLossesMeasureLabel.AutoSize = True
        Me.WindowLossesMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WindowLossesMeasureLabel.Location = New System.Drawing.Point(178, 158)
        Me.WindowLossesMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.WindowLossesMeasureLabel.Name = "WindowLossesMeasureLabel"
        Me.WindowLossesMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.WindowLossesMeasureLabel.TabIndex = 12
        '
        'DoorLossesMeasureLabel
        '
        Me.DoorLossesMeasureLabel.AutoSize = True
        Me.DoorLossesMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DoorLossesMeasureLabel.Location = New System.Drawing.Point(178, 181)
        Me.DoorLossesMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.DoorLossesMeasureLabel.Name = "DoorLossesMeasureLabel"
        Me.DoorLossesMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.DoorLossesMeasureLabel.TabIndex = 13
        '
        'SkylightLossesMeasureLabel
        '
        Me.SkylightLossesMeasureLabel.AutoSize = True
        Me.SkylightLossesMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SkylightLossesMeasureLabel.Location = New System.Drawing.Point(178, 204)
        Me.SkylightLossesMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.SkylightLossesMeasureLabel.Name = "SkylightLossesMeasureLabel"
        Me.SkylightLossesMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.SkylightLossesMeasureLabel.TabIndex = 14
        '
        'InfiltrationMeasureLabel
        '
        Me.InfiltrationMeasureLabel.AutoSize = True
        Me.InfiltrationMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InfiltrationMeasureLabel.Location = New System.Drawing.Point(178, 227)
        Me.InfiltrationMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.InfiltrationMeasureLabel.Name = "InfiltrationMeasureLabel"
        Me.InfiltrationMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.InfiltrationMeasureLabel.TabIndex = 15
        '
        'AdditionalLabelX
        '
        Me.AdditionalLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AdditionalLabelX.AutoSize = True
        Me.AdditionalLabelX.BackgroundStyle.Class = ""
        Me.AdditionalLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdditionalLabelX.Location = New System.Drawing.Point(92, 254)
        Me.AdditionalLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.AdditionalLabelX.Name = "AdditionalLabelX"
        Me.AdditionalLabelX.Size = New System.Drawing.Size(80, 15)
        Me.AdditionalLabelX.TabIndex = 16
        Me.AdditionalLabelX.Text = "Additional Loss:"
        Me.AdditionalLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'AdditionalLossesMeasureInputTextBox
        '
        Me.AdditionalLossesMeasureInputTextBox.AdditionalText = Nothing
        Me.AdditionalLossesMeasureInputTextBox.AllowEmpty = False
        Me.AdditionalLossesMeasureInputTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AdditionalLossesMeasureInputTextBox.AutoSize = True
        Me.AdditionalLossesMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AdditionalLossesMeasureInputTextBox.Location = New System.Drawing.Point(178, 250)
        Me.AdditionalLossesMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.AdditionalLossesMeasureInputTextBox.Name = "AdditionalLossesMeasureInputTextBox"
        Me.AdditionalLossesMeasureInputTextBox.ShowButton = False
        Me.AdditionalLossesMeasureInputTextBox.Size = New System.Drawing.Size(150, 22)
        Me.AdditionalLossesMeasureInputTextBox.TabIndex = 19
        Me.AdditionalLossesMeasureInputTextBox.Template = Nothing
        Me.AdditionalLossesMeasureInputTextBox.TextBoxWidth = 75
        Me.AdditionalLossesMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.AdditionalLossesMeasureInputTextBox.WatermarkEnabled = True
        Me.AdditionalLossesMeasureInputTextBox.WatermarkFont = Nothing
        Me.AdditionalLossesMeasureInputTextBox.WaterMarkText = ""
        '
        'AdditionalReadOnlyLossesLabelX
        '
        Me.AdditionalReadOnlyLossesLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AdditionalReadOnlyLossesLabelX.AutoSize = True
        Me.AdditionalReadOnlyLossesLabelX.BackgroundStyle.Class = ""
        Me.AdditionalReadOnlyLossesLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdditionalReadOnlyLossesLabelX.Location = New System.Drawing.Point(92, 277)
        Me.AdditionalReadOnlyLossesLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.AdditionalReadOnlyLossesLabelX.Name = "AdditionalReadOnlyLossesLabelX"
        Me.AdditionalReadOnlyLossesLabelX.Size = New System.Drawing.Size(80, 15)
        Me.AdditionalReadOnlyLossesLabelX.TabIndex = 22
        Me.AdditionalReadOnlyLossesLabelX.Text = "Additional Loss:"
        Me.AdditionalReadOnlyLossesLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'IntRoomAreaLabelX
        '
        Me.IntRoomAreaLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.IntRoomAreaLabelX.AutoSize = True
        Me.IntRoomAreaLabelX.BackgroundStyle.Class = ""
        Me.IntRoomAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IntRoomAreaLabelX.Location = New System.Drawing.Point(74, 27)
        Me.IntRoomAreaLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.IntRoomAreaLabelX.Name = "IntRoomAreaLabelX"
        Me.IntRoomAreaLabelX.Size = New System.Drawing.Size(98, 15)
        Me.IntRoomAreaLabelX.TabIndex = 28
        Me.IntRoomAreaLabelX.Text = "Interior Room Area:"
        Me.IntRoomAreaLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'IntRoomAreaMeasureLabel
        '
        Me.IntRoomAreaMeasureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IntRoomAreaMeasureLabel.AutoSize = True
        Me.IntRoomAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.IntRoomAreaMeasureLabel.Location = New System.Drawing.Point(178, 23)
        Me.IntRoomAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.IntRoomAreaMeasureLabel.Name = "IntRoomAreaMeasureLabel"
        Me.IntRoomAreaMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.IntRoomAreaMeasureLabel.TabIndex = 29
        '
        'TotalHeatlossMeasureLabel
        '
        Me.TotalHeatlossMeasureLabel.AutoSize = True
        Me.TotalHeatlossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalHeatlossMeasureLabel.Location = New System.Drawing.Point(178, 327)
        Me.TotalHeatlossMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TotalHeatlossMeasureLabel.Name = "TotalHeatlossMeasureLabel"
        Me.TotalHeatlossMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.TotalHeatlossMeasureLabel.TabIndex = 26
        '
        'FloorLossesUnitMeasureLabel
        '
        Me.FloorLossesUnitMeasureLabel.AutoSize = True
        Me.FloorLossesUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FloorLossesUnitMeasureLabel.Location = New System.Drawing.Point(353, 69)
        Me.FloorLossesUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.FloorLossesUnitMeasureLabel.Name = "FloorLossesUnitMeasureLabel"
        Me.FloorLossesUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.FloorLossesUnitMeasureLabel.TabIndex = 30
        '
        'CeilingLossesUnitMeasureLabel
        '
        Me.CeilingLossesUnitMeasureLabel.AutoSize = True
        Me.CeilingLossesUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CeilingLossesUnitMeasureLabel.Location = New System.Drawing.Point(353, 112)
        Me.CeilingLossesUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CeilingLossesUnitMeasureLabel.Name = "CeilingLossesUnitMeasureLabel"
        Me.CeilingLossesUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.CeilingLossesUnitMeasureLabel.TabIndex = 31
        '
        'WallLossesUnitMeasureLabel
        '
        Me.WallLossesUnitMeasureLabel.AutoSize = True
        Me.WallLossesUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WallLossesUnitMeasureLabel.Location = New System.Drawing.Point(353, 135)
        Me.WallLossesUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.WallLossesUnitMeasureLabel.Name = "WallLossesUnitMeasureLabel"
        Me.WallLossesUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.WallLossesUnitMeasureLabel.TabIndex = 32
        '
        'WindowLossesUnitMeasureLabel
        '
        Me.WindowLossesUnitMeasureLabel.AutoSize = True
        Me.WindowLossesUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WindowLossesUnitMeasureLabel.Location = New System.Drawing.Point(353, 158)
        Me.WindowLossesUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.WindowLossesUnitMeasureLabel.Name = "WindowLossesUnitMeasureLabel"
        Me.WindowLossesUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.WindowLossesUnitMeasureLabel.TabIndex = 33
        '
        'DoorLossesUnitMeasureLabel
        '
        Me.DoorLossesUnitMeasureLabel.AutoSize = True
        Me.DoorLossesUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DoorLossesUnitMeasureLabel.Location = New System.Drawing.Point(353, 181)
        Me.DoorLossesUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.DoorLossesUnitMeasureLabel.Name = "DoorLossesUnitMeasureLabel"
        Me.DoorLossesUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.DoorLossesUnitMeasureLabel.TabIndex = 34
        '
        'SkylightLossesUnitMeasureLabel
        '
        Me.SkylightLossesUnitMeasureLabel.AutoSize = True
        Me.SkylightLossesUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SkylightLossesUnitMeasureLabel.Location = New System.Drawing.Point(353, 204)
        Me.SkylightLossesUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.SkylightLossesUnitMeasureLabel.Name = "SkylightLossesUnitMeasureLabel"
        Me.SkylightLossesUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.SkylightLossesUnitMeasureLabel.TabIndex = 35
        '
        'InfiltrationLossesUnitMeasureLabel
        '
        Me.InfiltrationLossesUnitMeasureLabel.AutoSize = True
        Me.InfiltrationLossesUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InfiltrationLossesUnitMeasureLabel.Location = New System.Drawing.Point(353, 227)
        Me.InfiltrationLossesUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.InfiltrationLossesUnitMeasureLabel.Name = "InfiltrationLossesUnitMeasureLabel"
        Me.InfiltrationLossesUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.InfiltrationLossesUnitMeasureLabel.TabIndex = 36
        '
        'AdditionalUnitMeasureLabel
        '
        Me.AdditionalUnitMeasureLabel.AutoSize = True
        Me.AdditionalUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AdditionalUnitMeasureLabel.Location = New System.Drawing.Point(353, 273)
        Me.AdditionalUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.AdditionalUnitMeasureLabel.Name = "AdditionalUnitMeasureLabel"
        Me.AdditionalUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.AdditionalUnitMeasureLabel.TabIndex = 37
        '
        'AdditionalUserUnitMeasureLabel
        '
        Me.AdditionalUserUnitMeasureLabel.AutoSize = True
        Me.AdditionalUserUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AdditionalUserUnitMeasureLabel.Location = New System.Drawing.Point(353, 250)
        Me.AdditionalUserUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.AdditionalUserUnitMeasureLabel.Name = "AdditionalUserUnitMeasureLabel"
        Me.AdditionalUserUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.AdditionalUserUnitMeasureLabel.TabIndex = 38
        '
        'TotalHeatlossLineLabelX
        '
        Me.TotalHeatlossLineLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TotalHeatlossLineLabelX.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TotalHeatlossLineLabelX.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.TotalHeatlossLineLabelX.BackgroundStyle.BorderBottomWidth = 1
        Me.TotalHeatlossLineLabelX.BackgroundStyle.Class = ""
        Me.TotalHeatlossLineLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatLossTableLayoutPanel.SetColumnSpan(Me.TotalHeatlossLineLabelX, 3)
        Me.TotalHeatlossLineLabelX.Location = New System.Drawing.Point(3, 319)
        Me.TotalHeatlossLineLabelX.Name = "TotalHeatlossLineLabelX"
        Me.TotalHeatlossLineLabelX.Size = New System.Drawing.Size(509, 5)
        Me.TotalHeatlossLineLabelX.TabIndex = 42
        '
        'TotalHeatlossUnitMeasureLabel
        '
        Me.TotalHeatlossUnitMeasureLabel.AutoSize = True
        Me.TotalHeatlossUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalHeatlossUnitMeasureLabel.Location = New System.Drawing.Point(353, 327)
        Me.TotalHeatlossUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TotalHeatlossUnitMeasureLabel.Name = "TotalHeatlossUnitMeasureLabel"
        Me.TotalHeatlossUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.TotalHeatlossUnitMeasureLabel.TabIndex = 44
        '
        'AdditionalMeasureLabel
        '
        Me.AdditionalMeasureLabel.AutoSize = True
        Me.AdditionalMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AdditionalMeasureLabel.Location = New System.Drawing.Point(178, 273)
        Me.AdditionalMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.AdditionalMeasureLabel.Name = "AdditionalMeasureLabel"
        Me.AdditionalMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.AdditionalMeasureLabel.TabIndex = 25
        '
        'NotesLabelX
        '
        Me.NotesLabelX.BackgroundStyle.Class = ""
        Me.NotesLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NotesLabelX.Location = New System.Drawing.Point(3, 393)
        Me.NotesLabelX.Name = "NotesLabelX"
        Me.NotesLabelX.Size = New System.Drawing.Size(75, 23)
        Me.NotesLabelX.TabIndex = 48
        Me.NotesLabelX.Text = "NOTE:"
        '
        'ManualHLNoteLabelX
        '
        Me.ManualHLNoteLabelX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ManualHLNoteLabelX.BackgroundStyle.Class = ""
        Me.ManualHLNoteLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatLossTableLayoutPanel.SetColumnSpan(Me.ManualHLNoteLabelX, 3)
        Me.ManualHLNoteLabelX.Location = New System.Drawing.Point(3, 434)
        Me.ManualHLNoteLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ManualHLNoteLabelX.Name = "ManualHLNoteLabelX"
        Me.ManualHLNoteLabelX.Size = New System.Drawing.Size(509, 34)
        Me.ManualHLNoteLabelX.TabIndex = 3
        Me.ManualHLNoteLabelX.Text = "Loads have been specified manually for a room or rooms.  Therefore,  the above co" & _
            "mponent losses will not sum to match the total heat loss."
        Me.ManualHLNoteLabelX.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.ManualHLNoteLabelX.WordWrap = True
        '
        'TotalsNoteLabelX
        '
        Me.TotalsNoteLabelX.AutoSize = True
        Me.TotalsNoteLabelX.BackgroundStyle.Class = ""
        Me.TotalsNoteLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatLossTableLayoutPanel.SetColumnSpan(Me.TotalsNoteLabelX, 3)
        Me.TotalsNoteLabelX.Location = New System.Drawing.Point(3, 419)
        Me.TotalsNoteLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TotalsNoteLabelX.Name = "TotalsNoteLabelX"
        Me.TotalsNoteLabelX.Size = New System.Drawing.Size(280, 15)
        Me.TotalsNoteLabelX.TabIndex = 1
        Me.TotalsNoteLabelX.Text = "Values shown above are totals for all the selected rooms."
        '
        'RecoveredBackLossLabelX
        '
        Me.RecoveredBackLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.RecoveredBackLossLabelX.AutoSize = True
        Me.RecoveredBackLossLabelX.BackgroundStyle.Class = ""
        Me.RecoveredBackLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RecoveredBackLossLabelX.Location = New System.Drawing.Point(60, 352)
        Me.RecoveredBackLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RecoveredBackLossLabelX.Name = "RecoveredBackLossLabelX"
        Me.RecoveredBackLossLabelX.Size = New System.Drawing.Size(112, 15)
        Me.RecoveredBackLossLabelX.TabIndex = 45
        Me.RecoveredBackLossLabelX.Text = "Recovered Back Loss:"
        Me.RecoveredBackLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RecoveredBackLossMeasureLabel
        '
        Me.RecoveredBackLossMeasureLabel.AutoSize = True
        Me.RecoveredBackLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RecoveredBackLossMeasureLabel.Location = New System.Drawing.Point(178, 350)
        Me.RecoveredBackLossMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RecoveredBackLossMeasureLabel.Name = "RecoveredBackLossMeasureLabel"
        Me.RecoveredBackLossMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.RecoveredBackLossMeasureLabel.TabIndex = 46
        '
        'RecoveredBackLossUnitMeasureLabel
        '
        Me.RecoveredBackLossUnitMeasureLabel.AutoSize = True
        Me.RecoveredBackLossUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RecoveredBackLossUnitMeasureLabel.Location = New System.Drawing.Point(353, 350)
        Me.RecoveredBackLossUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RecoveredBackLossUnitMeasureLabel.Name = "RecoveredBackLossUnitMeasureLabel"
        Me.RecoveredBackLossUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.RecoveredBackLossUnitMeasureLabel.TabIndex = 47
        '
        'NetHeatLossLabelX
        '
        Me.NetHeatLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.NetHeatLossLabelX.AutoSize = True
        Me.NetHeatLossLabelX.BackgroundStyle.Class = ""
        Me.NetHeatLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NetHeatLossLabelX.Location = New System.Drawing.Point(97, 372)
        Me.NetHeatLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.NetHeatLossLabelX.Name = "NetHeatLossLabelX"
        Me.NetHeatLossLabelX.Size = New System.Drawing.Size(75, 15)
        Me.NetHeatLossLabelX.TabIndex = 45
        Me.NetHeatLossLabelX.Text = "Net Heat Loss:"
        Me.NetHeatLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'NetHeatLossMeasureLabel
        '
        Me.NetHeatLossMeasureLabel.AutoSize = True
        Me.NetHeatLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.NetHeatLossMeasureLabel.Location = New System.Drawing.Point(178, 370)
        Me.NetHeatLossMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.NetHeatLossMeasureLabel.Name = "NetHeatLossMeasureLabel"
        Me.NetHeatLossMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.NetHeatLossMeasureLabel.TabIndex = 46
        '
        'NetHeatLossUnitMeasureLabel
        '
        Me.NetHeatLossUnitMeasureLabel.AutoSize = True
        Me.NetHeatLossUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.NetHeatLossUnitMeasureLabel.Location = New System.Drawing.Point(353, 370)
        Me.NetHeatLossUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.NetHeatLossUnitMeasureLabel.Name = "NetHeatLossUnitMeasureLabel"
        Me.NetHeatLossUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.NetHeatLossUnitMeasureLabel.TabIndex = 47
        '
        'PanelBackLossLabelX
        '
        Me.PanelBackLossLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PanelBackLossLabelX.AutoSize = True
        Me.PanelBackLossLabelX.BackgroundStyle.Class = ""
        Me.PanelBackLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelBackLossLabelX.Location = New System.Drawing.Point(85, 94)
        Me.PanelBackLossLabelX.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PanelBackLossLabelX.Name = "PanelBackLossLabelX"
        Me.PanelBackLossLabelX.Size = New System.Drawing.Size(87, 15)
        Me.PanelBackLossLabelX.TabIndex = 45
        Me.PanelBackLossLabelX.Text = "Panel Back Loss:"
        Me.PanelBackLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'PanelBackLossMeasureLabel
        '
        Me.PanelBackLossMeasureLabel.AutoSize = True
        Me.PanelBackLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelBackLossMeasureLabel.Location = New System.Drawing.Point(178, 92)
        Me.PanelBackLossMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PanelBackLossMeasureLabel.Name = "PanelBackLossMeasureLabel"
        Me.PanelBackLossMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.PanelBackLossMeasureLabel.TabIndex = 46
        '
        'PanelBackLossUnitMeasureLabel
        '
        Me.PanelBackLossUnitMeasureLabel.AutoSize = True
        Me.PanelBackLossUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelBackLossUnitMeasureLabel.Location = New System.Drawing.Point(353, 92)
        Me.PanelBackLossUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PanelBackLossUnitMeasureLabel.Name = "PanelBackLossUnitMeasureLabel"
        Me.PanelBackLossUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.PanelBackLossUnitMeasureLabel.TabIndex = 47
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX1.AutoSize = True
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(104, 298)
        Me.LabelX1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(68, 15)
        Me.LabelX1.TabIndex = 22
        Me.LabelX1.Text = "Manual Loss:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ManualLossMeasureLabel
        '
        Me.ManualLossMeasureLabel.AutoSize = True
        Me.ManualLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ManualLossMeasureLabel.Location = New System.Drawing.Point(178, 296)
        Me.ManualLossMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ManualLossMeasureLabel.Name = "ManualLossMeasureLabel"
        Me.ManualLossMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.ManualLossMeasureLabel.TabIndex = 25
        '
        'ManualLossUnitMeasureLabel
        '
        Me.ManualLossUnitMeasureLabel.AutoSize = True
        Me.ManualLossUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ManualLossUnitMeasureLabel.Location = New System.Drawing.Point(353, 296)
        Me.ManualLossUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ManualLossUnitMeasureLabel.Name = "ManualLossUnitMeasureLabel"
        Me.ManualLossUnitMeasureLabel.Size = New System.Drawing.Size(150, 24)
        Me.ManualLossUnitMeasureLabel.TabIndex = 37
        '
        'HeatlossSummaryControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.HeatLossTableLayoutPanel)
        Me.Name = "HeatlossSummaryControl"
        Me.Size = New System.Drawing.Size(515, 468)
        Me.HeatLossTableLayoutPanel.ResumeLayout(False)
        Me.HeatLossTableLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeatLossTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TotalLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents GrossRoomAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents GrossAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents VolumeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FloorLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CeilingLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents WallLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents WindowLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoorLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SkylightLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents InfiltrationLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents VolumeMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents FloorLossesMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents CeilingLossesMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents WallLossesMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents WindowLossesMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents DoorLossesMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents SkylightLossesMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents InfiltrationMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents AdditionalLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AdditionalLossesMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents AdditionalReadOnlyLossesLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents IntRoomAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents IntRoomAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents TotalHeatlossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents FloorLossesUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents CeilingLossesUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents WallLossesUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents WindowLossesUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents DoorLossesUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents SkylightLossesUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents InfiltrationLossesUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents AdditionalUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents AdditionalUserUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents TotalHeatlossLineLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalHeatlossUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RecoveredBackLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RecoveredBackLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RecoveredBackLossUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents AdditionalMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents NotesLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ManualHLNoteLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalsNoteLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelBackLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelBackLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents PanelBackLossUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents NetHeatLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents NetHeatLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents NetHeatLossUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX1 As LabelX
    Friend WithEvents ManualLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents ManualLossUnitMeasureLabel As Belderio.UI.MeasureLabel
End Class
