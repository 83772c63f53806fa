Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJWallPropertiesAndTabControl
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
        Me.WallPropertiesTabControl = New System.Windows.Forms.TabControl()
        Me.WallTab = New System.Windows.Forms.TabPage()
        Me.WallSettingsControl1 = New Belderio.LoopCAD.MJWallPropertiesControl()
        Me.WallPropertiesTabControl.SuspendLayout()
        Me.WallTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'WallPropertiesTabControl
        '
        Me.WallPropertiesTabControl.Controls.Add(Me.WallTab)
        Me.WallPropertiesTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WallPropertiesTabControl.Location = New System.Drawing.Point(0, 0)
        Me.WallPropertiesTabControl.Name = "WallPropertiesTabControl"
        Me.WallPropertiesTabControl.SelectedIndex = 0
        Me.WallPropertiesTabControl.Size = New System.Drawing.Size(693, 514)
        Me.WallPropertiesTabControl.TabIndex = 40
        '
        'WallTab
        '
        Me.WallTab.Controls.Add(Me.WallSettingsControl1)
        Me.WallTab.Location = New System.Drawing.Point(4, 22)
        Me.WallTab.Name = "WallTab"
        Me.WallTab.Padding = New System.Windows.Forms.Padding(3)
        Me.WallTab.Size = New System.Drawing.Size(685, 488)
        Me.WallTab.TabIndex = 0
        Me.WallTab.Text = "Wall"
        Me.WallTab.UseVisualStyleBackColor = True
        '
        'WallSettingsControl1
        '
        Me.WallSettingsControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WallSettingsControl1.AutoScroll = True
        Me.WallSettingsControl1.AutoSize = True
        Me.WallSettingsControl1.Location = New System.Drawing.Point(3, 17)
        Me.WallSettingsControl1.Name = "WallSettingsControl1"
        Me.WallSettingsControl1.Size = New System.Drawing.Size(679, 463)
        Me.WallSettingsControl1.TabIndex = 0
        '
        'MJWallPropertiesAndTabControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.Controls.Add(Me.WallPropertiesTabControl)
        Me.Name = "MJWallPropertiesAndTabControl"
        Me.Size = New System.Drawing.Size(693, 514)
        Me.WallPropertiesTabControl.ResumeLayout(False)
        Me.WallTab.ResumeLayout(False)
        Me.WallTab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WallPropertiesTabControl As System.Windows.Forms.TabControl
    Friend WithEvents WallTab As System.Windows.Forms.TabPage
    Friend WithEvents WallSettingsControl1 As Belderio.LoopCAD.MJWallPropertiesControl

End Class
End Namespace
