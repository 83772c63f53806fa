<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MJLoadSummaryReportOptionControl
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
        Me.CheckBoxUValue = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxRValue = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SuspendLayout()
        '
        'CheckBoxUValue
        '
        '
        '
        '
        Me.CheckBoxUValue.BackgroundStyle.Class = ""
        Me.CheckBoxUValue.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxUValue.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxUValue.Location = New System.Drawing.Point(4, 4)
        Me.CheckBoxUValue.Name = "CheckBoxUValue"
        Me.CheckBoxUValue.Size = New System.Drawing.Size(100, 23)
        Me.CheckBoxUValue.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CheckBoxUValue.TabIndex = 0
        Me.CheckBoxUValue.Text = "Display U-Value"
        '
        'CheckBoxRValue
        '
        '
        '
        '
        Me.CheckBoxRValue.BackgroundStyle.Class = ""
        Me.CheckBoxRValue.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxRValue.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxRValue.Location = New System.Drawing.Point(4, 27)
        Me.CheckBoxRValue.Name = "CheckBoxRValue"
        Me.CheckBoxRValue.Size = New System.Drawing.Size(100, 23)
        Me.CheckBoxRValue.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CheckBoxRValue.TabIndex = 1
        Me.CheckBoxRValue.Text = "Display R-Value"
        '
        'MJLoadSummaryOptionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CheckBoxRValue)
        Me.Controls.Add(Me.CheckBoxUValue)
        Me.Name = "MJLoadSummaryOptionControl"
        Me.Size = New System.Drawing.Size(123, 95)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CheckBoxUValue As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxRValue As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
