<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnitOptionsControl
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
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.FlowUnitsCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.DefaultUnitsCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.UnitsNoteLabelX = New DevComponents.DotNetBar.LabelX()
        Me.BlowerCapacityComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.ApplyUnitsToProject = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        'LabelX1
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(16, 42)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(150, 20)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "SI Mode Flow Rate:"
        'FlowUnitsCombo
        Me.FlowUnitsCombo.DisplayMember = "Text"
        Me.FlowUnitsCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.FlowUnitsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FlowUnitsCombo.FormattingEnabled = True
        Me.FlowUnitsCombo.ItemHeight = 14
        Me.FlowUnitsCombo.Location = New System.Drawing.Point(182, 42)
        Me.FlowUnitsCombo.Name = "FlowUnitsCombo"
        Me.FlowUnitsCombo.Size = New System.Drawing.Size(121, 20)
        Me.FlowUnitsCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.FlowUnitsCombo.TabIndex = 1
        'DefaultUnitsCombo
        Me.DefaultUnitsCombo.DisplayMember = "Text"
        Me.DefaultUnitsCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DefaultUnitsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DefaultUnitsCombo.FormattingEnabled = True
        Me.DefaultUnitsCombo.ItemHeight = 14
        Me.DefaultUnitsCombo.Location = New System.Drawing.Point(182, 16)
        Me.DefaultUnitsCombo.Name = "DefaultUnitsCombo"
        Me.DefaultUnitsCombo.Size = New System.Drawing.Size(121, 20)
        Me.DefaultUnitsCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.DefaultUnitsCombo.TabIndex = 1
        'LabelX2
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(16, 16)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(150, 20)
        Me.LabelX2.TabIndex = 0
        Me.LabelX2.Text = "Default Units:"
        'UnitsNoteLabelX
        Me.UnitsNoteLabelX.BackgroundStyle.Class = ""
        Me.UnitsNoteLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnitsNoteLabelX.Location = New System.Drawing.Point(314, 16)
        Me.UnitsNoteLabelX.Name = "UnitsNoteLabelX"
        Me.UnitsNoteLabelX.Size = New System.Drawing.Size(150, 20)
        Me.UnitsNoteLabelX.TabIndex = 0
        Me.UnitsNoteLabelX.Text = "(Default for new projects)"
        'BlowerCapacityComboBoxEx
        Me.BlowerCapacityComboBoxEx.DisplayMember = "Text"
        Me.BlowerCapacityComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.BlowerCapacityComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BlowerCapacityComboBoxEx.FormattingEnabled = True
        Me.BlowerCapacityComboBoxEx.ItemHeight = 14
        Me.BlowerCapacityComboBoxEx.Location = New System.Drawing.Point(182, 68)
        Me.BlowerCapacityComboBoxEx.Name = "BlowerCapacityComboBoxEx"
        Me.BlowerCapacityComboBoxEx.Size = New System.Drawing.Size(121, 20)
        Me.BlowerCapacityComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BlowerCapacityComboBoxEx.TabIndex = 3
        'LabelX4
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(16, 68)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(164, 20)
        Me.LabelX4.TabIndex = 2
        Me.LabelX4.Text = "SI Mode Air Flow:"
        'ApplyUnitsToProject
        Me.ApplyUnitsToProject.AutoSize = True
        Me.ApplyUnitsToProject.Location = New System.Drawing.Point(323, 19)
        Me.ApplyUnitsToProject.Name = "ApplyUnitsToProject"
        Me.ApplyUnitsToProject.Size = New System.Drawing.Size(116, 13)
        Me.ApplyUnitsToProject.TabIndex = 4
        Me.ApplyUnitsToProject.TabStop = True
        Me.ApplyUnitsToProject.Text = "Apply to current project"
        'UnitOptionsControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ApplyUnitsToProject)
        Me.Controls.Add(Me.BlowerCapacityComboBoxEx)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.DefaultUnitsCombo)
        Me.Controls.Add(Me.FlowUnitsCombo)
        Me.Controls.Add(Me.UnitsNoteLabelX)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "UnitOptionsControl"
        Me.Size = New System.Drawing.Size(582, 207)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FlowUnitsCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents DefaultUnitsCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents UnitsNoteLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents BlowerCapacityComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ApplyUnitsToProject As System.Windows.Forms.LinkLabel

End Class
