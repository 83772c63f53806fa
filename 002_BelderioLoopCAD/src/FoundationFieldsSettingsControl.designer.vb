<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FoundationFieldsSettingsControl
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
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CSALegacyFoundationSettingsControl = New Belderio.Heatloss.UI.CSALegacyFoundationSettingsControl()
        Me.CSABasementSettingsControl = New Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl()
        Me.CSASlabSettingsControl = New Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.CSALegacyFoundationSettingsControl)
        Me.FlowLayoutPanel1.Controls.Add(Me.CSABasementSettingsControl)
        Me.FlowLayoutPanel1.Controls.Add(Me.CSASlabSettingsControl)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(812, 571)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'CSALegacyFoundationSettingsControl
        '
        Me.CSALegacyFoundationSettingsControl.Location = New System.Drawing.Point(3, 3)
        Me.CSALegacyFoundationSettingsControl.Name = "CSALegacyFoundationSettingsControl"
        Me.CSALegacyFoundationSettingsControl.Size = New System.Drawing.Size(642, 219)
        Me.CSALegacyFoundationSettingsControl.TabIndex = 2
        '
        'CSABasementSettingsControl
        '
        Me.CSABasementSettingsControl.AutoSize = True
        Me.CSABasementSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CSABasementSettingsControl.Location = New System.Drawing.Point(3, 228)
        Me.CSABasementSettingsControl.Name = "CSABasementSettingsControl"
        Me.CSABasementSettingsControl.Size = New System.Drawing.Size(733, 127)
        Me.CSABasementSettingsControl.TabIndex = 0
        '
        'CSASlabSettingsControl
        '
        Me.CSASlabSettingsControl.AutoSize = True
        Me.CSASlabSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CSASlabSettingsControl.Location = New System.Drawing.Point(3, 361)
        Me.CSASlabSettingsControl.Name = "CSASlabSettingsControl"
        Me.CSASlabSettingsControl.Size = New System.Drawing.Size(733, 127)
        Me.CSASlabSettingsControl.TabIndex = 1
        '
        'FoundationFieldsSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "FoundationFieldsSettingsControl"
        Me.Size = New System.Drawing.Size(812, 571)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FlowLayoutPanel1 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents CSABasementSettingsControl As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl
    Friend WithEvents CSALegacyFoundationSettingsControl As Heatloss.UI.CSALegacyFoundationSettingsControl
    Friend WithEvents CSASlabSettingsControl As Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl
End Class
