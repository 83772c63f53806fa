<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExcelExportOptionsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl behoert dispose te overschrijven als de component wordt afgedankt.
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

    'Vereist door de Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OPMERKING: De volgende procedure is vereist door de Windows Form Designer
    'Het kan worden gewijzigd met behulp van de Windows Form Designer.  
    'Gebruik niet de code-editor om deze te wijzigen.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ExcelExportOptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "ExcelExportOptionsControl"
        Me.Size = New System.Drawing.Size(377, 242)
        Me.ResumeLayout(False)

    End Sub

End Class
