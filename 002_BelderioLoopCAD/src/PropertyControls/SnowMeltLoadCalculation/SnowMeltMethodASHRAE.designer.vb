Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.UI

Namespace PropertyControls.SnowMeltLoadCalculation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SnowMeltMethodASHRAE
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
    Me.LabelUnitLoad = New DevComponents.DotNetBar.LabelX()
    Me.DoubleWindSpeedMultiplier = New DevComponents.Editors.DoubleInput()
    Me.LabelCharacteristicLength = New DevComponents.DotNetBar.LabelX()
    Me.LabelDesignLocation = New DevComponents.DotNetBar.LabelX()
    Me.TextBoxSnowMeltLocation = New DevComponents.DotNetBar.Controls.TextBoxX()
    Me.LabelSnowFreeRatio = New DevComponents.DotNetBar.LabelX()
    Me.LabelWindSpeedMultiplier = New DevComponents.DotNetBar.LabelX()
    Me.ComboBoxSnowFreeRatio = New DevComponents.DotNetBar.Controls.ComboBoxEx()
    Me.LabelConfidence = New DevComponents.DotNetBar.LabelX()
    Me.ComboBoxConfidence = New DevComponents.DotNetBar.Controls.ComboBoxEx()
    Me.LabelUnitLoadValue = New Belderio.UI.MeasureLabel()
    Me.MeasureInputCharacteristicLength = New Belderio.UI.MeasureInputTextBox()
    Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
    CType(Me.DoubleWindSpeedMultiplier, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LabelUnitLoad
    '
    Me.LabelUnitLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    '
    '
    '
    Me.LabelUnitLoad.BackgroundStyle.Class = ""
    Me.LabelUnitLoad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelUnitLoad.Location = New System.Drawing.Point(79, 133)
    Me.LabelUnitLoad.Name = "LabelUnitLoad"
    Me.LabelUnitLoad.Size = New System.Drawing.Size(70, 15)
    Me.LabelUnitLoad.TabIndex = 74
    Me.LabelUnitLoad.Text = "Unit Load:"
    Me.LabelUnitLoad.TextAlignment = System.Drawing.StringAlignment.Far
    '
    'DoubleWindSpeedMultiplier
    '
    '
    '
    '
    Me.DoubleWindSpeedMultiplier.BackgroundStyle.Class = "DateTimeInputBackground"
    Me.DoubleWindSpeedMultiplier.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.DoubleWindSpeedMultiplier.Increment = 1.0R
    Me.DoubleWindSpeedMultiplier.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Left
    Me.DoubleWindSpeedMultiplier.Location = New System.Drawing.Point(156, 81)
    Me.DoubleWindSpeedMultiplier.Name = "DoubleWindSpeedMultiplier"
    Me.DoubleWindSpeedMultiplier.Size = New System.Drawing.Size(175, 20)
    Me.DoubleWindSpeedMultiplier.TabIndex = 79
    '
    'LabelCharacteristicLength
    '
    Me.LabelCharacteristicLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    '
    '
    '
    Me.LabelCharacteristicLength.BackgroundStyle.Class = ""
    Me.LabelCharacteristicLength.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelCharacteristicLength.Location = New System.Drawing.Point(24, 109)
    Me.LabelCharacteristicLength.Name = "LabelCharacteristicLength"
    Me.LabelCharacteristicLength.Size = New System.Drawing.Size(126, 15)
    Me.LabelCharacteristicLength.TabIndex = 77
    Me.LabelCharacteristicLength.Text = "Characteristic Length:"
    Me.LabelCharacteristicLength.TextAlignment = System.Drawing.StringAlignment.Far
    '
    'LabelDesignLocation
    '
    Me.LabelDesignLocation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    '
    '
    '
    Me.LabelDesignLocation.BackgroundStyle.Class = ""
    Me.LabelDesignLocation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelDesignLocation.Location = New System.Drawing.Point(50, 3)
    Me.LabelDesignLocation.Name = "LabelDesignLocation"
    Me.LabelDesignLocation.Size = New System.Drawing.Size(101, 15)
    Me.LabelDesignLocation.TabIndex = 68
    Me.LabelDesignLocation.Text = "Design Location:"
    Me.LabelDesignLocation.TextAlignment = System.Drawing.StringAlignment.Far
    '
    'TextBoxSnowMeltLocation
    '
    Me.TextBoxSnowMeltLocation.BackColor = System.Drawing.SystemColors.Window
    '
    '
    '
    Me.TextBoxSnowMeltLocation.Border.Class = "TextBoxBorder"
    Me.TextBoxSnowMeltLocation.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.TextBoxSnowMeltLocation.ButtonCustom.Visible = True
    Me.TextBoxSnowMeltLocation.Location = New System.Drawing.Point(156, 2)
    Me.TextBoxSnowMeltLocation.Name = "TextBoxSnowMeltLocation"
    Me.TextBoxSnowMeltLocation.ReadOnly = True
    Me.TextBoxSnowMeltLocation.Size = New System.Drawing.Size(240, 20)
    Me.TextBoxSnowMeltLocation.TabIndex = 69
    Me.TextBoxSnowMeltLocation.WatermarkText = "Select Design Climate Data"
    '
    'LabelSnowFreeRatio
    '
    Me.LabelSnowFreeRatio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    '
    '
    '
    Me.LabelSnowFreeRatio.BackgroundStyle.Class = ""
    Me.LabelSnowFreeRatio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelSnowFreeRatio.Location = New System.Drawing.Point(41, 34)
    Me.LabelSnowFreeRatio.Name = "LabelSnowFreeRatio"
    Me.LabelSnowFreeRatio.Size = New System.Drawing.Size(104, 15)
    Me.LabelSnowFreeRatio.TabIndex = 71
    Me.LabelSnowFreeRatio.Text = "Snow Free Ratio:"
    Me.LabelSnowFreeRatio.TextAlignment = System.Drawing.StringAlignment.Far
    '
    'LabelWindSpeedMultiplier
    '
    Me.LabelWindSpeedMultiplier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    '
    '
    '
    Me.LabelWindSpeedMultiplier.BackgroundStyle.Class = ""
    Me.LabelWindSpeedMultiplier.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelWindSpeedMultiplier.Location = New System.Drawing.Point(15, 81)
    Me.LabelWindSpeedMultiplier.Name = "LabelWindSpeedMultiplier"
    Me.LabelWindSpeedMultiplier.Size = New System.Drawing.Size(130, 15)
    Me.LabelWindSpeedMultiplier.TabIndex = 76
    Me.LabelWindSpeedMultiplier.Text = "Wind Speed Multiplier:"
    Me.LabelWindSpeedMultiplier.TextAlignment = System.Drawing.StringAlignment.Far
    '
    'ComboBoxSnowFreeRatio
    '
    Me.ComboBoxSnowFreeRatio.DisplayMember = "Text"
    Me.ComboBoxSnowFreeRatio.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.ComboBoxSnowFreeRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBoxSnowFreeRatio.FormattingEnabled = True
    Me.ComboBoxSnowFreeRatio.ItemHeight = 14
    Me.ComboBoxSnowFreeRatio.Location = New System.Drawing.Point(156, 29)
    Me.ComboBoxSnowFreeRatio.Name = "ComboBoxSnowFreeRatio"
    Me.ComboBoxSnowFreeRatio.Size = New System.Drawing.Size(175, 20)
    Me.ComboBoxSnowFreeRatio.TabIndex = 72
    '
    'LabelConfidence
    '
    Me.LabelConfidence.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    '
    '
    '
    Me.LabelConfidence.BackgroundStyle.Class = ""
    Me.LabelConfidence.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelConfidence.Location = New System.Drawing.Point(72, 55)
    Me.LabelConfidence.Name = "LabelConfidence"
    Me.LabelConfidence.Size = New System.Drawing.Size(78, 15)
    Me.LabelConfidence.TabIndex = 70
    Me.LabelConfidence.Text = "Confidence:"
    Me.LabelConfidence.TextAlignment = System.Drawing.StringAlignment.Far
    '
    'ComboBoxConfidence
    '
    Me.ComboBoxConfidence.DisplayMember = "Text"
    Me.ComboBoxConfidence.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.ComboBoxConfidence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBoxConfidence.FormattingEnabled = True
    Me.ComboBoxConfidence.ItemHeight = 14
    Me.ComboBoxConfidence.Location = New System.Drawing.Point(156, 55)
    Me.ComboBoxConfidence.Name = "ComboBoxConfidence"
    Me.ComboBoxConfidence.Size = New System.Drawing.Size(175, 20)
    Me.ComboBoxConfidence.TabIndex = 73
    '
    'LabelUnitLoadValue
    '
    Me.LabelUnitLoadValue.AutoSize = True
    Me.LabelUnitLoadValue.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.LabelUnitLoadValue.Location = New System.Drawing.Point(160, 130)
    Me.LabelUnitLoadValue.Margin = New System.Windows.Forms.Padding(6, 0, 0, 0)
    Me.LabelUnitLoadValue.Name = "LabelUnitLoadValue"
    Me.LabelUnitLoadValue.Size = New System.Drawing.Size(132, 20)
    Me.LabelUnitLoadValue.TabIndex = 81
    '
    'MeasureInputCharacteristicLength
    '
    Me.MeasureInputCharacteristicLength.AdditionalText = Nothing
    Me.MeasureInputCharacteristicLength.AllowEmpty = False
    Me.MeasureInputCharacteristicLength.AutoSize = True
    Me.MeasureInputCharacteristicLength.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.MeasureInputCharacteristicLength.Location = New System.Drawing.Point(156, 104)
    Me.MeasureInputCharacteristicLength.Margin = New System.Windows.Forms.Padding(0)
    Me.MeasureInputCharacteristicLength.Name = "MeasureInputCharacteristicLength"
    Me.MeasureInputCharacteristicLength.ShowButton = False
    Me.MeasureInputCharacteristicLength.ShowUnits = True
    Me.MeasureInputCharacteristicLength.Size = New System.Drawing.Size(175, 20)
    Me.MeasureInputCharacteristicLength.TabIndex = 80
    Me.MeasureInputCharacteristicLength.Template = Nothing
    Me.MeasureInputCharacteristicLength.TextBoxWidth = 175
    Me.MeasureInputCharacteristicLength.WatermarkColor = System.Drawing.SystemColors.GrayText
    Me.MeasureInputCharacteristicLength.WatermarkEnabled = True
    Me.MeasureInputCharacteristicLength.WatermarkFont = Nothing
    Me.MeasureInputCharacteristicLength.WaterMarkText = ""
    '
    'SnowMeltMethodASHRAE
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = True
    Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.Controls.Add(Me.LabelUnitLoadValue)
    Me.Controls.Add(Me.LabelUnitLoad)
    Me.Controls.Add(Me.MeasureInputCharacteristicLength)
    Me.Controls.Add(Me.LabelDesignLocation)
    Me.Controls.Add(Me.TextBoxSnowMeltLocation)
    Me.Controls.Add(Me.LabelCharacteristicLength)
    Me.Controls.Add(Me.DoubleWindSpeedMultiplier)
    Me.Controls.Add(Me.LabelSnowFreeRatio)
    Me.Controls.Add(Me.ComboBoxSnowFreeRatio)
    Me.Controls.Add(Me.LabelWindSpeedMultiplier)
    Me.Controls.Add(Me.LabelConfidence)
    Me.Controls.Add(Me.ComboBoxConfidence)
    Me.Name = "SnowMeltMethodASHRAE"
    Me.Size = New System.Drawing.Size(543, 151)
    CType(Me.DoubleWindSpeedMultiplier, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents LabelUnitLoadValue As UI.MeasureLabel
  Friend WithEvents MeasureInputCharacteristicLength As UI.MeasureInputTextBox
  Friend WithEvents LabelUnitLoad As DevComponents.DotNetBar.LabelX
  Friend WithEvents DoubleWindSpeedMultiplier As DevComponents.Editors.DoubleInput
  Friend WithEvents LabelCharacteristicLength As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelDesignLocation As DevComponents.DotNetBar.LabelX
  Friend WithEvents TextBoxSnowMeltLocation As DevComponents.DotNetBar.Controls.TextBoxX
  Friend WithEvents LabelSnowFreeRatio As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelWindSpeedMultiplier As DevComponents.DotNetBar.LabelX
  Friend WithEvents ComboBoxSnowFreeRatio As DevComponents.DotNetBar.Controls.ComboBoxEx
  Friend WithEvents LabelConfidence As DevComponents.DotNetBar.LabelX
  Friend WithEvents ComboBoxConfidence As DevComponents.DotNetBar.Controls.ComboBoxEx
  Friend WithEvents BelderioHelpProvider1 As UI.BelderioHelpProvider
End Class
End Namespace
