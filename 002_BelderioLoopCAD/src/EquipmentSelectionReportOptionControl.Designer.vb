<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EquipmentSelectionReportOptionControl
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
        Me.btnEditEquipment = New System.Windows.Forms.Button
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider
        Me.SuspendLayout()
        '
        'btnEditEquipment
        '
        Me.btnEditEquipment.AutoSize = True
        Me.btnEditEquipment.Location = New System.Drawing.Point(3, 3)
        Me.btnEditEquipment.Name = "btnEditEquipment"
        Me.btnEditEquipment.Size = New System.Drawing.Size(154, 23)
        Me.btnEditEquipment.TabIndex = 1
        Me.btnEditEquipment.Text = "Equipment List"
        Me.btnEditEquipment.UseVisualStyleBackColor = True
        '
        'EquipmentSelectionReportOptionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnEditEquipment)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "PrintingExporting/Quotation_Reports.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "EquipmentSelectionReportOptionControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(168, 30)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents btnEditEquipment As System.Windows.Forms.Button

End Class
