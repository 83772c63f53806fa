Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickDesignRoomSettings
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SpacingLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SpacingMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LeaderLengthLabelX = New DevComponents.DotNetBar.LabelX()
        Me.LeaderLengthMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.NumCircuitsCaptionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.NumCircuitsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CircuitLengthLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CircuitLengthMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.SuspendLayout()
        '
        'SpacingLabelX
        '
        Me.SpacingLabelX.Location = New System.Drawing.Point(3, 5)
        Me.SpacingLabelX.Name = "SpacingLabelX"
        Me.SpacingLabelX.Size = New System.Drawing.Size(150, 20)
        Me.SpacingLabelX.Text = "Tube Spacing:"
        '
        'SpacingMeasureInputTextBox
        '
        Me.SpacingMeasureInputTextBox.Location = New System.Drawing.Point(160, 3)
        Me.SpacingMeasureInputTextBox.Name = "SpacingMeasureInputTextBox"
        Me.SpacingMeasureInputTextBox.Size = New System.Drawing.Size(160, 22)
        Me.SpacingMeasureInputTextBox.TabIndex = 0
        '
        'LeaderLengthLabelX
        '
        Me.LeaderLengthLabelX.Location = New System.Drawing.Point(3, 33)
        Me.LeaderLengthLabelX.Name = "LeaderLengthLabelX"
        Me.LeaderLengthLabelX.Size = New System.Drawing.Size(150, 20)
        Me.LeaderLengthLabelX.Text = "Leader Length:"
        '
        'LeaderLengthMeasureInputTextBox
        '
        Me.LeaderLengthMeasureInputTextBox.Location = New System.Drawing.Point(160, 31)
        Me.LeaderLengthMeasureInputTextBox.Name = "LeaderLengthMeasureInputTextBox"
        Me.LeaderLengthMeasureInputTextBox.Size = New System.Drawing.Size(160, 22)
        Me.LeaderLengthMeasureInputTextBox.TabIndex = 1
        '
        'NumCircuitsCaptionLabelX
        '
        Me.NumCircuitsCaptionLabelX.Location = New System.Drawing.Point(3, 61)
        Me.NumCircuitsCaptionLabelX.Name = "NumCircuitsCaptionLabelX"
        Me.NumCircuitsCaptionLabelX.Size = New System.Drawing.Size(150, 20)
        Me.NumCircuitsCaptionLabelX.Text = "Number of Circuits:"
        '
        'NumCircuitsLabelX
        '
        Me.NumCircuitsLabelX.Location = New System.Drawing.Point(160, 61)
        Me.NumCircuitsLabelX.Name = "NumCircuitsLabelX"
        Me.NumCircuitsLabelX.Size = New System.Drawing.Size(160, 20)
        '
        'CircuitLengthLabelX
        '
        Me.CircuitLengthLabelX.Location = New System.Drawing.Point(3, 89)
        Me.CircuitLengthLabelX.Name = "CircuitLengthLabelX"
        Me.CircuitLengthLabelX.Size = New System.Drawing.Size(150, 20)
        Me.CircuitLengthLabelX.Text = "Circuit Length:"
        '
        'CircuitLengthMeasureLabel
        '
        Me.CircuitLengthMeasureLabel.Location = New System.Drawing.Point(160, 89)
        Me.CircuitLengthMeasureLabel.Name = "CircuitLengthMeasureLabel"
        Me.CircuitLengthMeasureLabel.Size = New System.Drawing.Size(160, 20)
        '
        'QuickDesignRoomSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SpacingLabelX)
        Me.Controls.Add(Me.SpacingMeasureInputTextBox)
        Me.Controls.Add(Me.LeaderLengthLabelX)
        Me.Controls.Add(Me.LeaderLengthMeasureInputTextBox)
        Me.Controls.Add(Me.NumCircuitsCaptionLabelX)
        Me.Controls.Add(Me.NumCircuitsLabelX)
        Me.Controls.Add(Me.CircuitLengthLabelX)
        Me.Controls.Add(Me.CircuitLengthMeasureLabel)
        Me.Name = "QuickDesignRoomSettings"
        Me.Size = New System.Drawing.Size(658, 117)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SpacingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpacingMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LeaderLengthLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LeaderLengthMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents NumCircuitsCaptionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumCircuitsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitLengthLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CircuitLengthMeasureLabel As Belderio.UI.MeasureLabel

End Class
End Namespace
