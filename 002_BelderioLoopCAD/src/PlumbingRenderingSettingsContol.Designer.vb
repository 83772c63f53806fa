<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlumbingRenderingSettingsContol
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
        Me.ShowPipeSizeLabelsCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ShowTeeLabelsCheckboxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ShowFlowDirectionCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuspendLayout()
        '
        'ShowPipeSizeLabelsCheckBoxX
        '
        Me.ShowPipeSizeLabelsCheckBoxX.BackgroundStyle.Class = ""
        Me.ShowPipeSizeLabelsCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ShowPipeSizeLabelsCheckBoxX.Location = New System.Drawing.Point(4, 4)
        Me.ShowPipeSizeLabelsCheckBoxX.Name = "ShowPipeSizeLabelsCheckBoxX"
        Me.ShowPipeSizeLabelsCheckBoxX.Size = New System.Drawing.Size(207, 23)
        Me.ShowPipeSizeLabelsCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ShowPipeSizeLabelsCheckBoxX.TabIndex = 0
        Me.ShowPipeSizeLabelsCheckBoxX.Text = "Show Pipe Size Labels"
        '
        'ShowTeeLabelsCheckboxX
        '
        Me.ShowTeeLabelsCheckboxX.BackgroundStyle.Class = ""
        Me.ShowTeeLabelsCheckboxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ShowTeeLabelsCheckboxX.Location = New System.Drawing.Point(4, 33)
        Me.ShowTeeLabelsCheckboxX.Name = "ShowTeeLabelsCheckboxX"
        Me.ShowTeeLabelsCheckboxX.Size = New System.Drawing.Size(207, 23)
        Me.ShowTeeLabelsCheckboxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ShowTeeLabelsCheckboxX.TabIndex = 1
        Me.ShowTeeLabelsCheckboxX.Text = "Show Tee Labels"
        '
        'ShowFlowDirectionCheckBoxX
        '
        Me.ShowFlowDirectionCheckBoxX.BackgroundStyle.Class = ""
        Me.ShowFlowDirectionCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ShowFlowDirectionCheckBoxX.Location = New System.Drawing.Point(4, 62)
        Me.ShowFlowDirectionCheckBoxX.Name = "ShowFlowDirectionCheckBoxX"
        Me.ShowFlowDirectionCheckBoxX.Size = New System.Drawing.Size(207, 23)
        Me.ShowFlowDirectionCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ShowFlowDirectionCheckBoxX.TabIndex = 1
        Me.ShowFlowDirectionCheckBoxX.Text = "Show Flow Direction"
        '
        'PlumbingRenderingSettingsContol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ShowFlowDirectionCheckBoxX)
        Me.Controls.Add(Me.ShowTeeLabelsCheckboxX)
        Me.Controls.Add(Me.ShowPipeSizeLabelsCheckBoxX)
        Me.Name = "PlumbingRenderingSettingsContol"
        Me.Size = New System.Drawing.Size(263, 126)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ShowPipeSizeLabelsCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ShowTeeLabelsCheckboxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ShowFlowDirectionCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
