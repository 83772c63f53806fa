<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConstructionSettingsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            DirectCast(_constructionTab, System.Windows.Forms.Control)?.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.SuspendLayout()
        '
        'InfiltrationSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Heatloss/Infiltration_and_Ventilation.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "InfiltrationSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider

End Class
