<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuoteReportOptionControl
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
        Me.EditQuoteSettingBtn = New System.Windows.Forms.Button()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.ItemPricingCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TotalPricingCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.NoPricingCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SubTotalOnlyCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkboxShowMultiplier = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'EditQuoteSettingBtn
        '
        Me.EditQuoteSettingBtn.AutoSize = True
        Me.EditQuoteSettingBtn.Location = New System.Drawing.Point(3, 177)
        Me.EditQuoteSettingBtn.Name = "EditQuoteSettingBtn"
        Me.EditQuoteSettingBtn.Size = New System.Drawing.Size(131, 23)
        Me.EditQuoteSettingBtn.TabIndex = 1
        Me.EditQuoteSettingBtn.Text = "Edit Quote Settings"
        Me.EditQuoteSettingBtn.UseVisualStyleBackColor = True
        '
        'ItemPricingCheckBox
        '
        '
        '
        '
        Me.ItemPricingCheckBox.BackgroundStyle.Class = ""
        Me.ItemPricingCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemPricingCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.ItemPricingCheckBox.Location = New System.Drawing.Point(6, 20)
        Me.ItemPricingCheckBox.Name = "ItemPricingCheckBox"
        Me.ItemPricingCheckBox.Size = New System.Drawing.Size(126, 21)
        Me.ItemPricingCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ItemPricingCheckBox.TabIndex = 2
        Me.ItemPricingCheckBox.Text = "Show Item Pricing"
        '
        'TotalPricingCheckBox
        '
        '
        '
        '
        Me.TotalPricingCheckBox.BackgroundStyle.Class = ""
        Me.TotalPricingCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalPricingCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.TotalPricingCheckBox.Location = New System.Drawing.Point(6, 41)
        Me.TotalPricingCheckBox.Name = "TotalPricingCheckBox"
        Me.TotalPricingCheckBox.Size = New System.Drawing.Size(126, 21)
        Me.TotalPricingCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.TotalPricingCheckBox.TabIndex = 2
        Me.TotalPricingCheckBox.Text = "Total Price Only"
        '
        'NoPricingCheckBox
        '
        '
        '
        '
        Me.NoPricingCheckBox.BackgroundStyle.Class = ""
        Me.NoPricingCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NoPricingCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.NoPricingCheckBox.Location = New System.Drawing.Point(6, 83)
        Me.NoPricingCheckBox.Name = "NoPricingCheckBox"
        Me.NoPricingCheckBox.Size = New System.Drawing.Size(126, 21)
        Me.NoPricingCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.NoPricingCheckBox.TabIndex = 2
        Me.NoPricingCheckBox.Text = "No Pricing"
        '
        'SubTotalOnlyCheckBox
        '
        '
        '
        '
        Me.SubTotalOnlyCheckBox.BackgroundStyle.Class = ""
        Me.SubTotalOnlyCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SubTotalOnlyCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.SubTotalOnlyCheckBox.Location = New System.Drawing.Point(6, 62)
        Me.SubTotalOnlyCheckBox.Name = "SubTotalOnlyCheckBox"
        Me.SubTotalOnlyCheckBox.Size = New System.Drawing.Size(126, 21)
        Me.SubTotalOnlyCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SubTotalOnlyCheckBox.TabIndex = 3
        Me.SubTotalOnlyCheckBox.Text = "Sub Totals Only"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SubTotalOnlyCheckBox)
        Me.GroupBox1.Controls.Add(Me.ItemPricingCheckBox)
        Me.GroupBox1.Controls.Add(Me.NoPricingCheckBox)
        Me.GroupBox1.Controls.Add(Me.TotalPricingCheckBox)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(138, 114)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Price Display Options"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkboxShowMultiplier)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(138, 51)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Show/Hide Columns"
        '
        'chkboxShowMultiplier
        '
        '
        '
        '
        Me.chkboxShowMultiplier.BackgroundStyle.Class = ""
        Me.chkboxShowMultiplier.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkboxShowMultiplier.Location = New System.Drawing.Point(6, 21)
        Me.chkboxShowMultiplier.Name = "chkboxShowMultiplier"
        Me.chkboxShowMultiplier.Size = New System.Drawing.Size(126, 23)
        Me.chkboxShowMultiplier.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.chkboxShowMultiplier.TabIndex = 0
        Me.chkboxShowMultiplier.Text = "Show Price Multiplier"
        '
        'QuoteReportsSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.EditQuoteSettingBtn)
        Me.Controls.Add(Me.GroupBox1)
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "PrintingExporting/Quotation_Reports.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "QuoteReportsSettingsControl"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(147, 208)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents EditQuoteSettingBtn As System.Windows.Forms.Button
    Friend WithEvents ItemPricingCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TotalPricingCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents NoPricingCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents SubTotalOnlyCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents chkboxShowMultiplier As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
