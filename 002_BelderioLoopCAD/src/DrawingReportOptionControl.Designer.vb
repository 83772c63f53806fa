<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrawingReportOptionControl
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
        Me.PrinterCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.PaperSizeCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ScaleCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ShowLegendCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.PageMarginsButton = New System.Windows.Forms.Button()
        Me.ColorCheckbox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LineThicknessCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LayersButton = New System.Windows.Forms.Button()
        Me.LogoCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.NorthIndicatorCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.SuspendLayout()
        '
        'PrinterCombo
        '
        Me.PrinterCombo.DisplayMember = "Text"
        Me.PrinterCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.PrinterCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrinterCombo.FormattingEnabled = True
        Me.PrinterCombo.ItemHeight = 14
        Me.PrinterCombo.Location = New System.Drawing.Point(4, 20)
        Me.PrinterCombo.Name = "PrinterCombo"
        Me.PrinterCombo.Size = New System.Drawing.Size(141, 20)
        Me.PrinterCombo.TabIndex = 0
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(4, 0)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(38, 15)
        Me.LabelX1.TabIndex = 3
        Me.LabelX1.Text = "Printer:"
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(4, 44)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(59, 15)
        Me.LabelX2.TabIndex = 3
        Me.LabelX2.Text = "Paper Size:"
        '
        'PaperSizeCombo
        '
        Me.PaperSizeCombo.DisplayMember = "Text"
        Me.PaperSizeCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.PaperSizeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PaperSizeCombo.FormattingEnabled = True
        Me.PaperSizeCombo.ItemHeight = 14
        Me.PaperSizeCombo.Location = New System.Drawing.Point(4, 64)
        Me.PaperSizeCombo.Name = "PaperSizeCombo"
        Me.PaperSizeCombo.Size = New System.Drawing.Size(141, 20)
        Me.PaperSizeCombo.TabIndex = 0
        '
        'LabelX3
        '
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(4, 88)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(33, 15)
        Me.LabelX3.TabIndex = 3
        Me.LabelX3.Text = "Scale:"
        '
        'ScaleCombo
        '
        Me.ScaleCombo.DisplayMember = "Text"
        Me.ScaleCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ScaleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScaleCombo.FormattingEnabled = True
        Me.ScaleCombo.ItemHeight = 14
        Me.ScaleCombo.Location = New System.Drawing.Point(4, 108)
        Me.ScaleCombo.Name = "ScaleCombo"
        Me.ScaleCombo.Size = New System.Drawing.Size(141, 20)
        Me.ScaleCombo.TabIndex = 0
        '
        'ShowLegendCheckBox
        '
        '
        '
        '
        Me.ShowLegendCheckBox.BackgroundStyle.Class = ""
        Me.ShowLegendCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ShowLegendCheckBox.Location = New System.Drawing.Point(4, 173)
        Me.ShowLegendCheckBox.Name = "ShowLegendCheckBox"
        Me.ShowLegendCheckBox.Size = New System.Drawing.Size(95, 23)
        Me.ShowLegendCheckBox.TabIndex = 4
        Me.ShowLegendCheckBox.Text = "Show Legend"
        '
        'PageMarginsButton
        '
        Me.PageMarginsButton.Location = New System.Drawing.Point(4, 264)
        Me.PageMarginsButton.Name = "PageMarginsButton"
        Me.PageMarginsButton.Size = New System.Drawing.Size(95, 23)
        Me.PageMarginsButton.TabIndex = 5
        Me.PageMarginsButton.Text = "Page Margins"
        Me.PageMarginsButton.UseVisualStyleBackColor = True
        '
        'ColorCheckbox
        '
        '
        '
        '
        Me.ColorCheckbox.BackgroundStyle.Class = ""
        Me.ColorCheckbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ColorCheckbox.Location = New System.Drawing.Point(4, 193)
        Me.ColorCheckbox.Name = "ColorCheckbox"
        Me.ColorCheckbox.Size = New System.Drawing.Size(95, 23)
        Me.ColorCheckbox.TabIndex = 4
        Me.ColorCheckbox.Text = "Print Colors"
        '
        'LabelX4
        '
        Me.LabelX4.AutoSize = True
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(6, 241)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(79, 15)
        Me.LabelX4.TabIndex = 7
        Me.LabelX4.Text = "Line Thickness:"
        '
        'LineThicknessCombo
        '
        Me.LineThicknessCombo.DisplayMember = "Text"
        Me.LineThicknessCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LineThicknessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LineThicknessCombo.FormattingEnabled = True
        Me.LineThicknessCombo.ItemHeight = 14
        Me.LineThicknessCombo.Location = New System.Drawing.Point(94, 239)
        Me.LineThicknessCombo.Name = "LineThicknessCombo"
        Me.LineThicknessCombo.Size = New System.Drawing.Size(51, 20)
        Me.LineThicknessCombo.TabIndex = 8
        '
        'LayersButton
        '
        Me.LayersButton.Location = New System.Drawing.Point(4, 290)
        Me.LayersButton.Name = "LayersButton"
        Me.LayersButton.Size = New System.Drawing.Size(95, 23)
        Me.LayersButton.TabIndex = 9
        Me.LayersButton.Text = "Layers"
        Me.LayersButton.UseVisualStyleBackColor = True
        '
        'LogoCheckBox
        '
        '
        '
        '
        Me.LogoCheckBox.BackgroundStyle.Class = ""
        Me.LogoCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LogoCheckBox.Location = New System.Drawing.Point(4, 213)
        Me.LogoCheckBox.Name = "LogoCheckBox"
        Me.LogoCheckBox.Size = New System.Drawing.Size(95, 23)
        Me.LogoCheckBox.TabIndex = 4
        Me.LogoCheckBox.Text = "Show Logo"
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(4, 132)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(122, 15)
        Me.LabelX5.TabIndex = 10
        Me.LabelX5.Text = "North Indicator Location:"
        '
        'NorthIndicatorCombo
        '
        Me.NorthIndicatorCombo.DisplayMember = "Text"
        Me.NorthIndicatorCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.NorthIndicatorCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NorthIndicatorCombo.FormattingEnabled = True
        Me.NorthIndicatorCombo.ItemHeight = 14
        Me.NorthIndicatorCombo.Location = New System.Drawing.Point(4, 152)
        Me.NorthIndicatorCombo.Name = "NorthIndicatorCombo"
        Me.NorthIndicatorCombo.Size = New System.Drawing.Size(141, 20)
        Me.NorthIndicatorCombo.TabIndex = 11
        '
        'DrawingReportOptionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.NorthIndicatorCombo)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.LayersButton)
        Me.Controls.Add(Me.LineThicknessCombo)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.PageMarginsButton)
        Me.Controls.Add(Me.LogoCheckBox)
        Me.Controls.Add(Me.ColorCheckbox)
        Me.Controls.Add(Me.ShowLegendCheckBox)
        Me.Controls.Add(Me.ScaleCombo)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.PaperSizeCombo)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.PrinterCombo)
        Me.Controls.Add(Me.LabelX1)
        Me.Name = "DrawingReportOptionControl"
        Me.Size = New System.Drawing.Size(155, 316)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrinterCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PaperSizeCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ScaleCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ShowLegendCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PageMarginsButton As Button
    Friend WithEvents ColorCheckbox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LineThicknessCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LayersButton As Button
    Friend WithEvents LogoCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents NorthIndicatorCombo As DevComponents.DotNetBar.Controls.ComboBoxEx

End Class
