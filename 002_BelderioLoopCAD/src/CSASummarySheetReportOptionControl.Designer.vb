<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSASummarySheetReportOptionControl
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
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.EditReportSettingBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'EditReportSettingBtn
        '
        Me.EditReportSettingBtn.AutoSize = True
        Me.EditReportSettingBtn.Location = New System.Drawing.Point(3, 3)
        Me.EditReportSettingBtn.Name = "EditReportSettingBtn"
        Me.EditReportSettingBtn.Size = New System.Drawing.Size(131, 23)
        Me.EditReportSettingBtn.TabIndex = 2
        Me.EditReportSettingBtn.Text = "Edit Report Info"
        Me.EditReportSettingBtn.UseVisualStyleBackColor = True
        '
        'CSASummarySheetReportSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.EditReportSettingBtn)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "PrintingExporting/Quotation_Reports.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "CSASummarySheetReportSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(140, 33)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents EditReportSettingBtn As Button
End Class
