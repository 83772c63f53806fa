Namespace NewProject
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewProjectDialog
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
        Me.WizardNewProject = New DevComponents.DotNetBar.Wizard()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.SuspendLayout()
        '
        'WizardNewProject
        '
        Me.WizardNewProject.AutoSize = True
        Me.WizardNewProject.BackColor = System.Drawing.SystemColors.Control
        Me.WizardNewProject.CancelButtonTabIndex = 3
        Me.WizardNewProject.CancelButtonText = "Cancel"
        Me.WizardNewProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.WizardNewProject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardNewProject.FinishButtonTabIndex = 5
        Me.WizardNewProject.FooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.WizardNewProject.FooterStyle.BackColorGradientAngle = 90
        Me.WizardNewProject.FooterStyle.BorderBottomWidth = 1
        Me.WizardNewProject.FooterStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.WizardNewProject.FooterStyle.BorderLeftWidth = 1
        Me.WizardNewProject.FooterStyle.BorderRightWidth = 1
        Me.WizardNewProject.FooterStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.[Double]
        Me.WizardNewProject.FooterStyle.BorderTopColor = System.Drawing.SystemColors.Control
        Me.WizardNewProject.FooterStyle.BorderTopWidth = 1
        Me.WizardNewProject.FooterStyle.Class = ""
        Me.WizardNewProject.FooterStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardNewProject.FooterStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.WizardNewProject.FooterStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.WizardNewProject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WizardNewProject.FormAcceptButton = DevComponents.DotNetBar.eWizardFormAcceptButton.Finish
        Me.WizardNewProject.HeaderCaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizardNewProject.HeaderDescriptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizardNewProject.HeaderDescriptionIndent = 16
        Me.WizardNewProject.HeaderHeight = 70
        Me.WizardNewProject.HeaderImageSize = New System.Drawing.Size(60, 56)
        Me.WizardNewProject.HeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.WizardNewProject.HeaderStyle.BackColorGradientAngle = 90
        Me.WizardNewProject.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.[Double]
        Me.WizardNewProject.HeaderStyle.BorderBottomWidth = 1
        Me.WizardNewProject.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.WizardNewProject.HeaderStyle.BorderLeftWidth = 1
        Me.WizardNewProject.HeaderStyle.BorderRightWidth = 1
        Me.WizardNewProject.HeaderStyle.BorderTopWidth = 1
        Me.WizardNewProject.HeaderStyle.Class = ""
        Me.WizardNewProject.HeaderStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardNewProject.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.WizardNewProject.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.WizardNewProject.HelpButtonTabIndex = 4
        Me.WizardNewProject.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.WizardNewProject.Location = New System.Drawing.Point(0, 0)
        Me.WizardNewProject.Name = "WizardNewProject"
        Me.WizardNewProject.Size = New System.Drawing.Size(804, 566)
        Me.WizardNewProject.TabIndex = 0
        '
        'NewProjectDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(804, 566)
        Me.Controls.Add(Me.WizardNewProject)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "Projects/Creating_a_New_Project.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewProjectDialog"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Project Wizard"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WizardNewProject As DevComponents.DotNetBar.Wizard
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider

End Class
End Namespace
