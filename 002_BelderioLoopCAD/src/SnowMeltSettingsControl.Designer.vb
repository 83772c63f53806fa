<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnowMeltSettingsControl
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
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.FluidTypeComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.DefaultManifoldTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ResetSnowMeltPanelsLink = New DevComponents.DotNetBar.LabelX()
        Me.WaterTempControlPanel = New System.Windows.Forms.Panel()
        Me.MaxWaterTempLabel = New DevComponents.DotNetBar.LabelX()
        Me.MaxWaterTemperatureInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.WaterTempControlLabel = New DevComponents.DotNetBar.LabelX()
        Me.TempControlTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.SnowMeltPanelSettingsControl = New Belderio.LoopCAD.DefaultPanelSettingsControl()
        Me.SnowMeltDesignControl1 = New Belderio.LoopCAD.PropertyControls.SnowMeltDesignControl()
        Me.ManifoldsResetLabelX = New DevComponents.DotNetBar.LabelX()
        Me.WaterTempControlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.Class = ""
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX11.Location = New System.Drawing.Point(3, 3)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(279, 23)
        Me.LabelX11.TabIndex = 35
        Me.LabelX11.Text = "Snow Melt Settings"
        '
        'FluidTypeComboBox
        '
        Me.FluidTypeComboBox.DisplayMember = "Text"
        Me.FluidTypeComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.FluidTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FluidTypeComboBox.FormattingEnabled = True
        Me.FluidTypeComboBox.Location = New System.Drawing.Point(140, 71)
        Me.FluidTypeComboBox.Name = "FluidTypeComboBox"
        Me.FluidTypeComboBox.Size = New System.Drawing.Size(284, 21)
        Me.FluidTypeComboBox.TabIndex = 10
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(74, 74)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(57, 15)
        Me.LabelX2.TabIndex = 33
        Me.LabelX2.Text = "Fluid Type:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(19, 48)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(112, 15)
        Me.LabelX1.TabIndex = 31
        Me.LabelX1.Text = "Default Manifold Type:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DefaultManifoldTextBox
        '
        Me.DefaultManifoldTextBox.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.DefaultManifoldTextBox.Border.Class = "TextBoxBorder"
        Me.DefaultManifoldTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DefaultManifoldTextBox.ButtonCustom.Visible = True
        Me.DefaultManifoldTextBox.Location = New System.Drawing.Point(140, 45)
        Me.DefaultManifoldTextBox.Name = "DefaultManifoldTextBox"
        Me.DefaultManifoldTextBox.ReadOnly = True
        Me.DefaultManifoldTextBox.Size = New System.Drawing.Size(284, 20)
        Me.DefaultManifoldTextBox.TabIndex = 0
        '
        'ResetSnowMeltPanelsLink
        '
        '
        '
        '
        Me.ResetSnowMeltPanelsLink.BackgroundStyle.Class = ""
        Me.ResetSnowMeltPanelsLink.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ResetSnowMeltPanelsLink.Location = New System.Drawing.Point(556, 280)
        Me.ResetSnowMeltPanelsLink.Name = "ResetSnowMeltPanelsLink"
        Me.ResetSnowMeltPanelsLink.Size = New System.Drawing.Size(131, 23)
        Me.ResetSnowMeltPanelsLink.TabIndex = 69
        Me.ResetSnowMeltPanelsLink.Text = "<a>(Apply To All)</a>"
        '
        'WaterTempControlPanel
        '
        Me.WaterTempControlPanel.AutoSize = True
        Me.WaterTempControlPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WaterTempControlPanel.Controls.Add(Me.MaxWaterTempLabel)
        Me.WaterTempControlPanel.Controls.Add(Me.MaxWaterTemperatureInputBox)
        Me.WaterTempControlPanel.Controls.Add(Me.WaterTempControlLabel)
        Me.WaterTempControlPanel.Controls.Add(Me.TempControlTextBox)
        Me.WaterTempControlPanel.Location = New System.Drawing.Point(512, 42)
        Me.WaterTempControlPanel.Name = "WaterTempControlPanel"
        Me.WaterTempControlPanel.Size = New System.Drawing.Size(358, 50)
        Me.WaterTempControlPanel.TabIndex = 70
        '
        'MaxWaterTempLabel
        '
        Me.MaxWaterTempLabel.AutoSize = True
        '
        '
        '
        Me.MaxWaterTempLabel.BackgroundStyle.Class = ""
        Me.MaxWaterTempLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MaxWaterTempLabel.Location = New System.Drawing.Point(22, 32)
        Me.MaxWaterTempLabel.Name = "MaxWaterTempLabel"
        Me.MaxWaterTempLabel.Size = New System.Drawing.Size(90, 15)
        Me.MaxWaterTempLabel.TabIndex = 5
        Me.MaxWaterTempLabel.Text = "Max Water Temp:"
        Me.MaxWaterTempLabel.TextAlignment = System.Drawing.StringAlignment.Far
        Me.MaxWaterTempLabel.Visible = False
        '
        'MaxWaterTemperatureInputBox
        '
        Me.MaxWaterTemperatureInputBox.AdditionalText = Nothing
        Me.MaxWaterTemperatureInputBox.AllowEmpty = False
        Me.MaxWaterTemperatureInputBox.AutoSize = True
        Me.MaxWaterTemperatureInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MaxWaterTemperatureInputBox.Location = New System.Drawing.Point(118, 28)
        Me.MaxWaterTemperatureInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MaxWaterTemperatureInputBox.Name = "MaxWaterTemperatureInputBox"
        Me.MaxWaterTemperatureInputBox.ShowButton = False
        Me.MaxWaterTemperatureInputBox.ShowUnits = True
        Me.MaxWaterTemperatureInputBox.Size = New System.Drawing.Size(105, 20)
        Me.MaxWaterTemperatureInputBox.TabIndex = 3
        Me.MaxWaterTemperatureInputBox.Template = Nothing
        Me.MaxWaterTemperatureInputBox.TextBoxWidth = 105
        Me.MaxWaterTemperatureInputBox.Visible = False
        Me.MaxWaterTemperatureInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MaxWaterTemperatureInputBox.WatermarkEnabled = True
        Me.MaxWaterTemperatureInputBox.WatermarkFont = Nothing
        Me.MaxWaterTemperatureInputBox.WaterMarkText = ""
        '
        'WaterTempControlLabel
        '
        Me.WaterTempControlLabel.AutoSize = True
        '
        '
        '
        Me.WaterTempControlLabel.BackgroundStyle.Class = ""
        Me.WaterTempControlLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WaterTempControlLabel.Location = New System.Drawing.Point(8, 6)
        Me.WaterTempControlLabel.Name = "WaterTempControlLabel"
        Me.WaterTempControlLabel.Size = New System.Drawing.Size(104, 15)
        Me.WaterTempControlLabel.TabIndex = 1
        Me.WaterTempControlLabel.Text = "Water Temp Control:"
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
        Me.TempControlTextBox.Location = New System.Drawing.Point(118, 3)
        Me.TempControlTextBox.Name = "TempControlTextBox"
        Me.TempControlTextBox.Size = New System.Drawing.Size(237, 20)
        Me.TempControlTextBox.TabIndex = 0
        '
        'SnowMeltPanelSettingsControl
        '
        Me.SnowMeltPanelSettingsControl.AutoSize = True
        Me.SnowMeltPanelSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SnowMeltPanelSettingsControl.IsManualHeatLossProject = False
        Me.SnowMeltPanelSettingsControl.Location = New System.Drawing.Point(31, 95)
        Me.SnowMeltPanelSettingsControl.LockSpacingForInJoistPanels = False
        Me.SnowMeltPanelSettingsControl.Margin = New System.Windows.Forms.Padding(0)
        Me.SnowMeltPanelSettingsControl.Name = "SnowMeltPanelSettingsControl"
        Me.SnowMeltPanelSettingsControl.PanelDialogCoolingMode = PanelConstructionDialog.PanelDialogCoolingMode.Standard
        Me.SnowMeltPanelSettingsControl.ShowCoveringRow = False
        Me.SnowMeltPanelSettingsControl.ShowPanelInsulationRow = False
        Me.SnowMeltPanelSettingsControl.Size = New System.Drawing.Size(586, 211)
        Me.SnowMeltPanelSettingsControl.TabIndex = 20
        '
        'SnowMeltDesignControl1
        '
        Me.SnowMeltDesignControl1.AutoSize = True
        Me.SnowMeltDesignControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SnowMeltDesignControl1.BackColor = System.Drawing.Color.Transparent
        Me.SnowMeltDesignControl1.Location = New System.Drawing.Point(3, 329)
        Me.SnowMeltDesignControl1.Name = "SnowMeltDesignControl1"
        Me.SnowMeltDesignControl1.Size = New System.Drawing.Size(173, 105)
        Me.SnowMeltDesignControl1.TabIndex = 71
        '
        'ManifoldsResetLabelX
        '
        Me.ManifoldsResetLabelX.AutoSize = True
        '
        '
        '
        Me.ManifoldsResetLabelX.BackgroundStyle.Class = ""
        Me.ManifoldsResetLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ManifoldsResetLabelX.Location = New System.Drawing.Point(430, 48)
        Me.ManifoldsResetLabelX.Name = "ManifoldsResetLabelX"
        Me.ManifoldsResetLabelX.Size = New System.Drawing.Size(68, 15)
        Me.ManifoldsResetLabelX.TabIndex = 72
        Me.ManifoldsResetLabelX.Text = "<a>(Apply To All)</a>"
        '
        'SnowMeltSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.ManifoldsResetLabelX)
        Me.Controls.Add(Me.WaterTempControlPanel)
        Me.Controls.Add(Me.ResetSnowMeltPanelsLink)
        Me.Controls.Add(Me.SnowMeltPanelSettingsControl)
        Me.Controls.Add(Me.SnowMeltDesignControl1)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.FluidTypeComboBox)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.DefaultManifoldTextBox)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "Snowmelt/Project_Settings_SM.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "SnowMeltSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(873, 437)
        Me.WaterTempControlPanel.ResumeLayout(False)
        Me.WaterTempControlPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FluidTypeComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DefaultManifoldTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SnowMeltPanelSettingsControl As DefaultPanelSettingsControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MeasureLabel1 As UI.MeasureLabel
    Friend WithEvents BelderioHelpProvider1 As UI.BelderioHelpProvider
    Friend WithEvents ResetSnowMeltPanelsLink As DevComponents.DotNetBar.LabelX
    Friend WithEvents WaterTempControlPanel As Panel
    Friend WithEvents MaxWaterTempLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents MaxWaterTemperatureInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents WaterTempControlLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TempControlTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SnowMeltDesignControl1 As PropertyControls.SnowMeltDesignControl
    Friend WithEvents ManifoldsResetLabelX As DevComponents.DotNetBar.LabelX
End Class
