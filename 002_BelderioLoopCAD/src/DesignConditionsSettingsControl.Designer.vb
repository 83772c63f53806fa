<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DesignConditionsSettingsControl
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
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DesignConditionsPage = New Belderio.LoopCAD.PropertyControls.DesignConditionsControl()
        Me.SuspendLayout()
        '
        'DesignConditionsPage
        '
        Me.DesignConditionsPage.AutoSize = True
        Me.DesignConditionsPage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DesignConditionsPage.Location = New System.Drawing.Point(4, 4)
        Me.DesignConditionsPage.Name = "DesignConditionsPage"
        Me.DesignConditionsPage.Size = New System.Drawing.Size(612, 381)
        Me.DesignConditionsPage.TabIndex = 0
        '
        'DesignConditionsSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.DesignConditionsPage)
        Me.Name = "DesignConditionsSettingsControl"
        Me.Size = New System.Drawing.Size(1165, 476)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents DesignConditionsPage As LoopCAD.PropertyControls.DesignConditionsControl
End Class
