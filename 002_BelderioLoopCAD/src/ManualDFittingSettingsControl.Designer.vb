<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManualDFittingSettingsControl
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
        Me.DefaultDuctFittingSelectionControl1 = New Belderio.LoopCAD.ManualD.Fittings.Defaults.DefaultDuctFittingSelectionControl()
        Me.SuspendLayout()
        '
        'DefaultDuctFittingSelectionControl1
        '
        Me.DefaultDuctFittingSelectionControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultDuctFittingSelectionControl1.BackColor = System.Drawing.Color.White
        Me.DefaultDuctFittingSelectionControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DefaultDuctFittingSelectionControl1.Location = New System.Drawing.Point(0, 0)
        Me.DefaultDuctFittingSelectionControl1.Name = "DefaultDuctFittingSelectionControl1"
        Me.DefaultDuctFittingSelectionControl1.Size = New System.Drawing.Size(629, 729)
        Me.DefaultDuctFittingSelectionControl1.TabIndex = 0
        '
        'ManualDFittingSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DefaultDuctFittingSelectionControl1)
        Me.Name = "ManualDFittingSettingsControl"
        Me.Size = New System.Drawing.Size(629, 729)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DefaultDuctFittingSelectionControl1 As Belderio.LoopCAD.ManualD.Fittings.Defaults.DefaultDuctFittingSelectionControl
End Class
