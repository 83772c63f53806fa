Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManualUnitLoadsControl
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
        Me.WizardPageManualUnitLoads = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelManualUnitLoads = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelInfiltration = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelResidential = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.InputBoxUnitCoolingLoadAboveGrade = New Belderio.UI.MeasureInputTextBox()
        Me.LabelUnitCoolingLoadAboveGrade = New DevComponents.DotNetBar.LabelX()
        Me.LabelUnitHeatingLoadAboveGrade = New DevComponents.DotNetBar.LabelX()
        Me.InputBoxUnitHeatingLoadAboveGrade = New Belderio.UI.MeasureInputTextBox()
        Me.InputBoxUnitHeatingLoadBasement = New Belderio.UI.MeasureInputTextBox()
        Me.LabelUnitHeatingLoadBasement = New DevComponents.DotNetBar.LabelX()
        Me.WizardPageManualUnitLoads.SuspendLayout()
        Me.TableLayoutPanelManualUnitLoads.SuspendLayout()
        Me.TableLayoutPanelResidential.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageManualUnitLoads
        '
        Me.WizardPageManualUnitLoads.AntiAlias = False
        Me.WizardPageManualUnitLoads.AutoSize = True
        Me.WizardPageManualUnitLoads.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageManualUnitLoads.Controls.Add(Me.TableLayoutPanelManualUnitLoads)
        Me.WizardPageManualUnitLoads.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPageManualUnitLoads.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageManualUnitLoads.Name = "WizardPageManualUnitLoads"
        Me.WizardPageManualUnitLoads.PageDescription = "Input the unit loads obtained from another source."
        Me.WizardPageManualUnitLoads.PageTitle = "Manual Load Input"
        Me.WizardPageManualUnitLoads.Size = New System.Drawing.Size(285, 108)
        '
        '
        '
        Me.WizardPageManualUnitLoads.Style.Class = ""
        Me.WizardPageManualUnitLoads.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageManualUnitLoads.StyleMouseDown.Class = ""
        Me.WizardPageManualUnitLoads.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageManualUnitLoads.StyleMouseOver.Class = ""
        Me.WizardPageManualUnitLoads.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageManualUnitLoads.TabIndex = 13
        '
        'TableLayoutPanelManualUnitLoads
        '
        Me.TableLayoutPanelManualUnitLoads.AutoScroll = True
        Me.TableLayoutPanelManualUnitLoads.AutoSize = True
        Me.TableLayoutPanelManualUnitLoads.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelManualUnitLoads.ColumnCount = 1
        Me.TableLayoutPanelManualUnitLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelManualUnitLoads.Controls.Add(Me.LabelInfiltration, 0, 0)
        Me.TableLayoutPanelManualUnitLoads.Controls.Add(Me.TableLayoutPanelResidential, 0, 1)
        Me.TableLayoutPanelManualUnitLoads.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelManualUnitLoads.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelManualUnitLoads.Name = "TableLayoutPanelManualUnitLoads"
        Me.TableLayoutPanelManualUnitLoads.RowCount = 2
        Me.TableLayoutPanelManualUnitLoads.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelManualUnitLoads.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelManualUnitLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelManualUnitLoads.Size = New System.Drawing.Size(285, 108)
        Me.TableLayoutPanelManualUnitLoads.TabIndex = 80
        '
        'LabelInfiltration
        '
        Me.LabelInfiltration.AutoSize = True
        '
        '
        '
        Me.LabelInfiltration.BackgroundStyle.Class = ""
        Me.LabelInfiltration.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelInfiltration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInfiltration.Location = New System.Drawing.Point(3, 3)
        Me.LabelInfiltration.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.LabelInfiltration.Name = "LabelInfiltration"
        Me.LabelInfiltration.Size = New System.Drawing.Size(100, 17)
        Me.LabelInfiltration.TabIndex = 77
        Me.LabelInfiltration.Text = "System Settings"
        '
        'TableLayoutPanelResidential
        '
        Me.TableLayoutPanelResidential.AutoSize = True
        Me.TableLayoutPanelResidential.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelResidential.ColumnCount = 2
        Me.TableLayoutPanelResidential.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelResidential.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelResidential.Controls.Add(Me.InputBoxUnitCoolingLoadAboveGrade, 1, 2)
        Me.TableLayoutPanelResidential.Controls.Add(Me.LabelUnitCoolingLoadAboveGrade, 0, 2)
        Me.TableLayoutPanelResidential.Controls.Add(Me.LabelUnitHeatingLoadAboveGrade, 0, 1)
        Me.TableLayoutPanelResidential.Controls.Add(Me.InputBoxUnitHeatingLoadAboveGrade, 1, 1)
        Me.TableLayoutPanelResidential.Controls.Add(Me.InputBoxUnitHeatingLoadBasement, 1, 0)
        Me.TableLayoutPanelResidential.Controls.Add(Me.LabelUnitHeatingLoadBasement, 0, 0)
        Me.TableLayoutPanelResidential.Location = New System.Drawing.Point(20, 30)
        Me.TableLayoutPanelResidential.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.TableLayoutPanelResidential.Name = "TableLayoutPanelResidential"
        Me.TableLayoutPanelResidential.RowCount = 3
        Me.TableLayoutPanelResidential.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelResidential.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelResidential.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelResidential.Size = New System.Drawing.Size(265, 78)
        Me.TableLayoutPanelResidential.TabIndex = 143
        '
        'InputBoxUnitCoolingLoadAboveGrade
        '
        Me.InputBoxUnitCoolingLoadAboveGrade.AdditionalText = Nothing
        Me.InputBoxUnitCoolingLoadAboveGrade.AllowEmpty = False
        Me.InputBoxUnitCoolingLoadAboveGrade.AutoSize = True
        Me.InputBoxUnitCoolingLoadAboveGrade.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InputBoxUnitCoolingLoadAboveGrade.Location = New System.Drawing.Point(177, 55)
        Me.InputBoxUnitCoolingLoadAboveGrade.Name = "InputBoxUnitCoolingLoadAboveGrade"
        Me.InputBoxUnitCoolingLoadAboveGrade.ShowButton = False
        Me.InputBoxUnitCoolingLoadAboveGrade.ShowUnits = True
        Me.InputBoxUnitCoolingLoadAboveGrade.Size = New System.Drawing.Size(85, 20)
        Me.InputBoxUnitCoolingLoadAboveGrade.TabIndex = 2
        Me.InputBoxUnitCoolingLoadAboveGrade.Template = Nothing
        Me.InputBoxUnitCoolingLoadAboveGrade.TextBoxWidth = 85
        Me.InputBoxUnitCoolingLoadAboveGrade.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.InputBoxUnitCoolingLoadAboveGrade.WatermarkEnabled = False
        Me.InputBoxUnitCoolingLoadAboveGrade.WatermarkFont = Nothing
        Me.InputBoxUnitCoolingLoadAboveGrade.WaterMarkText = "multiple"
        '
        'LabelUnitCoolingLoadAboveGrade
        '
        Me.LabelUnitCoolingLoadAboveGrade.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelUnitCoolingLoadAboveGrade.AutoSize = True
        '
        '
        '
        Me.LabelUnitCoolingLoadAboveGrade.BackgroundStyle.Class = ""
        Me.LabelUnitCoolingLoadAboveGrade.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelUnitCoolingLoadAboveGrade.Location = New System.Drawing.Point(33, 57)
        Me.LabelUnitCoolingLoadAboveGrade.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.LabelUnitCoolingLoadAboveGrade.Name = "LabelUnitCoolingLoadAboveGrade"
        Me.LabelUnitCoolingLoadAboveGrade.Size = New System.Drawing.Size(138, 15)
        Me.LabelUnitCoolingLoadAboveGrade.TabIndex = 141
        Me.LabelUnitCoolingLoadAboveGrade.Text = "Unit Sensible Cooling Load:"
        Me.LabelUnitCoolingLoadAboveGrade.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelUnitHeatingLoadAboveGrade
        '
        Me.LabelUnitHeatingLoadAboveGrade.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelUnitHeatingLoadAboveGrade.AutoSize = True
        '
        '
        '
        Me.LabelUnitHeatingLoadAboveGrade.BackgroundStyle.Class = ""
        Me.LabelUnitHeatingLoadAboveGrade.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelUnitHeatingLoadAboveGrade.Location = New System.Drawing.Point(3, 31)
        Me.LabelUnitHeatingLoadAboveGrade.Name = "LabelUnitHeatingLoadAboveGrade"
        Me.LabelUnitHeatingLoadAboveGrade.Size = New System.Drawing.Size(168, 15)
        Me.LabelUnitHeatingLoadAboveGrade.TabIndex = 141
        Me.LabelUnitHeatingLoadAboveGrade.Text = "Unit Heating Load - Above Grade:"
        Me.LabelUnitHeatingLoadAboveGrade.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'InputBoxUnitHeatingLoadAboveGrade
        '
        Me.InputBoxUnitHeatingLoadAboveGrade.AdditionalText = Nothing
        Me.InputBoxUnitHeatingLoadAboveGrade.AllowEmpty = False
        Me.InputBoxUnitHeatingLoadAboveGrade.AutoSize = True
        Me.InputBoxUnitHeatingLoadAboveGrade.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InputBoxUnitHeatingLoadAboveGrade.Location = New System.Drawing.Point(177, 29)
        Me.InputBoxUnitHeatingLoadAboveGrade.Name = "InputBoxUnitHeatingLoadAboveGrade"
        Me.InputBoxUnitHeatingLoadAboveGrade.ShowButton = False
        Me.InputBoxUnitHeatingLoadAboveGrade.ShowUnits = True
        Me.InputBoxUnitHeatingLoadAboveGrade.Size = New System.Drawing.Size(85, 20)
        Me.InputBoxUnitHeatingLoadAboveGrade.TabIndex = 1
        Me.InputBoxUnitHeatingLoadAboveGrade.Template = Nothing
        Me.InputBoxUnitHeatingLoadAboveGrade.TextBoxWidth = 85
        Me.InputBoxUnitHeatingLoadAboveGrade.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.InputBoxUnitHeatingLoadAboveGrade.WatermarkEnabled = False
        Me.InputBoxUnitHeatingLoadAboveGrade.WatermarkFont = Nothing
        Me.InputBoxUnitHeatingLoadAboveGrade.WaterMarkText = "multiple"
        '
        'InputBoxUnitHeatingLoadBasement
        '
        Me.InputBoxUnitHeatingLoadBasement.AdditionalText = Nothing
        Me.InputBoxUnitHeatingLoadBasement.AllowEmpty = False
        Me.InputBoxUnitHeatingLoadBasement.AutoSize = True
        Me.InputBoxUnitHeatingLoadBasement.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InputBoxUnitHeatingLoadBasement.Location = New System.Drawing.Point(177, 3)
        Me.InputBoxUnitHeatingLoadBasement.Name = "InputBoxUnitHeatingLoadBasement"
        Me.InputBoxUnitHeatingLoadBasement.ShowButton = False
        Me.InputBoxUnitHeatingLoadBasement.ShowUnits = True
        Me.InputBoxUnitHeatingLoadBasement.Size = New System.Drawing.Size(85, 20)
        Me.InputBoxUnitHeatingLoadBasement.TabIndex = 0
        Me.InputBoxUnitHeatingLoadBasement.Template = Nothing
        Me.InputBoxUnitHeatingLoadBasement.TextBoxWidth = 85
        Me.InputBoxUnitHeatingLoadBasement.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.InputBoxUnitHeatingLoadBasement.WatermarkEnabled = False
        Me.InputBoxUnitHeatingLoadBasement.WatermarkFont = Nothing
        Me.InputBoxUnitHeatingLoadBasement.WaterMarkText = "multiple"
        '
        'LabelUnitHeatingLoadBasement
        '
        Me.LabelUnitHeatingLoadBasement.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelUnitHeatingLoadBasement.AutoSize = True
        '
        '
        '
        Me.LabelUnitHeatingLoadBasement.BackgroundStyle.Class = ""
        Me.LabelUnitHeatingLoadBasement.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelUnitHeatingLoadBasement.Location = New System.Drawing.Point(18, 5)
        Me.LabelUnitHeatingLoadBasement.Name = "LabelUnitHeatingLoadBasement"
        Me.LabelUnitHeatingLoadBasement.Size = New System.Drawing.Size(153, 15)
        Me.LabelUnitHeatingLoadBasement.TabIndex = 142
        Me.LabelUnitHeatingLoadBasement.Text = "Unit Heating Load - Basement:"
        Me.LabelUnitHeatingLoadBasement.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ManualUnitLoadsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageManualUnitLoads)
        Me.Name = "ManualUnitLoadsControl"
        Me.Size = New System.Drawing.Size(285, 108)
        Me.WizardPageManualUnitLoads.ResumeLayout(False)
        Me.WizardPageManualUnitLoads.PerformLayout()
        Me.TableLayoutPanelManualUnitLoads.ResumeLayout(False)
        Me.TableLayoutPanelManualUnitLoads.PerformLayout()
        Me.TableLayoutPanelResidential.ResumeLayout(False)
        Me.TableLayoutPanelResidential.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents WizardPageManualUnitLoads As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelManualUnitLoads As LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents LabelInfiltration As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelResidential As LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents LabelUnitHeatingLoadAboveGrade As DevComponents.DotNetBar.LabelX
    Friend WithEvents InputBoxUnitHeatingLoadAboveGrade As Belderio.UI.MeasureInputTextBox
    Friend WithEvents InputBoxUnitHeatingLoadBasement As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelUnitHeatingLoadBasement As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelUnitCoolingLoadAboveGrade As DevComponents.DotNetBar.LabelX
    Friend WithEvents InputBoxUnitCoolingLoadAboveGrade As Belderio.UI.MeasureInputTextBox
End Class
End Namespace
