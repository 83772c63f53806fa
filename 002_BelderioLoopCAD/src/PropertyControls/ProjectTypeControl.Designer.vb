Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ProjectTypeControl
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.WizardPageProjectType = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelProjectType = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.lblProjectType = New DevComponents.DotNetBar.LabelX()
        Me.ProjectTypePanel = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelCommercialModeDescription = New DevComponents.DotNetBar.LabelX()
        Me.RadioButtonCommercial = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelManualQuoteDescription = New DevComponents.DotNetBar.LabelX()
        Me.RadioButtonManualQuote = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.RadioButtonSnowMelting = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.RadioButtonRadiantHeating = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelSnowMeltDescription = New DevComponents.DotNetBar.LabelX()
        Me.LabelRadiantHeatingDescription = New DevComponents.DotNetBar.LabelX()
        Me.WizardPageProjectType.SuspendLayout()
        Me.TableLayoutPanelProjectType.SuspendLayout()
        Me.ProjectTypePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageProjectType
        '
        Me.WizardPageProjectType.AntiAlias = False
        Me.WizardPageProjectType.AutoSize = True
        Me.WizardPageProjectType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageProjectType.Controls.Add(Me.TableLayoutPanelProjectType)
        Me.WizardPageProjectType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPageProjectType.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageProjectType.Name = "WizardPageProjectType"
        Me.WizardPageProjectType.PageDescription = "Select the desired project type you would like to create."
        Me.WizardPageProjectType.PageTitle = "Project Type"
        Me.WizardPageProjectType.Size = New System.Drawing.Size(321, 204)
        '
        '
        '
        Me.WizardPageProjectType.Style.Class = ""
        Me.WizardPageProjectType.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageProjectType.StyleMouseDown.Class = ""
        Me.WizardPageProjectType.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageProjectType.StyleMouseOver.Class = ""
        Me.WizardPageProjectType.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageProjectType.TabIndex = 10
        '
        'TableLayoutPanelProjectType
        '
        Me.TableLayoutPanelProjectType.AutoSize = True
        Me.TableLayoutPanelProjectType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelProjectType.ColumnCount = 1
        Me.TableLayoutPanelProjectType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelProjectType.Controls.Add(Me.lblProjectType, 0, 0)
        Me.TableLayoutPanelProjectType.Controls.Add(Me.ProjectTypePanel, 0, 1)
        Me.TableLayoutPanelProjectType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelProjectType.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelProjectType.Name = "TableLayoutPanelProjectType"
        Me.TableLayoutPanelProjectType.RowCount = 2
        Me.TableLayoutPanelProjectType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectType.Size = New System.Drawing.Size(321, 204)
        Me.TableLayoutPanelProjectType.TabIndex = 59
        '
        'lblProjectType
        '
        Me.lblProjectType.AutoSize = True
        '
        '
        '
        Me.lblProjectType.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.lblProjectType.BackgroundStyle.BorderBottomColorSchemePart = CType(59, DevComponents.DotNetBar.eColorSchemePart)
        Me.lblProjectType.BackgroundStyle.Class = ""
        Me.lblProjectType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblProjectType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectType.Location = New System.Drawing.Point(3, 3)
        Me.lblProjectType.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lblProjectType.Name = "lblProjectType"
        Me.lblProjectType.Size = New System.Drawing.Size(96, 21)
        Me.lblProjectType.TabIndex = 56
        Me.lblProjectType.Text = "Project Type"
        '
        'ProjectTypePanel
        '
        Me.ProjectTypePanel.AutoSize = True
        Me.ProjectTypePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ProjectTypePanel.BackColor = System.Drawing.SystemColors.Control
        Me.ProjectTypePanel.ColumnCount = 1
        Me.ProjectTypePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ProjectTypePanel.Controls.Add(Me.LabelCommercialModeDescription, 0, 4)
        Me.ProjectTypePanel.Controls.Add(Me.RadioButtonCommercial, 0, 3)
        Me.ProjectTypePanel.Controls.Add(Me.LabelManualQuoteDescription, 0, 8)
        Me.ProjectTypePanel.Controls.Add(Me.RadioButtonManualQuote, 0, 7)
        Me.ProjectTypePanel.Controls.Add(Me.RadioButtonSnowMelting, 0, 5)
        Me.ProjectTypePanel.Controls.Add(Me.RadioButtonRadiantHeating, 0, 0)
        Me.ProjectTypePanel.Controls.Add(Me.LabelSnowMeltDescription, 0, 6)
        Me.ProjectTypePanel.Controls.Add(Me.LabelRadiantHeatingDescription, 0, 2)
        Me.ProjectTypePanel.Location = New System.Drawing.Point(0, 34)
        Me.ProjectTypePanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ProjectTypePanel.Name = "ProjectTypePanel"
        Me.ProjectTypePanel.RowCount = 9
        Me.ProjectTypePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProjectTypePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProjectTypePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProjectTypePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProjectTypePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProjectTypePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProjectTypePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProjectTypePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProjectTypePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProjectTypePanel.Size = New System.Drawing.Size(321, 170)
        Me.ProjectTypePanel.TabIndex = 58
        '
        'LabelCommercialModeDescription
        '
        Me.LabelCommercialModeDescription.AutoSize = True
        '
        '
        '
        Me.LabelCommercialModeDescription.BackgroundStyle.Class = ""
        Me.LabelCommercialModeDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelCommercialModeDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCommercialModeDescription.Location = New System.Drawing.Point(40, 62)
        Me.LabelCommercialModeDescription.Margin = New System.Windows.Forms.Padding(40, 0, 3, 3)
        Me.LabelCommercialModeDescription.Name = "LabelCommercialModeDescription"
        Me.LabelCommercialModeDescription.Size = New System.Drawing.Size(189, 15)
        Me.LabelCommercialModeDescription.TabIndex = 12
        Me.LabelCommercialModeDescription.Text = "Circuit drawings, hydronic calculations"
        '
        'RadioButtonCommercial
        '
        Me.RadioButtonCommercial.AutoSize = True
        '
        '
        '
        Me.RadioButtonCommercial.BackgroundStyle.Class = ""
        Me.RadioButtonCommercial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonCommercial.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonCommercial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonCommercial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonCommercial.Location = New System.Drawing.Point(20, 45)
        Me.RadioButtonCommercial.Margin = New System.Windows.Forms.Padding(20, 10, 3, 0)
        Me.RadioButtonCommercial.Name = "RadioButtonCommercial"
        Me.RadioButtonCommercial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButtonCommercial.Size = New System.Drawing.Size(266, 17)
        Me.RadioButtonCommercial.TabIndex = 11
        Me.RadioButtonCommercial.Text = "Commercial Radiant Heating && Cooling"
        '
        'LabelManualQuoteDescription
        '
        Me.LabelManualQuoteDescription.AutoSize = True
        '
        '
        '
        Me.LabelManualQuoteDescription.BackgroundStyle.Class = ""
        Me.LabelManualQuoteDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelManualQuoteDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelManualQuoteDescription.Location = New System.Drawing.Point(40, 152)
        Me.LabelManualQuoteDescription.Margin = New System.Windows.Forms.Padding(40, 0, 3, 3)
        Me.LabelManualQuoteDescription.Name = "LabelManualQuoteDescription"
        Me.LabelManualQuoteDescription.Size = New System.Drawing.Size(172, 15)
        Me.LabelManualQuoteDescription.TabIndex = 10
        Me.LabelManualQuoteDescription.Text = "Select components, print quotation"
        '
        'RadioButtonManualQuote
        '
        Me.RadioButtonManualQuote.AutoSize = True
        '
        '
        '
        Me.RadioButtonManualQuote.BackgroundStyle.Class = ""
        Me.RadioButtonManualQuote.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonManualQuote.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonManualQuote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonManualQuote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonManualQuote.Location = New System.Drawing.Point(20, 135)
        Me.RadioButtonManualQuote.Margin = New System.Windows.Forms.Padding(20, 10, 3, 0)
        Me.RadioButtonManualQuote.Name = "RadioButtonManualQuote"
        Me.RadioButtonManualQuote.Size = New System.Drawing.Size(107, 17)
        Me.RadioButtonManualQuote.TabIndex = 3
        Me.RadioButtonManualQuote.Text = "Manual Quote"
        '
        'RadioButtonSnowMelting
        '
        Me.RadioButtonSnowMelting.AutoSize = True
        '
        '
        '
        Me.RadioButtonSnowMelting.BackgroundStyle.Class = ""
        Me.RadioButtonSnowMelting.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonSnowMelting.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonSnowMelting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonSnowMelting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonSnowMelting.Location = New System.Drawing.Point(20, 90)
        Me.RadioButtonSnowMelting.Margin = New System.Windows.Forms.Padding(20, 10, 3, 0)
        Me.RadioButtonSnowMelting.Name = "RadioButtonSnowMelting"
        Me.RadioButtonSnowMelting.Size = New System.Drawing.Size(103, 17)
        Me.RadioButtonSnowMelting.TabIndex = 2
        Me.RadioButtonSnowMelting.Text = "Snow Melting"
        '
        'RadioButtonRadiantHeating
        '
        Me.RadioButtonRadiantHeating.AutoSize = True
        '
        '
        '
        Me.RadioButtonRadiantHeating.BackgroundStyle.Class = ""
        Me.RadioButtonRadiantHeating.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonRadiantHeating.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonRadiantHeating.Checked = True
        Me.RadioButtonRadiantHeating.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RadioButtonRadiantHeating.CheckValue = "Y"
        Me.RadioButtonRadiantHeating.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonRadiantHeating.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonRadiantHeating.Location = New System.Drawing.Point(20, 0)
        Me.RadioButtonRadiantHeating.Margin = New System.Windows.Forms.Padding(20, 0, 3, 0)
        Me.RadioButtonRadiantHeating.Name = "RadioButtonRadiantHeating"
        Me.RadioButtonRadiantHeating.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButtonRadiantHeating.Size = New System.Drawing.Size(190, 17)
        Me.RadioButtonRadiantHeating.TabIndex = 0
        Me.RadioButtonRadiantHeating.Text = "Residential Radiant Heating"
        '
        'LabelSnowMeltDescription
        '
        Me.LabelSnowMeltDescription.AutoSize = True
        '
        '
        '
        Me.LabelSnowMeltDescription.BackgroundStyle.Class = ""
        Me.LabelSnowMeltDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSnowMeltDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSnowMeltDescription.Location = New System.Drawing.Point(40, 107)
        Me.LabelSnowMeltDescription.Margin = New System.Windows.Forms.Padding(40, 0, 3, 3)
        Me.LabelSnowMeltDescription.Name = "LabelSnowMeltDescription"
        Me.LabelSnowMeltDescription.Size = New System.Drawing.Size(278, 15)
        Me.LabelSnowMeltDescription.TabIndex = 9
        Me.LabelSnowMeltDescription.Text = "Load calculations, circuit drawings, hydronic calculations"
        '
        'LabelRadiantHeatingDescription
        '
        Me.LabelRadiantHeatingDescription.AutoSize = True
        '
        '
        '
        Me.LabelRadiantHeatingDescription.BackgroundStyle.Class = ""
        Me.LabelRadiantHeatingDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelRadiantHeatingDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRadiantHeatingDescription.Location = New System.Drawing.Point(40, 17)
        Me.LabelRadiantHeatingDescription.Margin = New System.Windows.Forms.Padding(40, 0, 3, 3)
        Me.LabelRadiantHeatingDescription.Name = "LabelRadiantHeatingDescription"
        Me.LabelRadiantHeatingDescription.Size = New System.Drawing.Size(245, 15)
        Me.LabelRadiantHeatingDescription.TabIndex = 8
        Me.LabelRadiantHeatingDescription.Text = "Heat loads, circuit drawings, hydronic calculations"
        '
        'ProjectTypeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageProjectType)
        Me.Name = "ProjectTypeControl"
        Me.Size = New System.Drawing.Size(321, 204)
        Me.WizardPageProjectType.ResumeLayout(False)
        Me.WizardPageProjectType.PerformLayout()
        Me.TableLayoutPanelProjectType.ResumeLayout(False)
        Me.TableLayoutPanelProjectType.PerformLayout()
        Me.ProjectTypePanel.ResumeLayout(False)
        Me.ProjectTypePanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()


    End Sub
    Friend WithEvents WizardPageProjectType As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelProjectType As LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents lblProjectType As DevComponents.DotNetBar.LabelX
    Friend WithEvents ProjectTypePanel As LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents RadioButtonManualQuote As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents RadioButtonSnowMelting As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents RadioButtonRadiantHeating As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelManualQuoteDescription As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelRadiantHeatingDescription As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelSnowMeltDescription As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelCommercialModeDescription As DevComponents.DotNetBar.LabelX
    Friend WithEvents RadioButtonCommercial As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
End Namespace
