Imports Belderio.CAD.Application

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class LoopCADGeneralSettingsControl
    Inherits GeneralSettingsControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents DesignTasksPanel As Panel
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DrawTubingCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents HydronicDesignCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BelderioHelpProvider1 As UI.BelderioHelpProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DesignTasksPanel = New System.Windows.Forms.Panel()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.DrawTubingCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.HydronicDesignCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.DesignTasksPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DesignTasksPanel
        '
        Me.DesignTasksPanel.Controls.Add(Me.LabelX10)
        Me.DesignTasksPanel.Controls.Add(Me.DrawTubingCheckBox)
        Me.DesignTasksPanel.Controls.Add(Me.HydronicDesignCheckBox)
        Me.DesignTasksPanel.Location = New System.Drawing.Point(3, 297)
        Me.DesignTasksPanel.Name = "DesignTasksPanel"
        Me.DesignTasksPanel.Size = New System.Drawing.Size(663, 143)
        Me.DesignTasksPanel.TabIndex = 33
        '
        'LabelX10
        '
        Me.LabelX10.AutoSize = True
        '
        '
        '
        Me.LabelX10.BackgroundStyle.Class = ""
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX10.Location = New System.Drawing.Point(0, 7)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(103, 21)
        Me.LabelX10.TabIndex = 35
        Me.LabelX10.Text = "Design Tasks"
        '
        'DrawTubingCheckBox
        '
        '
        '
        '
        Me.DrawTubingCheckBox.BackgroundStyle.Class = ""
        Me.DrawTubingCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DrawTubingCheckBox.Checked = True
        Me.DrawTubingCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DrawTubingCheckBox.CheckValue = "Y"
        Me.DrawTubingCheckBox.Enabled = False
        Me.DrawTubingCheckBox.Location = New System.Drawing.Point(112, 67)
        Me.DrawTubingCheckBox.Name = "DrawTubingCheckBox"
        Me.DrawTubingCheckBox.Size = New System.Drawing.Size(294, 23)
        Me.DrawTubingCheckBox.TabIndex = 34
        Me.DrawTubingCheckBox.Text = "Draw Tubing Circuits (required for materials lists)"
        Me.DrawTubingCheckBox.Visible = False
        '
        'HydronicDesignCheckBox
        '
        '
        '
        '
        Me.HydronicDesignCheckBox.BackgroundStyle.Class = ""
        Me.HydronicDesignCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HydronicDesignCheckBox.Location = New System.Drawing.Point(112, 38)
        Me.HydronicDesignCheckBox.Name = "HydronicDesignCheckBox"
        Me.HydronicDesignCheckBox.Size = New System.Drawing.Size(442, 23)
        Me.HydronicDesignCheckBox.TabIndex = 33
        Me.HydronicDesignCheckBox.Text = "Heat Loss && Hydronic Calculations (flows, outputs, temperatures)"
        '
        'LoopCADGeneralSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.DesignTasksPanel)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Project_Settings_RH.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "LoopCADGeneralSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(826, 468)
        Me.Controls.SetChildIndex(Me.DesignTasksPanel, 0)
        Me.DesignTasksPanel.ResumeLayout(False)
        Me.DesignTasksPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
