<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJDiagnosticsControl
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
		Me.WebBrowser = New System.Windows.Forms.WebBrowser()
		Me.cbSeason = New DevComponents.DotNetBar.Controls.ComboBoxEx()
		Me.lblSeason = New DevComponents.DotNetBar.LabelX()
		Me.SuspendLayout()
		'
		'WebBrowser
		'
		Me.WebBrowser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WebBrowser.Location = New System.Drawing.Point(3, 28)
		Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
		Me.WebBrowser.Name = "WebBrowser"
		Me.WebBrowser.ScriptErrorsSuppressed = True
		Me.WebBrowser.Size = New System.Drawing.Size(1044, 443)
		Me.WebBrowser.TabIndex = 1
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
		Me.cbSeason.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
		Me.cbSeason.TabIndex = 2
		'
		'lblSeason
		'
		'
		'
		'
		Me.lblSeason.BackgroundStyle.Class = ""
		Me.lblSeason.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
		Me.lblSeason.Location = New System.Drawing.Point(4, 5)
		Me.lblSeason.Name = "lblSeason"
		Me.lblSeason.Size = New System.Drawing.Size(44, 20)
		Me.lblSeason.TabIndex = 3
		Me.lblSeason.Text = "Season"
		Me.lblSeason.TextAlignment = System.Drawing.StringAlignment.Far
		'
		'MJDiagnosticsControl
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.lblSeason)
		Me.Controls.Add(Me.cbSeason)
		Me.Controls.Add(Me.WebBrowser)
		Me.Name = "MJDiagnosticsControl"
		Me.Size = New System.Drawing.Size(1050, 474)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
	Friend WithEvents cbSeason As DevComponents.DotNetBar.Controls.ComboBoxEx
	Friend WithEvents lblSeason As DevComponents.DotNetBar.LabelX

End Class
