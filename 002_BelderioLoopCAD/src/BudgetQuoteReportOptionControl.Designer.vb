<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BudgetQuoteReportOptionControl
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
        Me.EditQuoteSettingBtn = New System.Windows.Forms.Button()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.SuspendLayout()
        '
        'EditQuoteSettingBtn
        '
        Me.EditQuoteSettingBtn.AutoSize = True
        Me.EditQuoteSettingBtn.Location = New System.Drawing.Point(3, 3)
        Me.EditQuoteSettingBtn.Name = "EditQuoteSettingBtn"
        Me.EditQuoteSettingBtn.Size = New System.Drawing.Size(131, 23)
        Me.EditQuoteSettingBtn.TabIndex = 1
        Me.EditQuoteSettingBtn.Text = "Edit Quote Settings"
        Me.EditQuoteSettingBtn.UseVisualStyleBackColor = True
        '
        'BudgetQuoteReportOptionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.EditQuoteSettingBtn)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "PrintingExporting/Quotation_Reports.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "BudgetQuoteReportsSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(147, 30)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents EditQuoteSettingBtn As System.Windows.Forms.Button
End Class
