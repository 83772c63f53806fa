Namespace ManualD.Fittings.Defaults
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class AirGrillDefaultControl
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

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.SupplyLayoutLabel = New System.Windows.Forms.Label()
            Me.SupplyLayoutComboBox = New System.Windows.Forms.ComboBox()
            Me.ReturnLayoutLabel = New System.Windows.Forms.Label()
            Me.ReturnLayoutComboBox = New System.Windows.Forms.ComboBox()
            Me.SuspendLayout()
            '
            'SupplyLayoutLabel
            '
            Me.SupplyLayoutLabel.AutoSize = True
            Me.SupplyLayoutLabel.Location = New System.Drawing.Point(3, 8)
            Me.SupplyLayoutLabel.Name = "SupplyLayoutLabel"
            Me.SupplyLayoutLabel.Text = "Supply grille layout:"
            '
            'SupplyLayoutComboBox
            '
            Me.SupplyLayoutComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.SupplyLayoutComboBox.Location = New System.Drawing.Point(140, 5)
            Me.SupplyLayoutComboBox.Name = "SupplyLayoutComboBox"
            Me.SupplyLayoutComboBox.Size = New System.Drawing.Size(180, 21)
            Me.SupplyLayoutComboBox.TabIndex = 0
            '
            'ReturnLayoutLabel
            '
            Me.ReturnLayoutLabel.AutoSize = True
            Me.ReturnLayoutLabel.Location = New System.Drawing.Point(3, 37)
            Me.ReturnLayoutLabel.Name = "ReturnLayoutLabel"
            Me.ReturnLayoutLabel.Text = "Return grille layout:"
            '
            'ReturnLayoutComboBox
            '
            Me.ReturnLayoutComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ReturnLayoutComboBox.Location = New System.Drawing.Point(140, 34)
            Me.ReturnLayoutComboBox.Name = "ReturnLayoutComboBox"
            Me.ReturnLayoutComboBox.Size = New System.Drawing.Size(180, 21)
            Me.ReturnLayoutComboBox.TabIndex = 1
            '
            'AirGrillDefaultControl
            '
            Me.Controls.Add(Me.SupplyLayoutLabel)
            Me.Controls.Add(Me.SupplyLayoutComboBox)
            Me.Controls.Add(Me.ReturnLayoutLabel)
            Me.Controls.Add(Me.ReturnLayoutComboBox)
            Me.Name = "AirGrillDefaultControl"
            Me.Size = New System.Drawing.Size(330, 62)
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

        Friend WithEvents SupplyLayoutLabel As System.Windows.Forms.Label
        Friend WithEvents SupplyLayoutComboBox As System.Windows.Forms.ComboBox
        Friend WithEvents ReturnLayoutLabel As System.Windows.Forms.Label
        Friend WithEvents ReturnLayoutComboBox As System.Windows.Forms.ComboBox
    End Class
End Namespace
