<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditionSelectionDebugForm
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
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.ModeComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.EditionComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelX1
        '
        Me.LabelX1.Location = New System.Drawing.Point(31, 24)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(75, 23)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Mode:"
        '
        'LabelX2
        '
        Me.LabelX2.Location = New System.Drawing.Point(31, 69)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(75, 23)
        Me.LabelX2.TabIndex = 1
        Me.LabelX2.Text = "Edition:"
        '
        'ModeComboBox
        '
        Me.ModeComboBox.DisplayMember = "Text"
        Me.ModeComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ModeComboBox.FormattingEnabled = True
        Me.ModeComboBox.ItemHeight = 14
        Me.ModeComboBox.Location = New System.Drawing.Point(102, 25)
        Me.ModeComboBox.Name = "ModeComboBox"
        Me.ModeComboBox.Size = New System.Drawing.Size(188, 20)
        Me.ModeComboBox.TabIndex = 2
        '
        'EditionComboBox
        '
        Me.EditionComboBox.DisplayMember = "Text"
        Me.EditionComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.EditionComboBox.FormattingEnabled = True
        Me.EditionComboBox.ItemHeight = 14
        Me.EditionComboBox.Location = New System.Drawing.Point(102, 69)
        Me.EditionComboBox.Name = "EditionComboBox"
        Me.EditionComboBox.Size = New System.Drawing.Size(188, 20)
        Me.EditionComboBox.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(215, 117)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Ok"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'EditionSelectionDebugForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 156)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.EditionComboBox)
        Me.Controls.Add(Me.ModeComboBox)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "EditionSelectionDebugForm"
        Me.Text = "Select Edition:"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ModeComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents EditionComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
