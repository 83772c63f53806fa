<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjQuoteSettingDialog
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
        Me.TermsLabel = New System.Windows.Forms.Label()
        Me.TermsTextBox = New System.Windows.Forms.TextBox()
        Me.ValidForLabel = New System.Windows.Forms.Label()
        Me.ValidForTextBox = New System.Windows.Forms.TextBox()
        Me.DeliveryLabel = New System.Windows.Forms.Label()
        Me.DeliveryTextBox = New System.Windows.Forms.TextBox()
        Me.FOBLabel = New System.Windows.Forms.Label()
        Me.FOBTextBox = New System.Windows.Forms.TextBox()
        Me.TaxesLabel = New System.Windows.Forms.Label()
        Me.TaxesTextBox = New System.Windows.Forms.TextBox()
        Me.CommentsLabel = New System.Windows.Forms.Label()
        Me.CommentsTextBox = New System.Windows.Forms.TextBox()
        Me.OEMCommentsLabel = New System.Windows.Forms.Label()
        Me.OEMCommentsTextBox = New System.Windows.Forms.TextBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CancelButton1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TermsLabel
        '
        Me.TermsLabel.Location = New System.Drawing.Point(12, 15)
        Me.TermsLabel.Name = "TermsLabel"
        Me.TermsLabel.Size = New System.Drawing.Size(95, 17)
        Me.TermsLabel.TabIndex = 0
        Me.TermsLabel.Text = "Terms:"
        Me.TermsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TermsTextBox
        '
        Me.TermsTextBox.Location = New System.Drawing.Point(113, 12)
        Me.TermsTextBox.Multiline = True
        Me.TermsTextBox.Name = "TermsTextBox"
        Me.TermsTextBox.Size = New System.Drawing.Size(360, 60)
        Me.TermsTextBox.TabIndex = 1
        Me.TermsTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'ValidForLabel
        '
        Me.ValidForLabel.Location = New System.Drawing.Point(12, 83)
        Me.ValidForLabel.Name = "ValidForLabel"
        Me.ValidForLabel.Size = New System.Drawing.Size(95, 17)
        Me.ValidForLabel.TabIndex = 2
        Me.ValidForLabel.Text = "Valid For:"
        Me.ValidForLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ValidForTextBox
        '
        Me.ValidForTextBox.Location = New System.Drawing.Point(113, 80)
        Me.ValidForTextBox.Multiline = False
        Me.ValidForTextBox.Name = "ValidForTextBox"
        Me.ValidForTextBox.Size = New System.Drawing.Size(360, 20)
        Me.ValidForTextBox.TabIndex = 3
        '
        'DeliveryLabel
        '
        Me.DeliveryLabel.Location = New System.Drawing.Point(12, 111)
        Me.DeliveryLabel.Name = "DeliveryLabel"
        Me.DeliveryLabel.Size = New System.Drawing.Size(95, 17)
        Me.DeliveryLabel.TabIndex = 4
        Me.DeliveryLabel.Text = "Delivery:"
        Me.DeliveryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DeliveryTextBox
        '
        Me.DeliveryTextBox.Location = New System.Drawing.Point(113, 108)
        Me.DeliveryTextBox.Multiline = False
        Me.DeliveryTextBox.Name = "DeliveryTextBox"
        Me.DeliveryTextBox.Size = New System.Drawing.Size(360, 20)
        Me.DeliveryTextBox.TabIndex = 5
        '
        'FOBLabel
        '
        Me.FOBLabel.Location = New System.Drawing.Point(12, 139)
        Me.FOBLabel.Name = "FOBLabel"
        Me.FOBLabel.Size = New System.Drawing.Size(95, 17)
        Me.FOBLabel.TabIndex = 6
        Me.FOBLabel.Text = "F.O.B:"
        Me.FOBLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FOBTextBox
        '
        Me.FOBTextBox.Location = New System.Drawing.Point(113, 136)
        Me.FOBTextBox.Multiline = False
        Me.FOBTextBox.Name = "FOBTextBox"
        Me.FOBTextBox.Size = New System.Drawing.Size(360, 20)
        Me.FOBTextBox.TabIndex = 7
        '
        'TaxesLabel
        '
        Me.TaxesLabel.Location = New System.Drawing.Point(12, 167)
        Me.TaxesLabel.Name = "TaxesLabel"
        Me.TaxesLabel.Size = New System.Drawing.Size(95, 17)
        Me.TaxesLabel.TabIndex = 8
        Me.TaxesLabel.Text = "Taxes:"
        Me.TaxesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TaxesTextBox
        '
        Me.TaxesTextBox.Location = New System.Drawing.Point(113, 164)
        Me.TaxesTextBox.Multiline = False
        Me.TaxesTextBox.Name = "TaxesTextBox"
        Me.TaxesTextBox.Size = New System.Drawing.Size(360, 20)
        Me.TaxesTextBox.TabIndex = 9
        '
        'CommentsLabel
        '
        Me.CommentsLabel.Location = New System.Drawing.Point(12, 195)
        Me.CommentsLabel.Name = "CommentsLabel"
        Me.CommentsLabel.Size = New System.Drawing.Size(95, 17)
        Me.CommentsLabel.TabIndex = 10
        Me.CommentsLabel.Text = "Comments:"
        Me.CommentsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CommentsTextBox
        '
        Me.CommentsTextBox.Location = New System.Drawing.Point(113, 192)
        Me.CommentsTextBox.Multiline = True
        Me.CommentsTextBox.Name = "CommentsTextBox"
        Me.CommentsTextBox.Size = New System.Drawing.Size(360, 60)
        Me.CommentsTextBox.TabIndex = 11
        Me.CommentsTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'OEMCommentsLabel
        '
        Me.OEMCommentsLabel.Location = New System.Drawing.Point(12, 263)
        Me.OEMCommentsLabel.Name = "OEMCommentsLabel"
        Me.OEMCommentsLabel.Size = New System.Drawing.Size(95, 17)
        Me.OEMCommentsLabel.TabIndex = 12
        Me.OEMCommentsLabel.Text = "Other Comments:"
        Me.OEMCommentsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OEMCommentsTextBox
        '
        Me.OEMCommentsTextBox.Location = New System.Drawing.Point(113, 260)
        Me.OEMCommentsTextBox.Multiline = True
        Me.OEMCommentsTextBox.Name = "OEMCommentsTextBox"
        Me.OEMCommentsTextBox.Size = New System.Drawing.Size(360, 60)
        Me.OEMCommentsTextBox.TabIndex = 13
        Me.OEMCommentsTextBox.ReadOnly = True
        Me.OEMCommentsTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(317, 334)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 20
        Me.OKButton.Text = "OK"
        '
        'CancelButton1
        '
        Me.CancelButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton1.Location = New System.Drawing.Point(398, 334)
        Me.CancelButton1.Name = "CancelButton1"
        Me.CancelButton1.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton1.TabIndex = 21
        Me.CancelButton1.Text = "Cancel"
        '
        'ProjQuoteSettingDialog
        '
        Me.AcceptButton = Me.OKButton
        Me.CancelButton = Me.CancelButton1
        Me.ClientSize = New System.Drawing.Size(485, 369)
        Me.Controls.Add(Me.TermsLabel)
        Me.Controls.Add(Me.TermsTextBox)
        Me.Controls.Add(Me.ValidForLabel)
        Me.Controls.Add(Me.ValidForTextBox)
        Me.Controls.Add(Me.DeliveryLabel)
        Me.Controls.Add(Me.DeliveryTextBox)
        Me.Controls.Add(Me.FOBLabel)
        Me.Controls.Add(Me.FOBTextBox)
        Me.Controls.Add(Me.TaxesLabel)
        Me.Controls.Add(Me.TaxesTextBox)
        Me.Controls.Add(Me.CommentsLabel)
        Me.Controls.Add(Me.CommentsTextBox)
        Me.Controls.Add(Me.OEMCommentsLabel)
        Me.Controls.Add(Me.OEMCommentsTextBox)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelButton1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProjQuoteSettingDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quote Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TermsLabel As System.Windows.Forms.Label
    Friend WithEvents TermsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ValidForLabel As System.Windows.Forms.Label
    Friend WithEvents ValidForTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeliveryLabel As System.Windows.Forms.Label
    Friend WithEvents DeliveryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FOBLabel As System.Windows.Forms.Label
    Friend WithEvents FOBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TaxesLabel As System.Windows.Forms.Label
    Friend WithEvents TaxesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommentsLabel As System.Windows.Forms.Label
    Friend WithEvents CommentsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OEMCommentsLabel As System.Windows.Forms.Label
    Friend WithEvents OEMCommentsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton1 As System.Windows.Forms.Button
End Class
