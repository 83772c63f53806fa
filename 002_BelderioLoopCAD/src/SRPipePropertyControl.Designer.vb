<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SRPipePropertyControl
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
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TubeTypeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LengthMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.FlowRateMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.VelocityMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.HeadLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.AdditionalLengthLabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.AdditionalLengthMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.SuspendLayout()
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(14, 50)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(106, 23)
        Me.LabelX2.TabIndex = 7
        Me.LabelX2.Text = "Length (one way):"
        '
        'TubeTypeComboBoxEx
        '
        Me.TubeTypeComboBoxEx.DisplayMember = "Text"
        Me.TubeTypeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.TubeTypeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TubeTypeComboBoxEx.FormattingEnabled = True
        Me.TubeTypeComboBoxEx.ItemHeight = 14
        Me.TubeTypeComboBoxEx.Location = New System.Drawing.Point(127, 15)
        Me.TubeTypeComboBoxEx.Name = "TubeTypeComboBoxEx"
        Me.TubeTypeComboBoxEx.Size = New System.Drawing.Size(322, 20)
        Me.TubeTypeComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.TubeTypeComboBoxEx.TabIndex = 6
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(14, 14)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(75, 23)
        Me.LabelX1.TabIndex = 5
        Me.LabelX1.Text = "Tube Type:"
        '
        'LengthMeasureLabel
        '
        Me.LengthMeasureLabel.AutoSize = True
        Me.LengthMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LengthMeasureLabel.Location = New System.Drawing.Point(127, 50)
        Me.LengthMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.LengthMeasureLabel.Name = "LengthMeasureLabel"
        Me.LengthMeasureLabel.Size = New System.Drawing.Size(129, 23)
        Me.LengthMeasureLabel.TabIndex = 8
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(14, 122)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(75, 23)
        Me.LabelX3.TabIndex = 7
        Me.LabelX3.Text = "Flow Rate:"
        '
        'FlowRateMeasureLabel
        '
        Me.FlowRateMeasureLabel.AutoSize = True
        Me.FlowRateMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowRateMeasureLabel.Location = New System.Drawing.Point(127, 122)
        Me.FlowRateMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowRateMeasureLabel.Name = "FlowRateMeasureLabel"
        Me.FlowRateMeasureLabel.Size = New System.Drawing.Size(129, 23)
        Me.FlowRateMeasureLabel.TabIndex = 8
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(14, 158)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(75, 23)
        Me.LabelX4.TabIndex = 9
        Me.LabelX4.Text = "Velocity:"
        '
        'VelocityMeasureLabel
        '
        Me.VelocityMeasureLabel.AutoSize = True
        Me.VelocityMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.VelocityMeasureLabel.Location = New System.Drawing.Point(126, 158)
        Me.VelocityMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.VelocityMeasureLabel.Name = "VelocityMeasureLabel"
        Me.VelocityMeasureLabel.Size = New System.Drawing.Size(129, 23)
        Me.VelocityMeasureLabel.TabIndex = 10
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(14, 194)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(75, 23)
        Me.LabelX5.TabIndex = 9
        Me.LabelX5.Text = "Head Loss:"
        '
        'HeadLossMeasureLabel
        '
        Me.HeadLossMeasureLabel.AutoSize = True
        Me.HeadLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeadLossMeasureLabel.Location = New System.Drawing.Point(126, 194)
        Me.HeadLossMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeadLossMeasureLabel.Name = "HeadLossMeasureLabel"
        Me.HeadLossMeasureLabel.Size = New System.Drawing.Size(129, 23)
        Me.HeadLossMeasureLabel.TabIndex = 10
        '
        'AdditionalLengthLabelX6
        '
        '
        '
        '
        Me.AdditionalLengthLabelX6.BackgroundStyle.Class = ""
        Me.AdditionalLengthLabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdditionalLengthLabelX6.Location = New System.Drawing.Point(14, 86)
        Me.AdditionalLengthLabelX6.Name = "AdditionalLengthLabelX6"
        Me.AdditionalLengthLabelX6.Size = New System.Drawing.Size(106, 23)
        Me.AdditionalLengthLabelX6.TabIndex = 11
        Me.AdditionalLengthLabelX6.Text = "Additional Length:"
        '
        'AdditionalLengthMeasureInputTextBox
        '
        Me.AdditionalLengthMeasureInputTextBox.AdditionalText = Nothing
        Me.AdditionalLengthMeasureInputTextBox.AllowEmpty = True
        Me.AdditionalLengthMeasureInputTextBox.Location = New System.Drawing.Point(126, 87)
        Me.AdditionalLengthMeasureInputTextBox.Name = "AdditionalLengthMeasureInputTextBox"
        Me.AdditionalLengthMeasureInputTextBox.ShowButton = False
        Me.AdditionalLengthMeasureInputTextBox.ShowUnits = True
        Me.AdditionalLengthMeasureInputTextBox.Size = New System.Drawing.Size(148, 20)
        Me.AdditionalLengthMeasureInputTextBox.TabIndex = 12
        Me.AdditionalLengthMeasureInputTextBox.Template = Nothing
        Me.AdditionalLengthMeasureInputTextBox.TextBoxWidth = 105
        Me.AdditionalLengthMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.AdditionalLengthMeasureInputTextBox.WatermarkEnabled = True
        Me.AdditionalLengthMeasureInputTextBox.WatermarkFont = Nothing
        Me.AdditionalLengthMeasureInputTextBox.WaterMarkText = ""
        '
        'SRPipePropertyControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AdditionalLengthMeasureInputTextBox)
        Me.Controls.Add(Me.AdditionalLengthLabelX6)
        Me.Controls.Add(Me.HeadLossMeasureLabel)
        Me.Controls.Add(Me.VelocityMeasureLabel)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.FlowRateMeasureLabel)
        Me.Controls.Add(Me.LengthMeasureLabel)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.TubeTypeComboBoxEx)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "SRPipePropertyControl"
        Me.Size = New System.Drawing.Size(524, 420)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LengthMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubeTypeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FlowRateMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents VelocityMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeadLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents AdditionalLengthLabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents AdditionalLengthMeasureInputTextBox As Belderio.UI.MeasureInputTextBox

End Class
