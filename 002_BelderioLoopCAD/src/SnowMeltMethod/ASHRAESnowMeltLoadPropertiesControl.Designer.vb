Namespace SnowMeltMethod
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ASHRAESnowMeltLoadPropertiesControl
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
        Me.LabelSnowFreeRatio = New DevComponents.DotNetBar.LabelX()
        Me.LabelConfidence = New DevComponents.DotNetBar.LabelX()
        Me.LabelCharacteristicLength = New DevComponents.DotNetBar.LabelX()
        Me.LabelUnitLoad = New DevComponents.DotNetBar.LabelX()
        Me.LabelWindSpeed = New DevComponents.DotNetBar.LabelX()
        Me.MeasureLabelUnitLoad = New Belderio.UI.MeasureLabel()
        Me.ComboBoxSnowFreeRatio = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxConfidence = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.MeasureInputCharacteristicLength = New Belderio.UI.MeasureInputTextBox()
        Me.DoubleWindSpeedMultiplier = New DevComponents.Editors.DoubleInput()
        CType(Me.DoubleWindSpeedMultiplier, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelSnowFreeRatio
        '
        Me.LabelSnowFreeRatio.BackgroundStyle.Class = ""
        Me.LabelSnowFreeRatio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSnowFreeRatio.Location = New System.Drawing.Point(17, 20)
        Me.LabelSnowFreeRatio.Name = "LabelSnowFreeRatio"
        Me.LabelSnowFreeRatio.Size = New System.Drawing.Size(99, 15)
        Me.LabelSnowFreeRatio.TabIndex = 63
        Me.LabelSnowFreeRatio.Text = "Snow Free Ratio:"
        Me.LabelSnowFreeRatio.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelConfidence
        '
        Me.LabelConfidence.BackgroundStyle.Class = ""
        Me.LabelConfidence.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelConfidence.Location = New System.Drawing.Point(17, 41)
        Me.LabelConfidence.Name = "LabelConfidence"
        Me.LabelConfidence.Size = New System.Drawing.Size(99, 15)
        Me.LabelConfidence.TabIndex = 64
        Me.LabelConfidence.Text = "Confidence:"
        Me.LabelConfidence.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelCharacteristicLength
        '
        Me.LabelCharacteristicLength.BackgroundStyle.Class = ""
        Me.LabelCharacteristicLength.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelCharacteristicLength.Location = New System.Drawing.Point(17, 83)
        Me.LabelCharacteristicLength.Name = "LabelCharacteristicLength"
        Me.LabelCharacteristicLength.Size = New System.Drawing.Size(99, 15)
        Me.LabelCharacteristicLength.TabIndex = 65
        Me.LabelCharacteristicLength.Text = "Characteristic Length:"
        Me.LabelCharacteristicLength.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelUnitLoad
        '
        Me.LabelUnitLoad.BackgroundStyle.Class = ""
        Me.LabelUnitLoad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelUnitLoad.Location = New System.Drawing.Point(17, 106)
        Me.LabelUnitLoad.Name = "LabelUnitLoad"
        Me.LabelUnitLoad.Size = New System.Drawing.Size(99, 15)
        Me.LabelUnitLoad.TabIndex = 66
        Me.LabelUnitLoad.Text = "Unit Load:"
        Me.LabelUnitLoad.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelWindSpeed
        '
        Me.LabelWindSpeed.BackgroundStyle.Class = ""
        Me.LabelWindSpeed.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelWindSpeed.Location = New System.Drawing.Point(17, 62)
        Me.LabelWindSpeed.Name = "LabelWindSpeed"
        Me.LabelWindSpeed.Size = New System.Drawing.Size(99, 15)
        Me.LabelWindSpeed.TabIndex = 67
        Me.LabelWindSpeed.Text = "Wind Speed Multiplier:"
        Me.LabelWindSpeed.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'MeasureLabelUnitLoad
        '
        Me.MeasureLabelUnitLoad.AutoSize = True
        Me.MeasureLabelUnitLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelUnitLoad.Location = New System.Drawing.Point(139, 106)
        Me.MeasureLabelUnitLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabelUnitLoad.Name = "MeasureLabelUnitLoad"
        Me.MeasureLabelUnitLoad.Size = New System.Drawing.Size(200, 23)
        Me.MeasureLabelUnitLoad.TabIndex = 68
        '
        'ComboBoxSnowFreeRatio
        '
        Me.ComboBoxSnowFreeRatio.DisplayMember = "Text"
        Me.ComboBoxSnowFreeRatio.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxSnowFreeRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSnowFreeRatio.FormattingEnabled = True
        Me.ComboBoxSnowFreeRatio.ItemHeight = 14
        Me.ComboBoxSnowFreeRatio.Location = New System.Drawing.Point(139, 20)
        Me.ComboBoxSnowFreeRatio.Name = "ComboBoxSnowFreeRatio"
        Me.ComboBoxSnowFreeRatio.Size = New System.Drawing.Size(175, 20)
        Me.ComboBoxSnowFreeRatio.TabIndex = 73
        '
        'ComboBoxConfidence
        '
        Me.ComboBoxConfidence.DisplayMember = "Text"
        Me.ComboBoxConfidence.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxConfidence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxConfidence.FormattingEnabled = True
        Me.ComboBoxConfidence.ItemHeight = 14
        Me.ComboBoxConfidence.Location = New System.Drawing.Point(139, 41)
        Me.ComboBoxConfidence.Name = "ComboBoxConfidence"
        Me.ComboBoxConfidence.Size = New System.Drawing.Size(175, 20)
        Me.ComboBoxConfidence.TabIndex = 74
        '
        'MeasureInputCharacteristicLength
        '
        Me.MeasureInputCharacteristicLength.AdditionalText = Nothing
        Me.MeasureInputCharacteristicLength.AllowEmpty = False
        Me.MeasureInputCharacteristicLength.AutoSize = True
        Me.MeasureInputCharacteristicLength.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureInputCharacteristicLength.Location = New System.Drawing.Point(139, 90)
        Me.MeasureInputCharacteristicLength.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureInputCharacteristicLength.Name = "MeasureInputCharacteristicLength"
        Me.MeasureInputCharacteristicLength.ShowButton = False
        Me.MeasureInputCharacteristicLength.ShowUnits = True
        Me.MeasureInputCharacteristicLength.Size = New System.Drawing.Size(175, 20)
        Me.MeasureInputCharacteristicLength.TabIndex = 82
        Me.MeasureInputCharacteristicLength.Template = Nothing
        Me.MeasureInputCharacteristicLength.TextBoxWidth = 175
        Me.MeasureInputCharacteristicLength.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputCharacteristicLength.WatermarkEnabled = True
        Me.MeasureInputCharacteristicLength.WatermarkFont = Nothing
        Me.MeasureInputCharacteristicLength.WaterMarkText = ""
        '
        'DoubleWindSpeedMultiplier
        '
        Me.DoubleWindSpeedMultiplier.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.DoubleWindSpeedMultiplier.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DoubleWindSpeedMultiplier.Increment = 1.0R
        Me.DoubleWindSpeedMultiplier.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Left
        Me.DoubleWindSpeedMultiplier.Location = New System.Drawing.Point(139, 67)
        Me.DoubleWindSpeedMultiplier.Name = "DoubleWindSpeedMultiplier"
        Me.DoubleWindSpeedMultiplier.Size = New System.Drawing.Size(175, 20)
        Me.DoubleWindSpeedMultiplier.TabIndex = 81
        '
        'ASHRAESnowMeltLoadPropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.MeasureInputCharacteristicLength)
        Me.Controls.Add(Me.DoubleWindSpeedMultiplier)
        Me.Controls.Add(Me.ComboBoxConfidence)
        Me.Controls.Add(Me.ComboBoxSnowFreeRatio)
        Me.Controls.Add(Me.MeasureLabelUnitLoad)
        Me.Controls.Add(Me.LabelWindSpeed)
        Me.Controls.Add(Me.LabelUnitLoad)
        Me.Controls.Add(Me.LabelCharacteristicLength)
        Me.Controls.Add(Me.LabelConfidence)
        Me.Controls.Add(Me.LabelSnowFreeRatio)
        Me.Name = "ASHRAESnowMeltLoadPropertiesControl"
        Me.Size = New System.Drawing.Size(339, 129)
        CType(Me.DoubleWindSpeedMultiplier, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelSnowFreeRatio As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelConfidence As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelCharacteristicLength As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelUnitLoad As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelWindSpeed As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureLabelUnitLoad As UI.MeasureLabel

    Friend WithEvents ComboBoxSnowFreeRatio As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxConfidence As DevComponents.DotNetBar.Controls.ComboBoxEx

    Friend WithEvents MeasureInputCharacteristicLength As UI.MeasureInputTextBox
    Friend WithEvents DoubleWindSpeedMultiplier As DevComponents.Editors.DoubleInput
End Class
End Namespace
