<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommercialManualLoadInputControl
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
        Me.TableLayoutPanelCommercialManualInput = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelLoadInput = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBoxBackLossPercent = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.MeasureInputTextBoxHeatingUnitLoad = New Belderio.UI.MeasureInputTextBox()
        Me.CheckBoxUnitLoadInclude = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelBackLossPercent = New DevComponents.DotNetBar.LabelX()
        Me.LabelUnitLoad = New DevComponents.DotNetBar.LabelX()
        Me.LabelUnitLoadIncludes = New DevComponents.DotNetBar.LabelX()
        Me.LabelUnitLoadHeader = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelLoadSummary = New System.Windows.Forms.TableLayoutPanel()
        Me.MeasureLabelTotal = New Belderio.UI.MeasureLabel()
        Me.MeasureLabelBackLoss = New Belderio.UI.MeasureLabel()
        Me.LabelLoadSummary = New DevComponents.DotNetBar.LabelX()
        Me.LabelRadiantLoad = New DevComponents.DotNetBar.LabelX()
        Me.LabelBackLoss = New DevComponents.DotNetBar.LabelX()
        Me.LabelTotal = New DevComponents.DotNetBar.LabelX()
        Me.MeasureLabelRadiantLoad = New Belderio.UI.MeasureLabel()
        Me.TableLayoutPanelCommercialManualInput.SuspendLayout()
        Me.TableLayoutPanelLoadInput.SuspendLayout()
        Me.TableLayoutPanelLoadSummary.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanelCommercialManualInput
        '
        Me.TableLayoutPanelCommercialManualInput.AutoSize = True
        Me.TableLayoutPanelCommercialManualInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelCommercialManualInput.ColumnCount = 2
        Me.TableLayoutPanelCommercialManualInput.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelCommercialManualInput.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelCommercialManualInput.Controls.Add(Me.TableLayoutPanelLoadInput, 0, 1)
        Me.TableLayoutPanelCommercialManualInput.Controls.Add(Me.LabelUnitLoadHeader, 0, 0)
        Me.TableLayoutPanelCommercialManualInput.Controls.Add(Me.TableLayoutPanelLoadSummary, 1, 1)
        Me.TableLayoutPanelCommercialManualInput.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanelCommercialManualInput.Name = "TableLayoutPanelCommercialManualInput"
        Me.TableLayoutPanelCommercialManualInput.RowCount = 2
        Me.TableLayoutPanelCommercialManualInput.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCommercialManualInput.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCommercialManualInput.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCommercialManualInput.Size = New System.Drawing.Size(476, 94)
        Me.TableLayoutPanelCommercialManualInput.TabIndex = 0
        '
        'TableLayoutPanelLoadInput
        '
        Me.TableLayoutPanelLoadInput.AutoSize = True
        Me.TableLayoutPanelLoadInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelLoadInput.ColumnCount = 2
        Me.TableLayoutPanelLoadInput.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelLoadInput.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelLoadInput.Controls.Add(Me.ComboBoxBackLossPercent, 1, 2)
        Me.TableLayoutPanelLoadInput.Controls.Add(Me.MeasureInputTextBoxHeatingUnitLoad, 1, 0)
        Me.TableLayoutPanelLoadInput.Controls.Add(Me.CheckBoxUnitLoadInclude, 1, 1)
        Me.TableLayoutPanelLoadInput.Controls.Add(Me.LabelBackLossPercent, 0, 2)
        Me.TableLayoutPanelLoadInput.Controls.Add(Me.LabelUnitLoad, 0, 0)
        Me.TableLayoutPanelLoadInput.Controls.Add(Me.LabelUnitLoadIncludes, 0, 1)
        Me.TableLayoutPanelLoadInput.Location = New System.Drawing.Point(0, 21)
        Me.TableLayoutPanelLoadInput.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelLoadInput.Name = "TableLayoutPanelLoadInput"
        Me.TableLayoutPanelLoadInput.RowCount = 3
        Me.TableLayoutPanelLoadInput.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelLoadInput.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelLoadInput.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelLoadInput.Size = New System.Drawing.Size(310, 73)
        Me.TableLayoutPanelLoadInput.TabIndex = 1
        '
        'ComboBoxBackLossPercent
        '
        Me.ComboBoxBackLossPercent.DisplayMember = "Text"
        Me.ComboBoxBackLossPercent.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxBackLossPercent.FormattingEnabled = True
        Me.ComboBoxBackLossPercent.ItemHeight = 14
        Me.ComboBoxBackLossPercent.Location = New System.Drawing.Point(159, 50)
        Me.ComboBoxBackLossPercent.Name = "ComboBoxBackLossPercent"
        Me.ComboBoxBackLossPercent.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxBackLossPercent.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxBackLossPercent.TabIndex = 2
        '
        'MeasureInputTextBoxHeatingUnitLoad
        '
        Me.MeasureInputTextBoxHeatingUnitLoad.AdditionalText = Nothing
        Me.MeasureInputTextBoxHeatingUnitLoad.AllowEmpty = True
        Me.MeasureInputTextBoxHeatingUnitLoad.Location = New System.Drawing.Point(159, 3)
        Me.MeasureInputTextBoxHeatingUnitLoad.Name = "MeasureInputTextBoxHeatingUnitLoad"
        Me.MeasureInputTextBoxHeatingUnitLoad.ShowButton = False
        Me.MeasureInputTextBoxHeatingUnitLoad.ShowUnits = True
        Me.MeasureInputTextBoxHeatingUnitLoad.Size = New System.Drawing.Size(148, 20)
        Me.MeasureInputTextBoxHeatingUnitLoad.TabIndex = 0
        Me.MeasureInputTextBoxHeatingUnitLoad.Template = Nothing
        Me.MeasureInputTextBoxHeatingUnitLoad.TextBoxWidth = 105
        Me.MeasureInputTextBoxHeatingUnitLoad.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputTextBoxHeatingUnitLoad.WatermarkEnabled = True
        Me.MeasureInputTextBoxHeatingUnitLoad.WatermarkFont = Nothing
        Me.MeasureInputTextBoxHeatingUnitLoad.WaterMarkText = ""
        '
        'CheckBoxUnitLoadInclude
        '
        Me.CheckBoxUnitLoadInclude.BackgroundStyle.Class = ""
        Me.CheckBoxUnitLoadInclude.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxUnitLoadInclude.Location = New System.Drawing.Point(156, 29)
        Me.CheckBoxUnitLoadInclude.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.CheckBoxUnitLoadInclude.Name = "CheckBoxUnitLoadInclude"
        Me.CheckBoxUnitLoadInclude.Size = New System.Drawing.Size(36, 15)
        Me.CheckBoxUnitLoadInclude.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CheckBoxUnitLoadInclude.TabIndex = 1
        '
        'LabelBackLossPercent
        '
        Me.LabelBackLossPercent.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelBackLossPercent.AutoSize = True
        Me.LabelBackLossPercent.BackgroundStyle.Class = ""
        Me.LabelBackLossPercent.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelBackLossPercent.Location = New System.Drawing.Point(97, 52)
        Me.LabelBackLossPercent.Name = "LabelBackLossPercent"
        Me.LabelBackLossPercent.Size = New System.Drawing.Size(56, 15)
        Me.LabelBackLossPercent.TabIndex = 4
        Me.LabelBackLossPercent.Text = "Back Loss:"
        '
        'LabelUnitLoad
        '
        Me.LabelUnitLoad.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelUnitLoad.AutoSize = True
        Me.LabelUnitLoad.BackgroundStyle.Class = ""
        Me.LabelUnitLoad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelUnitLoad.Location = New System.Drawing.Point(60, 5)
        Me.LabelUnitLoad.Name = "LabelUnitLoad"
        Me.LabelUnitLoad.Size = New System.Drawing.Size(93, 15)
        Me.LabelUnitLoad.TabIndex = 2
        Me.LabelUnitLoad.Text = "Heating Unit Load:"
        '
        'LabelUnitLoadIncludes
        '
        Me.LabelUnitLoadIncludes.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelUnitLoadIncludes.AutoSize = True
        Me.LabelUnitLoadIncludes.BackgroundStyle.Class = ""
        Me.LabelUnitLoadIncludes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelUnitLoadIncludes.Location = New System.Drawing.Point(3, 29)
        Me.LabelUnitLoadIncludes.Name = "LabelUnitLoadIncludes"
        Me.LabelUnitLoadIncludes.Size = New System.Drawing.Size(150, 15)
        Me.LabelUnitLoadIncludes.TabIndex = 3
        Me.LabelUnitLoadIncludes.Text = "Unit Loads Include Back Loss:"
        '
        'LabelUnitLoadHeader
        '
        Me.LabelUnitLoadHeader.AutoSize = True
        Me.LabelUnitLoadHeader.BackgroundStyle.Class = ""
        Me.LabelUnitLoadHeader.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelUnitLoadHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUnitLoadHeader.Location = New System.Drawing.Point(3, 3)
        Me.LabelUnitLoadHeader.Name = "LabelUnitLoadHeader"
        Me.LabelUnitLoadHeader.Size = New System.Drawing.Size(42, 15)
        Me.LabelUnitLoadHeader.TabIndex = 1
        Me.LabelUnitLoadHeader.Text = "Heating"
        '
        'TableLayoutPanelLoadSummary
        '
        Me.TableLayoutPanelLoadSummary.AutoSize = True
        Me.TableLayoutPanelLoadSummary.ColumnCount = 2
        Me.TableLayoutPanelLoadSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelLoadSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelLoadSummary.Controls.Add(Me.MeasureLabelTotal, 1, 3)
        Me.TableLayoutPanelLoadSummary.Controls.Add(Me.MeasureLabelBackLoss, 1, 2)
        Me.TableLayoutPanelLoadSummary.Controls.Add(Me.LabelLoadSummary, 0, 0)
        Me.TableLayoutPanelLoadSummary.Controls.Add(Me.LabelRadiantLoad, 0, 1)
        Me.TableLayoutPanelLoadSummary.Controls.Add(Me.LabelBackLoss, 0, 2)
        Me.TableLayoutPanelLoadSummary.Controls.Add(Me.LabelTotal, 0, 3)
        Me.TableLayoutPanelLoadSummary.Controls.Add(Me.MeasureLabelRadiantLoad, 1, 1)
        Me.TableLayoutPanelLoadSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanelLoadSummary.Location = New System.Drawing.Point(313, 24)
        Me.TableLayoutPanelLoadSummary.Name = "TableLayoutPanelLoadSummary"
        Me.TableLayoutPanelLoadSummary.RowCount = 4
        Me.TableLayoutPanelCommercialManualInput.SetRowSpan(Me.TableLayoutPanelLoadSummary, 2)
        Me.TableLayoutPanelLoadSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelLoadSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelLoadSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelLoadSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelLoadSummary.Size = New System.Drawing.Size(160, 67)
        Me.TableLayoutPanelLoadSummary.TabIndex = 2
        '
        'MeasureLabelTotal
        '
        Me.MeasureLabelTotal.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MeasureLabelTotal.AutoSize = True
        Me.MeasureLabelTotal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelTotal.Location = New System.Drawing.Point(60, 51)
        Me.MeasureLabelTotal.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabelTotal.Name = "MeasureLabelTotal"
        Me.MeasureLabelTotal.Size = New System.Drawing.Size(100, 16)
        Me.MeasureLabelTotal.TabIndex = 6
        '
        'MeasureLabelBackLoss
        '
        Me.MeasureLabelBackLoss.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MeasureLabelBackLoss.AutoSize = True
        Me.MeasureLabelBackLoss.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelBackLoss.Location = New System.Drawing.Point(60, 35)
        Me.MeasureLabelBackLoss.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabelBackLoss.Name = "MeasureLabelBackLoss"
        Me.MeasureLabelBackLoss.Size = New System.Drawing.Size(100, 16)
        Me.MeasureLabelBackLoss.TabIndex = 5
        '
        'LabelLoadSummary
        '
        Me.LabelLoadSummary.AutoSize = True
        Me.LabelLoadSummary.BackgroundStyle.Class = ""
        Me.LabelLoadSummary.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelLoadSummary.SetColumnSpan(Me.LabelLoadSummary, 2)
        Me.LabelLoadSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLoadSummary.Location = New System.Drawing.Point(3, 3)
        Me.LabelLoadSummary.Name = "LabelLoadSummary"
        Me.LabelLoadSummary.Size = New System.Drawing.Size(100, 13)
        Me.LabelLoadSummary.TabIndex = 0
        Me.LabelLoadSummary.Text = "Heating Load Summary"
        '
        'LabelRadiantLoad
        '
        Me.LabelRadiantLoad.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelRadiantLoad.AutoSize = True
        Me.LabelRadiantLoad.BackgroundStyle.Class = ""
        Me.LabelRadiantLoad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelRadiantLoad.Location = New System.Drawing.Point(1, 20)
        Me.LabelRadiantLoad.Margin = New System.Windows.Forms.Padding(1)
        Me.LabelRadiantLoad.Name = "LabelRadiantLoad"
        Me.LabelRadiantLoad.Size = New System.Drawing.Size(58, 13)
        Me.LabelRadiantLoad.TabIndex = 1
        Me.LabelRadiantLoad.Text = "Radiant Load:"
        '
        'LabelBackLoss
        '
        Me.LabelBackLoss.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelBackLoss.AutoSize = True
        Me.LabelBackLoss.BackgroundStyle.Class = ""
        Me.LabelBackLoss.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelBackLoss.Location = New System.Drawing.Point(1, 36)
        Me.LabelBackLoss.Margin = New System.Windows.Forms.Padding(1)
        Me.LabelBackLoss.Name = "LabelBackLoss"
        Me.LabelBackLoss.Size = New System.Drawing.Size(46, 13)
        Me.LabelBackLoss.TabIndex = 2
        Me.LabelBackLoss.Text = "Back Loss:"
        '
        'LabelTotal
        '
        Me.LabelTotal.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelTotal.AutoSize = True
        Me.LabelTotal.BackgroundStyle.Class = ""
        Me.LabelTotal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelTotal.Location = New System.Drawing.Point(1, 52)
        Me.LabelTotal.Margin = New System.Windows.Forms.Padding(1)
        Me.LabelTotal.Name = "LabelTotal"
        Me.LabelTotal.Size = New System.Drawing.Size(25, 13)
        Me.LabelTotal.TabIndex = 3
        Me.LabelTotal.Text = "Total:"
        '
        'MeasureLabelRadiantLoad
        '
        Me.MeasureLabelRadiantLoad.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MeasureLabelRadiantLoad.AutoSize = True
        Me.MeasureLabelRadiantLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelRadiantLoad.Location = New System.Drawing.Point(60, 19)
        Me.MeasureLabelRadiantLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.MeasureLabelRadiantLoad.Name = "MeasureLabelRadiantLoad"
        Me.MeasureLabelRadiantLoad.Size = New System.Drawing.Size(100, 16)
        Me.MeasureLabelRadiantLoad.TabIndex = 4
        '
        'CommercialManualLoadInputControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanelCommercialManualInput)
        Me.Name = "CommercialManualLoadInputControl"
        Me.Size = New System.Drawing.Size(482, 100)
        Me.TableLayoutPanelCommercialManualInput.ResumeLayout(False)
        Me.TableLayoutPanelCommercialManualInput.PerformLayout()
        Me.TableLayoutPanelLoadInput.ResumeLayout(False)
        Me.TableLayoutPanelLoadInput.PerformLayout()
        Me.TableLayoutPanelLoadSummary.ResumeLayout(False)
        Me.TableLayoutPanelLoadSummary.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanelCommercialManualInput As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanelLoadInput As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBoxBackLossPercent As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents MeasureInputTextBoxHeatingUnitLoad As Belderio.UI.MeasureInputTextBox
    Friend WithEvents CheckBoxUnitLoadInclude As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelBackLossPercent As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelUnitLoad As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelUnitLoadIncludes As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelUnitLoadHeader As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelLoadSummary As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MeasureLabelTotal As Belderio.UI.MeasureLabel
    Friend WithEvents MeasureLabelBackLoss As Belderio.UI.MeasureLabel
    Friend WithEvents LabelLoadSummary As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelRadiantLoad As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelBackLoss As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelTotal As DevComponents.DotNetBar.LabelX
    Friend WithEvents MeasureLabelRadiantLoad As Belderio.UI.MeasureLabel

End Class
