<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AirHandlerPropertiesControl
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ASPMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.ExternalStaticPressureLabelX = New DevComponents.DotNetBar.LabelX()
        Me.BlowerCapacityMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.TELMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.FrictionRateMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.ESPMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.AirHandlerComponentProperties1 = New Belderio.LoopCAD.AirHandlerComponentProperties()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(42, 18)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(554, 558)
        Me.TabControl1.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(546, 532)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Air Handler"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 215.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ASPMeasureLabel, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX1, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ExternalStaticPressureLabelX, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.BlowerCapacityMeasureInputTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TELMeasureLabel, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FrictionRateMeasureLabel, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ESPMeasureInputTextBox, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.AirHandlerComponentProperties1, 0, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(538, 473)
        Me.TableLayoutPanel1.TabIndex = 26
        '
        'ASPMeasureLabel
        '
        Me.ASPMeasureLabel.AutoSize = True
        Me.ASPMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ASPMeasureLabel.Location = New System.Drawing.Point(220, 450)
        Me.ASPMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.ASPMeasureLabel.Name = "ASPMeasureLabel"
        Me.ASPMeasureLabel.Size = New System.Drawing.Size(126, 20)
        Me.ASPMeasureLabel.TabIndex = 6
        Me.ASPMeasureLabel.TabStop = False
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(45, 452)
        Me.LabelX1.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(160, 15)
        Me.LabelX1.TabIndex = 3
        Me.LabelX1.Text = "Available Static Pressure (ASP):"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(120, 5)
        Me.LabelX2.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(85, 15)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "Blower Capacity:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(54, 31)
        Me.LabelX3.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(151, 15)
        Me.LabelX3.TabIndex = 7
        Me.LabelX3.Text = "Total Equivalent Length (TEL):"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX4.AutoSize = True
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(137, 57)
        Me.LabelX4.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(68, 15)
        Me.LabelX4.TabIndex = 8
        Me.LabelX4.Text = "Friction Rate:"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ExternalStaticPressureLabelX
        '
        Me.ExternalStaticPressureLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ExternalStaticPressureLabelX.AutoSize = True
        '
        '
        '
        Me.ExternalStaticPressureLabelX.BackgroundStyle.Class = ""
        Me.ExternalStaticPressureLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ExternalStaticPressureLabelX.Location = New System.Drawing.Point(49, 83)
        Me.ExternalStaticPressureLabelX.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.ExternalStaticPressureLabelX.Name = "ExternalStaticPressureLabelX"
        Me.ExternalStaticPressureLabelX.Size = New System.Drawing.Size(156, 15)
        Me.ExternalStaticPressureLabelX.TabIndex = 1
        Me.ExternalStaticPressureLabelX.Text = "External Static Pressure (ESP):"
        Me.ExternalStaticPressureLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'BlowerCapacityMeasureInputTextBox
        '
        Me.BlowerCapacityMeasureInputTextBox.AdditionalText = Nothing
        Me.BlowerCapacityMeasureInputTextBox.AllowEmpty = True
        Me.BlowerCapacityMeasureInputTextBox.Location = New System.Drawing.Point(218, 3)
        Me.BlowerCapacityMeasureInputTextBox.Name = "BlowerCapacityMeasureInputTextBox"
        Me.BlowerCapacityMeasureInputTextBox.ShowButton = False
        Me.BlowerCapacityMeasureInputTextBox.ShowUnits = True
        Me.BlowerCapacityMeasureInputTextBox.Size = New System.Drawing.Size(128, 20)
        Me.BlowerCapacityMeasureInputTextBox.TabIndex = 10
        Me.BlowerCapacityMeasureInputTextBox.Template = Nothing
        Me.BlowerCapacityMeasureInputTextBox.TextBoxWidth = 75
        Me.BlowerCapacityMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BlowerCapacityMeasureInputTextBox.WatermarkEnabled = True
        Me.BlowerCapacityMeasureInputTextBox.WatermarkFont = Nothing
        Me.BlowerCapacityMeasureInputTextBox.WaterMarkText = ""
        '
        'TELMeasureLabel
        '
        Me.TELMeasureLabel.AutoSize = True
        Me.TELMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TELMeasureLabel.Location = New System.Drawing.Point(220, 29)
        Me.TELMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.TELMeasureLabel.Name = "TELMeasureLabel"
        Me.TELMeasureLabel.Size = New System.Drawing.Size(126, 20)
        Me.TELMeasureLabel.TabIndex = 9
        Me.TELMeasureLabel.TabStop = False
        '
        'FrictionRateMeasureLabel
        '
        Me.FrictionRateMeasureLabel.AutoSize = True
        Me.FrictionRateMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FrictionRateMeasureLabel.Location = New System.Drawing.Point(220, 55)
        Me.FrictionRateMeasureLabel.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.FrictionRateMeasureLabel.Name = "FrictionRateMeasureLabel"
        Me.FrictionRateMeasureLabel.Size = New System.Drawing.Size(126, 20)
        Me.FrictionRateMeasureLabel.TabIndex = 10
        Me.FrictionRateMeasureLabel.TabStop = False
        '
        'ESPMeasureInputTextBox
        '
        Me.ESPMeasureInputTextBox.AdditionalText = Nothing
        Me.ESPMeasureInputTextBox.AllowEmpty = True
        Me.ESPMeasureInputTextBox.Location = New System.Drawing.Point(218, 81)
        Me.ESPMeasureInputTextBox.Name = "ESPMeasureInputTextBox"
        Me.ESPMeasureInputTextBox.ShowButton = False
        Me.ESPMeasureInputTextBox.ShowUnits = True
        Me.ESPMeasureInputTextBox.Size = New System.Drawing.Size(128, 20)
        Me.ESPMeasureInputTextBox.TabIndex = 20
        Me.ESPMeasureInputTextBox.Template = Nothing
        Me.ESPMeasureInputTextBox.TextBoxWidth = 75
        Me.ESPMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.ESPMeasureInputTextBox.WatermarkEnabled = True
        Me.ESPMeasureInputTextBox.WatermarkFont = Nothing
        Me.ESPMeasureInputTextBox.WaterMarkText = ""
        '
        'AirHandlerComponentProperties1
        '
        Me.AirHandlerComponentProperties1.AutoSize = True
        Me.AirHandlerComponentProperties1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.AirHandlerComponentProperties1, 2)
        Me.AirHandlerComponentProperties1.Location = New System.Drawing.Point(0, 107)
        Me.AirHandlerComponentProperties1.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.AirHandlerComponentProperties1.Name = "AirHandlerComponentProperties1"
        Me.AirHandlerComponentProperties1.Size = New System.Drawing.Size(484, 337)
        Me.AirHandlerComponentProperties1.TabIndex = 30
        '
        'BelderioHelpProvider1
        '
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'AirHandlerPropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "AirHandlerPropertiesControl"
        Me.Size = New System.Drawing.Size(554, 558)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents BelderioHelpProvider1 As UI.BelderioHelpProvider
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ExternalStaticPressureLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ESPMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents BlowerCapacityMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents ASPMeasureLabel As UI.MeasureLabel
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TELMeasureLabel As UI.MeasureLabel
    Friend WithEvents FrictionRateMeasureLabel As UI.MeasureLabel
    Friend WithEvents AirHandlerComponentProperties1 As AirHandlerComponentProperties
    Friend WithEvents ErrorProvider1 As ErrorProvider
End Class
