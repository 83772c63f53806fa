Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RadiantCoolingPropertiesControl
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
        Me.TableLayoutPanelRadiantCooling = New System.Windows.Forms.TableLayoutPanel()
        Me.MeasureInputTextBoxMinimumSurfaceTemperature = New Belderio.UI.MeasureInputTextBox()
        Me.LabelMinimumSurfaceTemperature = New DevComponents.DotNetBar.LabelX()
        Me.LabelDesignDeltaT = New DevComponents.DotNetBar.LabelX()
        Me.LabelDefaultRoomTemperature = New DevComponents.DotNetBar.LabelX()
        Me.LabelCoolingDesignConditions = New DevComponents.DotNetBar.LabelX()
        Me.LabelIndoorHumidity = New DevComponents.DotNetBar.LabelX()
        Me.LabelDewPoint = New DevComponents.DotNetBar.LabelX()
        Me.LabelRadiantCoolingSystem = New DevComponents.DotNetBar.LabelX()
        Me.LabelMinimumSupplyTemperature = New DevComponents.DotNetBar.LabelX()
        Me.MeasureInputTextBoxDefaultRoomTemperature = New Belderio.UI.MeasureInputTextBox()
        Me.MeasureInputTextBoxMinimumSupplyTemperature = New Belderio.UI.MeasureInputTextBox()
        Me.MeasureInputTextBoxDesignDeltaT = New Belderio.UI.MeasureInputTextBox()
        Me.MeasureLabelDewPoint = New Belderio.UI.MeasureLabel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelIndoorHumidityPercent = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxIndoorHumidity = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelSupplyTemperatureMessage = New DevComponents.DotNetBar.LabelX()
        Me.SurfaceTempLabel = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelRadiantCooling.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanelRadiantCooling
        '
        Me.TableLayoutPanelRadiantCooling.AutoSize = True
        Me.TableLayoutPanelRadiantCooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelRadiantCooling.ColumnCount = 3
        Me.TableLayoutPanelRadiantCooling.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelRadiantCooling.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelRadiantCooling.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.MeasureInputTextBoxMinimumSurfaceTemperature, 1, 6)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.LabelMinimumSurfaceTemperature, 0, 6)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.LabelDesignDeltaT, 0, 7)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.LabelDefaultRoomTemperature, 0, 1)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.LabelCoolingDesignConditions, 0, 0)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.LabelIndoorHumidity, 0, 2)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.LabelDewPoint, 0, 3)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.LabelRadiantCoolingSystem, 0, 4)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.LabelMinimumSupplyTemperature, 0, 5)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.MeasureInputTextBoxDefaultRoomTemperature, 1, 1)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.MeasureInputTextBoxMinimumSupplyTemperature, 1, 5)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.MeasureInputTextBoxDesignDeltaT, 1, 7)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.MeasureLabelDewPoint, 1, 3)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.TableLayoutPanel1, 1, 2)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.LabelSupplyTemperatureMessage, 2, 5)
        Me.TableLayoutPanelRadiantCooling.Controls.Add(Me.SurfaceTempLabel, 2, 6)
        Me.TableLayoutPanelRadiantCooling.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelRadiantCooling.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelRadiantCooling.Name = "TableLayoutPanelRadiantCooling"
        Me.TableLayoutPanelRadiantCooling.RowCount = 8
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantCooling.Size = New System.Drawing.Size(538, 238)
        Me.TableLayoutPanelRadiantCooling.TabIndex = 0
        '
        'MeasureInputTextBoxMinimumSurfaceTemperature
        '
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.AdditionalText = Nothing
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.AllowEmpty = True
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.AutoSize = True
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.Location = New System.Drawing.Point(183, 189)
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.Name = "MeasureInputTextBoxMinimumSurfaceTemperature"
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.ShowButton = False
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.ShowUnits = True
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.Size = New System.Drawing.Size(60, 20)
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.TabIndex = 83
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.Template = Nothing
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.TextBoxWidth = 60
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.WatermarkEnabled = True
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.WatermarkFont = Nothing
        Me.MeasureInputTextBoxMinimumSurfaceTemperature.WaterMarkText = ""
        '
        'LabelMinimumSurfaceTemperature
        '
        Me.LabelMinimumSurfaceTemperature.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelMinimumSurfaceTemperature.AutoSize = True
        '
        '
        '
        Me.LabelMinimumSurfaceTemperature.BackgroundStyle.Class = ""
        Me.LabelMinimumSurfaceTemperature.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMinimumSurfaceTemperature.Location = New System.Drawing.Point(20, 191)
        Me.LabelMinimumSurfaceTemperature.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.LabelMinimumSurfaceTemperature.Name = "LabelMinimumSurfaceTemperature"
        Me.LabelMinimumSurfaceTemperature.Size = New System.Drawing.Size(157, 15)
        Me.LabelMinimumSurfaceTemperature.TabIndex = 82
        Me.LabelMinimumSurfaceTemperature.Text = "Minimum Surface Temperature:"
        Me.LabelMinimumSurfaceTemperature.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelDesignDeltaT
        '
        Me.LabelDesignDeltaT.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelDesignDeltaT.AutoSize = True
        '
        '
        '
        Me.LabelDesignDeltaT.BackgroundStyle.Class = ""
        Me.LabelDesignDeltaT.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDesignDeltaT.Location = New System.Drawing.Point(120, 217)
        Me.LabelDesignDeltaT.Name = "LabelDesignDeltaT"
        Me.LabelDesignDeltaT.Size = New System.Drawing.Size(57, 15)
        Me.LabelDesignDeltaT.TabIndex = 76
        Me.LabelDesignDeltaT.Text = "Design ΔT:"
        Me.LabelDesignDeltaT.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelDefaultRoomTemperature
        '
        Me.LabelDefaultRoomTemperature.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelDefaultRoomTemperature.AutoSize = True
        '
        '
        '
        Me.LabelDefaultRoomTemperature.BackgroundStyle.Class = ""
        Me.LabelDefaultRoomTemperature.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDefaultRoomTemperature.Location = New System.Drawing.Point(38, 39)
        Me.LabelDefaultRoomTemperature.Name = "LabelDefaultRoomTemperature"
        Me.LabelDefaultRoomTemperature.Size = New System.Drawing.Size(139, 15)
        Me.LabelDefaultRoomTemperature.TabIndex = 71
        Me.LabelDefaultRoomTemperature.Text = "Default Room Temperature:"
        Me.LabelDefaultRoomTemperature.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelCoolingDesignConditions
        '
        Me.LabelCoolingDesignConditions.AutoSize = True
        '
        '
        '
        Me.LabelCoolingDesignConditions.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.LabelCoolingDesignConditions.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.LabelCoolingDesignConditions.BackgroundStyle.Class = ""
        Me.LabelCoolingDesignConditions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelRadiantCooling.SetColumnSpan(Me.LabelCoolingDesignConditions, 2)
        Me.LabelCoolingDesignConditions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelCoolingDesignConditions.Location = New System.Drawing.Point(3, 3)
        Me.LabelCoolingDesignConditions.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.LabelCoolingDesignConditions.Name = "LabelCoolingDesignConditions"
        Me.LabelCoolingDesignConditions.Size = New System.Drawing.Size(198, 21)
        Me.LabelCoolingDesignConditions.TabIndex = 70
        Me.LabelCoolingDesignConditions.Text = "Cooling Design Conditions"
        '
        'LabelIndoorHumidity
        '
        Me.LabelIndoorHumidity.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelIndoorHumidity.AutoSize = True
        '
        '
        '
        Me.LabelIndoorHumidity.BackgroundStyle.Class = ""
        Me.LabelIndoorHumidity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelIndoorHumidity.Location = New System.Drawing.Point(94, 65)
        Me.LabelIndoorHumidity.Name = "LabelIndoorHumidity"
        Me.LabelIndoorHumidity.Size = New System.Drawing.Size(83, 15)
        Me.LabelIndoorHumidity.TabIndex = 72
        Me.LabelIndoorHumidity.Text = "Indoor Humidity:"
        Me.LabelIndoorHumidity.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelDewPoint
        '
        Me.LabelDewPoint.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelDewPoint.AutoSize = True
        '
        '
        '
        Me.LabelDewPoint.BackgroundStyle.Class = ""
        Me.LabelDewPoint.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDewPoint.Location = New System.Drawing.Point(121, 90)
        Me.LabelDewPoint.Name = "LabelDewPoint"
        Me.LabelDewPoint.Size = New System.Drawing.Size(56, 15)
        Me.LabelDewPoint.TabIndex = 73
        Me.LabelDewPoint.Text = "Dew Point:"
        Me.LabelDewPoint.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelRadiantCoolingSystem
        '
        Me.LabelRadiantCoolingSystem.AutoSize = True
        '
        '
        '
        Me.LabelRadiantCoolingSystem.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.LabelRadiantCoolingSystem.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.LabelRadiantCoolingSystem.BackgroundStyle.Class = ""
        Me.LabelRadiantCoolingSystem.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelRadiantCooling.SetColumnSpan(Me.LabelRadiantCoolingSystem, 2)
        Me.LabelRadiantCoolingSystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelRadiantCoolingSystem.Location = New System.Drawing.Point(3, 129)
        Me.LabelRadiantCoolingSystem.Margin = New System.Windows.Forms.Padding(3, 20, 3, 10)
        Me.LabelRadiantCoolingSystem.Name = "LabelRadiantCoolingSystem"
        Me.LabelRadiantCoolingSystem.Size = New System.Drawing.Size(180, 21)
        Me.LabelRadiantCoolingSystem.TabIndex = 74
        Me.LabelRadiantCoolingSystem.Text = "Radiant Cooling System"
        '
        'LabelMinimumSupplyTemperature
        '
        Me.LabelMinimumSupplyTemperature.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelMinimumSupplyTemperature.AutoSize = True
        '
        '
        '
        Me.LabelMinimumSupplyTemperature.BackgroundStyle.Class = ""
        Me.LabelMinimumSupplyTemperature.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMinimumSupplyTemperature.Location = New System.Drawing.Point(24, 165)
        Me.LabelMinimumSupplyTemperature.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.LabelMinimumSupplyTemperature.Name = "LabelMinimumSupplyTemperature"
        Me.LabelMinimumSupplyTemperature.Size = New System.Drawing.Size(153, 15)
        Me.LabelMinimumSupplyTemperature.TabIndex = 75
        Me.LabelMinimumSupplyTemperature.Text = "Minimum Supply Temperature:"
        Me.LabelMinimumSupplyTemperature.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'MeasureInputTextBoxDefaultRoomTemperature
        '
        Me.MeasureInputTextBoxDefaultRoomTemperature.AdditionalText = Nothing
        Me.MeasureInputTextBoxDefaultRoomTemperature.AllowEmpty = True
        Me.MeasureInputTextBoxDefaultRoomTemperature.AutoSize = True
        Me.MeasureInputTextBoxDefaultRoomTemperature.Location = New System.Drawing.Point(183, 37)
        Me.MeasureInputTextBoxDefaultRoomTemperature.Name = "MeasureInputTextBoxDefaultRoomTemperature"
        Me.MeasureInputTextBoxDefaultRoomTemperature.ShowButton = False
        Me.MeasureInputTextBoxDefaultRoomTemperature.ShowUnits = True
        Me.MeasureInputTextBoxDefaultRoomTemperature.Size = New System.Drawing.Size(60, 20)
        Me.MeasureInputTextBoxDefaultRoomTemperature.TabIndex = 0
        Me.MeasureInputTextBoxDefaultRoomTemperature.Template = Nothing
        Me.MeasureInputTextBoxDefaultRoomTemperature.TextBoxWidth = 60
        Me.MeasureInputTextBoxDefaultRoomTemperature.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputTextBoxDefaultRoomTemperature.WatermarkEnabled = True
        Me.MeasureInputTextBoxDefaultRoomTemperature.WatermarkFont = Nothing
        Me.MeasureInputTextBoxDefaultRoomTemperature.WaterMarkText = ""
        '
        'MeasureInputTextBoxMinimumSupplyTemperature
        '
        Me.MeasureInputTextBoxMinimumSupplyTemperature.AdditionalText = Nothing
        Me.MeasureInputTextBoxMinimumSupplyTemperature.AllowEmpty = True
        Me.MeasureInputTextBoxMinimumSupplyTemperature.AutoSize = True
        Me.MeasureInputTextBoxMinimumSupplyTemperature.Location = New System.Drawing.Point(183, 163)
        Me.MeasureInputTextBoxMinimumSupplyTemperature.Name = "MeasureInputTextBoxMinimumSupplyTemperature"
        Me.MeasureInputTextBoxMinimumSupplyTemperature.ShowButton = False
        Me.MeasureInputTextBoxMinimumSupplyTemperature.ShowUnits = True
        Me.MeasureInputTextBoxMinimumSupplyTemperature.Size = New System.Drawing.Size(60, 20)
        Me.MeasureInputTextBoxMinimumSupplyTemperature.TabIndex = 3
        Me.MeasureInputTextBoxMinimumSupplyTemperature.Template = Nothing
        Me.MeasureInputTextBoxMinimumSupplyTemperature.TextBoxWidth = 60
        Me.MeasureInputTextBoxMinimumSupplyTemperature.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputTextBoxMinimumSupplyTemperature.WatermarkEnabled = True
        Me.MeasureInputTextBoxMinimumSupplyTemperature.WatermarkFont = Nothing
        Me.MeasureInputTextBoxMinimumSupplyTemperature.WaterMarkText = ""
        '
        'MeasureInputTextBoxDesignDeltaT
        '
        Me.MeasureInputTextBoxDesignDeltaT.AdditionalText = Nothing
        Me.MeasureInputTextBoxDesignDeltaT.AllowEmpty = True
        Me.MeasureInputTextBoxDesignDeltaT.AutoSize = True
        Me.MeasureInputTextBoxDesignDeltaT.Location = New System.Drawing.Point(183, 215)
        Me.MeasureInputTextBoxDesignDeltaT.Name = "MeasureInputTextBoxDesignDeltaT"
        Me.MeasureInputTextBoxDesignDeltaT.ShowButton = False
        Me.MeasureInputTextBoxDesignDeltaT.ShowUnits = True
        Me.MeasureInputTextBoxDesignDeltaT.Size = New System.Drawing.Size(60, 20)
        Me.MeasureInputTextBoxDesignDeltaT.TabIndex = 4
        Me.MeasureInputTextBoxDesignDeltaT.Template = Nothing
        Me.MeasureInputTextBoxDesignDeltaT.TextBoxWidth = 60
        Me.MeasureInputTextBoxDesignDeltaT.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputTextBoxDesignDeltaT.WatermarkEnabled = True
        Me.MeasureInputTextBoxDesignDeltaT.WatermarkFont = Nothing
        Me.MeasureInputTextBoxDesignDeltaT.WaterMarkText = ""
        '
        'MeasureLabelDewPoint
        '
        Me.MeasureLabelDewPoint.AutoSize = True
        Me.MeasureLabelDewPoint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelDewPoint.Location = New System.Drawing.Point(185, 86)
        Me.MeasureLabelDewPoint.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.MeasureLabelDewPoint.Name = "MeasureLabelDewPoint"
        Me.MeasureLabelDewPoint.Size = New System.Drawing.Size(98, 23)
        Me.MeasureLabelDewPoint.TabIndex = 81
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.LabelIndoorHumidityPercent, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxIndoorHumidity, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(180, 60)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(84, 26)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'LabelIndoorHumidityPercent
        '
        Me.LabelIndoorHumidityPercent.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelIndoorHumidityPercent.AutoSize = True
        '
        '
        '
        Me.LabelIndoorHumidityPercent.BackgroundStyle.Class = ""
        Me.LabelIndoorHumidityPercent.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelIndoorHumidityPercent.Location = New System.Drawing.Point(69, 5)
        Me.LabelIndoorHumidityPercent.Name = "LabelIndoorHumidityPercent"
        Me.LabelIndoorHumidityPercent.Size = New System.Drawing.Size(12, 15)
        Me.LabelIndoorHumidityPercent.TabIndex = 83
        Me.LabelIndoorHumidityPercent.Text = "%"
        Me.LabelIndoorHumidityPercent.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TextBoxIndoorHumidity
        '
        '
        '
        '
        Me.TextBoxIndoorHumidity.Border.Class = "TextBoxBorder"
        Me.TextBoxIndoorHumidity.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxIndoorHumidity.Location = New System.Drawing.Point(3, 3)
        Me.TextBoxIndoorHumidity.Name = "TextBoxIndoorHumidity"
        Me.TextBoxIndoorHumidity.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxIndoorHumidity.TabIndex = 2
        '
        'LabelSupplyTemperatureMessage
        '
        Me.LabelSupplyTemperatureMessage.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelSupplyTemperatureMessage.AutoSize = True
        '
        '
        '
        Me.LabelSupplyTemperatureMessage.BackgroundStyle.Class = ""
        Me.LabelSupplyTemperatureMessage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSupplyTemperatureMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSupplyTemperatureMessage.Location = New System.Drawing.Point(286, 166)
        Me.LabelSupplyTemperatureMessage.Name = "LabelSupplyTemperatureMessage"
        Me.LabelSupplyTemperatureMessage.Size = New System.Drawing.Size(67, 14)
        Me.LabelSupplyTemperatureMessage.TabIndex = 84
        Me.LabelSupplyTemperatureMessage.Text = "Limit Message"
        Me.LabelSupplyTemperatureMessage.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SurfaceTempLabel
        '
        Me.SurfaceTempLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SurfaceTempLabel.AutoSize = True
        '
        '
        '
        Me.SurfaceTempLabel.BackgroundStyle.Class = ""
        Me.SurfaceTempLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SurfaceTempLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SurfaceTempLabel.Location = New System.Drawing.Point(286, 192)
        Me.SurfaceTempLabel.Name = "SurfaceTempLabel"
        Me.SurfaceTempLabel.Size = New System.Drawing.Size(249, 14)
        Me.SurfaceTempLabel.TabIndex = 84
        Me.SurfaceTempLabel.Text = "(Recomended Temperature is > 66 F / 19 C for comfort)"
        Me.SurfaceTempLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RadiantCoolingPropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanelRadiantCooling)
        Me.Name = "RadiantCoolingPropertiesControl"
        Me.Size = New System.Drawing.Size(538, 238)
        Me.TableLayoutPanelRadiantCooling.ResumeLayout(False)
        Me.TableLayoutPanelRadiantCooling.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanelRadiantCooling As TableLayoutPanel
    Friend WithEvents LabelCoolingDesignConditions As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDesignDeltaT As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDefaultRoomTemperature As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelIndoorHumidity As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDewPoint As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelRadiantCoolingSystem As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelMinimumSupplyTemperature As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureInputTextBoxDefaultRoomTemperature As Belderio.UI.MeasureInputTextBox
    Friend WithEvents MeasureInputTextBoxMinimumSupplyTemperature As Belderio.UI.MeasureInputTextBox
    Friend WithEvents MeasureInputTextBoxDesignDeltaT As Belderio.UI.MeasureInputTextBox
    Friend WithEvents MeasureLabelDewPoint As Belderio.UI.MeasureLabel
    Friend WithEvents TextBoxIndoorHumidity As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents LabelIndoorHumidityPercent As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureInputTextBoxMinimumSurfaceTemperature As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelMinimumSurfaceTemperature As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelSupplyTemperatureMessage As DevComponents.DotNetBar.LabelX
    Friend WithEvents SurfaceTempLabel As DevComponents.DotNetBar.LabelX
End Class
End Namespace
