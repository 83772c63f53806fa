<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupplyReturnSettingsControl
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
        Me.SupplyReturnPipePrefControl = New Belderio.LoopCAD.SupplyReturnPipingPreferencesControl()
        Me.SuspendLayout()
        '
        'SupplyReturnPipePrefControl
        '
        Me.SupplyReturnPipePrefControl.AutoSize = True
        Me.SupplyReturnPipePrefControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SupplyReturnPipePrefControl.Location = New System.Drawing.Point(0, 0)
        Me.SupplyReturnPipePrefControl.Name = "SupplyReturnPipePrefControl"
        Me.SupplyReturnPipePrefControl.Size = New System.Drawing.Size(681, 135)
        Me.SupplyReturnPipePrefControl.TabIndex = 0
        '
        'SupplyReturnSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.SupplyReturnPipePrefControl)
        Me.Name = "SupplyReturnSettingsControl"
        Me.Size = New System.Drawing.Size(684, 138)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SupplyReturnPipePrefControl As SupplyReturnPipingPreferencesControl
End Class
