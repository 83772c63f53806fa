<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlumbingHydronicSourceControl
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
        Me.HeightAboveFloorMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.HeightAboveFloorLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TotalFlowMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.MaxHeadLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.TotalFlowLabelX = New DevComponents.DotNetBar.LabelX()
        Me.MaxHeadLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'HeightAboveFloorMeasureInputTextBox
        '
        Me.HeightAboveFloorMeasureInputTextBox.AdditionalText = Nothing
        Me.HeightAboveFloorMeasureInputTextBox.AllowEmpty = True
        Me.HeightAboveFloorMeasureInputTextBox.Location = New System.Drawing.Point(139, 16)
        Me.HeightAboveFloorMeasureInputTextBox.Name = "HeightAboveFloorMeasureInputTextBox"
        Me.HeightAboveFloorMeasureInputTextBox.ShowButton = False
        Me.HeightAboveFloorMeasureInputTextBox.ShowUnits = True
        Me.HeightAboveFloorMeasureInputTextBox.Size = New System.Drawing.Size(148, 20)
        Me.HeightAboveFloorMeasureInputTextBox.TabIndex = 9
        Me.HeightAboveFloorMeasureInputTextBox.Template = Nothing
        Me.HeightAboveFloorMeasureInputTextBox.TextBoxWidth = 105
        Me.HeightAboveFloorMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeightAboveFloorMeasureInputTextBox.WatermarkEnabled = True
        Me.HeightAboveFloorMeasureInputTextBox.WatermarkFont = Nothing
        Me.HeightAboveFloorMeasureInputTextBox.WaterMarkText = ""
        '
        'HeightAboveFloorLabelX
        '
        Me.HeightAboveFloorLabelX.BackgroundStyle.Class = ""
        Me.HeightAboveFloorLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeightAboveFloorLabelX.Location = New System.Drawing.Point(17, 16)
        Me.HeightAboveFloorLabelX.Name = "HeightAboveFloorLabelX"
        Me.HeightAboveFloorLabelX.Size = New System.Drawing.Size(105, 23)
        Me.HeightAboveFloorLabelX.TabIndex = 10
        Me.HeightAboveFloorLabelX.Text = "Height Above Floor:"
        '
        'TotalFlowMeasureLabel
        '
        Me.TotalFlowMeasureLabel.AutoSize = True
        Me.TotalFlowMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalFlowMeasureLabel.Location = New System.Drawing.Point(139, 48)
        Me.TotalFlowMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TotalFlowMeasureLabel.Name = "TotalFlowMeasureLabel"
        Me.TotalFlowMeasureLabel.Size = New System.Drawing.Size(148, 23)
        Me.TotalFlowMeasureLabel.TabIndex = 11
        '
        'MaxHeadLossMeasureLabel
        '
        Me.MaxHeadLossMeasureLabel.AutoSize = True
        Me.MaxHeadLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MaxHeadLossMeasureLabel.Location = New System.Drawing.Point(139, 83)
        Me.MaxHeadLossMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.MaxHeadLossMeasureLabel.Name = "MaxHeadLossMeasureLabel"
        Me.MaxHeadLossMeasureLabel.Size = New System.Drawing.Size(148, 23)
        Me.MaxHeadLossMeasureLabel.TabIndex = 11
        '
        'TotalFlowLabelX
        '
        Me.TotalFlowLabelX.BackgroundStyle.Class = ""
        Me.TotalFlowLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalFlowLabelX.Location = New System.Drawing.Point(17, 48)
        Me.TotalFlowLabelX.Name = "TotalFlowLabelX"
        Me.TotalFlowLabelX.Size = New System.Drawing.Size(105, 23)
        Me.TotalFlowLabelX.TabIndex = 10
        Me.TotalFlowLabelX.Text = "Total Flow Rate:"
        '
        'MaxHeadLossLabelX
        '
        Me.MaxHeadLossLabelX.BackgroundStyle.Class = ""
        Me.MaxHeadLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MaxHeadLossLabelX.Location = New System.Drawing.Point(17, 83)
        Me.MaxHeadLossLabelX.Name = "MaxHeadLossLabelX"
        Me.MaxHeadLossLabelX.Size = New System.Drawing.Size(105, 23)
        Me.MaxHeadLossLabelX.TabIndex = 10
        Me.MaxHeadLossLabelX.Text = "Max. Head Loss:"
        '
        'PlumbingHydronicSourceControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MaxHeadLossMeasureLabel)
        Me.Controls.Add(Me.TotalFlowMeasureLabel)
        Me.Controls.Add(Me.TotalFlowLabelX)
        Me.Controls.Add(Me.MaxHeadLossLabelX)
        Me.Controls.Add(Me.HeightAboveFloorLabelX)
        Me.Controls.Add(Me.HeightAboveFloorMeasureInputTextBox)
        Me.Name = "PlumbingHydronicSourceControl"
        Me.Size = New System.Drawing.Size(520, 140)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeightAboveFloorMeasureInputTextBox As UI.MeasureInputTextBox
    Friend WithEvents HeightAboveFloorLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalFlowMeasureLabel As UI.MeasureLabel
    Friend WithEvents MaxHeadLossMeasureLabel As UI.MeasureLabel
    Friend WithEvents TotalFlowLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents MaxHeadLossLabelX As DevComponents.DotNetBar.LabelX

End Class
