<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJZoneSummaryControl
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
        Me.MicroChart1 = New DevComponents.DotNetBar.MicroChart()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'MicroChart1
        '
        Me.MicroChart1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.MicroChart1.BackgroundStyle.Class = ""
        Me.MicroChart1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MicroChart1.LineChartStyle.ControlLine1Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MicroChart1.LineChartStyle.ControlLine1EndValue = 100.0R
        Me.MicroChart1.LineChartStyle.ControlLine1StartValue = 1.0R
        Me.MicroChart1.LineChartStyle.ControlLine2Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.MicroChart1.LineChartStyle.ControlLine2EndValue = 1.0R
        Me.MicroChart1.LineChartStyle.ControlLine2StartValue = 50.0R
        Me.MicroChart1.LineChartStyle.DrawControlLine1 = True
        Me.MicroChart1.LineChartStyle.DrawControlLine2 = True
        Me.MicroChart1.LineChartStyle.DrawZeroLine = False
        Me.MicroChart1.LineChartStyle.HighPointColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MicroChart1.LineChartStyle.LineColor = System.Drawing.Color.RoyalBlue
        Me.MicroChart1.Location = New System.Drawing.Point(460, 3)
        Me.MicroChart1.Name = "MicroChart1"
        Me.MicroChart1.Size = New System.Drawing.Size(146, 86)
        Me.MicroChart1.Style = CType(8, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.MicroChart1.TabIndex = 2
        Me.MicroChart1.Text = "MicroChart1"
        Me.MicroChart1.TooltipValueFormatString = "###,###0"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(451, 441)
        Me.WebBrowser1.TabIndex = 3
        '
        'MJZoneSummaryControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.MicroChart1)
        Me.Name = "MJZoneSummaryControl"
        Me.Size = New System.Drawing.Size(609, 447)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MicroChart1 As DevComponents.DotNetBar.MicroChart
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser

End Class
