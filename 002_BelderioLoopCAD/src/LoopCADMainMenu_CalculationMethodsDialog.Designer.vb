<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoopCADMainMenu_CalculationMethodsDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.LoopCADMainMenu_CalculationMethods1 = New Belderio.LoopCAD.LoopCADMainMenu_CalculationMethods()
        Me.SuspendLayout()
        '
        'LoopCADMainMenu_CalculationMethods1
        '
        Me.LoopCADMainMenu_CalculationMethods1.AutoSize = True
        Me.LoopCADMainMenu_CalculationMethods1.BackColor = System.Drawing.Color.White
        Me.LoopCADMainMenu_CalculationMethods1.Location = New System.Drawing.Point(3, 3)
        Me.LoopCADMainMenu_CalculationMethods1.Name = "LoopCADMainMenu_CalculationMethods1"
        Me.LoopCADMainMenu_CalculationMethods1.Size = New System.Drawing.Size(426, 404)
        Me.LoopCADMainMenu_CalculationMethods1.TabIndex = 0
        '
        'LoopCADMainMenu_CalculationMethodsDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(430, 404)
        Me.Controls.Add(Me.LoopCADMainMenu_CalculationMethods1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoopCADMainMenu_CalculationMethodsDialog"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calculation Methods"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LoopCADMainMenu_CalculationMethods1 As LoopCADMainMenu_CalculationMethods
End Class
