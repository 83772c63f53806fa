<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJWorksheetsReportOptionControl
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
        Me.cbSeason = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.gbSeason = New System.Windows.Forms.GroupBox()
        Me.gbSeason.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbSeason
        '
        Me.cbSeason.DisplayMember = "Text"
        Me.cbSeason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbSeason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSeason.FormattingEnabled = True
        Me.cbSeason.ItemHeight = 14
        Me.cbSeason.Location = New System.Drawing.Point(6, 19)
        Me.cbSeason.Name = "cbSeason"
        Me.cbSeason.Size = New System.Drawing.Size(126, 20)
        Me.cbSeason.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbSeason.TabIndex = 0
        '
        'gbSeason
        '
        Me.gbSeason.Controls.Add(Me.cbSeason)
        Me.gbSeason.Location = New System.Drawing.Point(3, 3)
        Me.gbSeason.Name = "gbSeason"
        Me.gbSeason.Size = New System.Drawing.Size(138, 51)
        Me.gbSeason.TabIndex = 7
        Me.gbSeason.TabStop = False
        Me.gbSeason.Text = "Season"
        '
        'MJWorksheetsReportOptionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbSeason)
        Me.Name = "MJWorksheetsReportOptionControl"
        Me.gbSeason.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbSeason As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents gbSeason As System.Windows.Forms.GroupBox

End Class
