#If CADAPP = "Belderio.HeatCAD" Then
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WaterTempSideBar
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
        Me.WaterTempTreeControl1 = New Belderio.LoopCAD.WaterTempTreeControl()
        Me.SuspendLayout
        '
        'WaterTempTreeControl1
        '
        Me.WaterTempTreeControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WaterTempTreeControl1.Location = New System.Drawing.Point(3, 3)
        Me.WaterTempTreeControl1.Name = "WaterTempTreeControl1"
        Me.WaterTempTreeControl1.Size = New System.Drawing.Size(289, 658)
        Me.WaterTempTreeControl1.TabIndex = 0
        Me.WaterTempTreeControl1.WaterTempPopupSide = DevComponents.DotNetBar.ePopupSide.Left
        '
        'WaterTempSideBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.WaterTempTreeControl1)
        Me.Name = "WaterTempSideBar"
        Me.Size = New System.Drawing.Size(295, 690)
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents WaterTempTreeControl1 As Belderio.LoopCAD.WaterTempTreeControl

End Class
#End If
