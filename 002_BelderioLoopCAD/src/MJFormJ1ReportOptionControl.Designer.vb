<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MJFormJ1ReportOptionControl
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
        Me.gbFormJ1 = New System.Windows.Forms.GroupBox()
        Me.rbEntire = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.rbRooms = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.gbFormJ1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbFormJ1
        '
        Me.gbFormJ1.Controls.Add(Me.rbEntire)
        Me.gbFormJ1.Controls.Add(Me.rbRooms)
        Me.gbFormJ1.Location = New System.Drawing.Point(3, 3)
        Me.gbFormJ1.Name = "gbFormJ1"
        Me.gbFormJ1.Size = New System.Drawing.Size(138, 77)
        Me.gbFormJ1.TabIndex = 6
        Me.gbFormJ1.TabStop = False
        Me.gbFormJ1.Text = "Form J1 Options"
        '
        'rbEntire
        '
        '
        '
        '
        Me.rbEntire.BackgroundStyle.Class = ""
        Me.rbEntire.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbEntire.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rbEntire.Location = New System.Drawing.Point(6, 20)
        Me.rbEntire.Name = "rbEntire"
        Me.rbEntire.Size = New System.Drawing.Size(126, 21)
        Me.rbEntire.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbEntire.TabIndex = 2
        Me.rbEntire.Text = "Entire Building"
        '
        'rbRooms
        '
        '
        '
        '
        Me.rbRooms.BackgroundStyle.Class = ""
        Me.rbRooms.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rbRooms.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.rbRooms.Location = New System.Drawing.Point(6, 41)
        Me.rbRooms.Name = "rbRooms"
        Me.rbRooms.Size = New System.Drawing.Size(126, 21)
        Me.rbRooms.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rbRooms.TabIndex = 2
        Me.rbRooms.Text = "Individual Rooms"
        '
        'MJFormJ1OptionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbFormJ1)
        Me.Name = "MJFormJ1OptionControl"
        Me.gbFormJ1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbFormJ1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbEntire As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents rbRooms As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
