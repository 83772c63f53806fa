<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SRTubingDropDownControl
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
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TubeFamilyComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.TubeTypeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.AutoSizeCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(3, 6)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(66, 15)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Tube Family:"
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(3, 32)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(58, 15)
        Me.LabelX2.TabIndex = 1
        Me.LabelX2.Text = "Tube Type:"
        '
        'TubeFamilyComboBoxEx
        '
        Me.TubeFamilyComboBoxEx.DisplayMember = "Text"
        Me.TubeFamilyComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.TubeFamilyComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TubeFamilyComboBoxEx.FormattingEnabled = True
        Me.TubeFamilyComboBoxEx.ItemHeight = 14
        Me.TubeFamilyComboBoxEx.Location = New System.Drawing.Point(75, 3)
        Me.TubeFamilyComboBoxEx.Name = "TubeFamilyComboBoxEx"
        Me.TubeFamilyComboBoxEx.Size = New System.Drawing.Size(188, 20)
        Me.TubeFamilyComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.TubeFamilyComboBoxEx.TabIndex = 2
        '
        'TubeTypeComboBoxEx
        '
        Me.TubeTypeComboBoxEx.DisplayMember = "Text"
        Me.TubeTypeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.TubeTypeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TubeTypeComboBoxEx.FormattingEnabled = True
        Me.TubeTypeComboBoxEx.ItemHeight = 14
        Me.TubeTypeComboBoxEx.Location = New System.Drawing.Point(75, 29)
        Me.TubeTypeComboBoxEx.Name = "TubeTypeComboBoxEx"
        Me.TubeTypeComboBoxEx.Size = New System.Drawing.Size(188, 20)
        Me.TubeTypeComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.TubeTypeComboBoxEx.TabIndex = 3
        '
        'AutoSizeCheckBoxX
        '
        '
        '
        '
        Me.AutoSizeCheckBoxX.BackgroundStyle.Class = ""
        Me.AutoSizeCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AutoSizeCheckBoxX.Location = New System.Drawing.Point(269, 28)
        Me.AutoSizeCheckBoxX.Name = "AutoSizeCheckBoxX"
        Me.AutoSizeCheckBoxX.Size = New System.Drawing.Size(83, 23)
        Me.AutoSizeCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.AutoSizeCheckBoxX.TabIndex = 4
        Me.AutoSizeCheckBoxX.Text = "Auto Size*"
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(3, 55)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(348, 47)
        Me.LabelX3.TabIndex = 5
        Me.LabelX3.Text = "Auto sizing is based on flow velocity.  Review and Confirm that the rsulting hjead" & _
    " loss is acceptable."
        Me.LabelX3.WordWrap = True
        '
        'SRTubingDropDownControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.AutoSizeCheckBoxX)
        Me.Controls.Add(Me.TubeTypeComboBoxEx)
        Me.Controls.Add(Me.TubeFamilyComboBoxEx)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "SRTubingDropDownControl"
        Me.Size = New System.Drawing.Size(354, 105)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubeFamilyComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TubeTypeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents AutoSizeCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX

End Class
