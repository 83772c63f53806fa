<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReviewStep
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
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.lblSeason = New DevComponents.DotNetBar.LabelX()
        Me.cbSeason = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 31)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(722, 402)
        Me.WebBrowser1.TabIndex = 0
        '
        'lblSeason
        '
        '
        '
        '
        Me.lblSeason.BackgroundStyle.Class = ""
        Me.lblSeason.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSeason.Location = New System.Drawing.Point(4, 5)
        Me.lblSeason.Name = "lblSeason"
        Me.lblSeason.Size = New System.Drawing.Size(44, 20)
        Me.lblSeason.TabIndex = 5
        Me.lblSeason.Text = "Season"
        Me.lblSeason.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'cbSeason
        '
        Me.cbSeason.DisplayMember = "Text"
        Me.cbSeason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbSeason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSeason.FormattingEnabled = True
        Me.cbSeason.ItemHeight = 14
        Me.cbSeason.Location = New System.Drawing.Point(54, 5)
        Me.cbSeason.Name = "cbSeason"
        Me.cbSeason.Size = New System.Drawing.Size(143, 20)
        Me.cbSeason.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbSeason.TabIndex = 4
        '
        'ReviewStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblSeason)
        Me.Controls.Add(Me.cbSeason)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Name = "ReviewStep"
        Me.Size = New System.Drawing.Size(722, 433)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents lblSeason As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbSeason As DevComponents.DotNetBar.Controls.ComboBoxEx
End Class
