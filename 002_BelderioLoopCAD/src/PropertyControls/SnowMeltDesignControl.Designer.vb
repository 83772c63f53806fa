Namespace PropertyControls
Partial Class SnowMeltDesignControl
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
        Me.WizardPageSnowMeltDesign = New DevComponents.DotNetBar.WizardPage()
        Me.LabelLoadCalculationSettings = New DevComponents.DotNetBar.LabelX()
        Me.LabelLoadCalculationMethod = New DevComponents.DotNetBar.LabelX()
        Me.lblLoadCalc = New DevComponents.DotNetBar.LabelX()
        Me.PanelContainer = New System.Windows.Forms.Panel()
        Me.WizardPageSnowMeltDesign.SuspendLayout()
        Me.PanelContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageSnowMeltDesign
        '
        '
        '
        '
        Me.WizardPageSnowMeltDesign.AntiAlias = False
        Me.WizardPageSnowMeltDesign.AutoSize = True
        Me.WizardPageSnowMeltDesign.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageSnowMeltDesign.BackColor = System.Drawing.Color.Transparent
        Me.WizardPageSnowMeltDesign.Controls.Add(Me.PanelContainer)
        Me.WizardPageSnowMeltDesign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPageSnowMeltDesign.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageSnowMeltDesign.Name = "WizardPageSnowMeltDesign"
        Me.WizardPageSnowMeltDesign.PageDescription = "Specify the load calculation method for snow melting."
        Me.WizardPageSnowMeltDesign.PageTitle = "Snow Melt Design"
        Me.WizardPageSnowMeltDesign.Size = New System.Drawing.Size(173, 105)
        '
        '
        '
        Me.WizardPageSnowMeltDesign.Style.Class = ""
        Me.WizardPageSnowMeltDesign.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageSnowMeltDesign.StyleMouseDown.Class = ""
        Me.WizardPageSnowMeltDesign.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageSnowMeltDesign.StyleMouseOver.Class = ""
        Me.WizardPageSnowMeltDesign.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageSnowMeltDesign.TabIndex = 16
        '
        'LabelLoadCalculationSettings
        '
        Me.LabelLoadCalculationSettings.AutoSize = True
        '
        '
        '
        Me.LabelLoadCalculationSettings.BackgroundStyle.Class = ""
        Me.LabelLoadCalculationSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelLoadCalculationSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelLoadCalculationSettings.Location = New System.Drawing.Point(39, 79)
        Me.LabelLoadCalculationSettings.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.LabelLoadCalculationSettings.Name = "LabelLoadCalculationSettings"
        Me.LabelLoadCalculationSettings.Size = New System.Drawing.Size(122, 17)
        Me.LabelLoadCalculationSettings.TabIndex = 85
        Me.LabelLoadCalculationSettings.Text = "Calculation Settings"
        Me.LabelLoadCalculationSettings.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelLoadCalculationMethod
        '
        Me.LabelLoadCalculationMethod.AutoSize = True
        '
        '
        '
        Me.LabelLoadCalculationMethod.BackgroundStyle.Class = ""
        Me.LabelLoadCalculationMethod.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelLoadCalculationMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelLoadCalculationMethod.Location = New System.Drawing.Point(39, 45)
        Me.LabelLoadCalculationMethod.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.LabelLoadCalculationMethod.Name = "LabelLoadCalculationMethod"
        Me.LabelLoadCalculationMethod.Size = New System.Drawing.Size(125, 17)
        Me.LabelLoadCalculationMethod.TabIndex = 84
        Me.LabelLoadCalculationMethod.Text = "Calculation Methods"
        Me.LabelLoadCalculationMethod.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblLoadCalc
        '
        '
        '
        '
        Me.lblLoadCalc.BackgroundStyle.Class = ""
        Me.lblLoadCalc.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblLoadCalc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadCalc.Location = New System.Drawing.Point(17, 3)
        Me.lblLoadCalc.Name = "lblLoadCalc"
        Me.lblLoadCalc.Size = New System.Drawing.Size(135, 21)
        Me.lblLoadCalc.TabIndex = 72
        Me.lblLoadCalc.Text = "Load Calculations"
        '
        'PanelContainer
        '
        Me.PanelContainer.AutoSize = True
        Me.PanelContainer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelContainer.Controls.Add(Me.lblLoadCalc)
        Me.PanelContainer.Controls.Add(Me.LabelLoadCalculationSettings)
        Me.PanelContainer.Controls.Add(Me.LabelLoadCalculationMethod)
        Me.PanelContainer.Location = New System.Drawing.Point(3, 3)
        Me.PanelContainer.Name = "PanelContainer"
        Me.PanelContainer.Size = New System.Drawing.Size(167, 99)
        Me.PanelContainer.TabIndex = 86
        '
        'SnowMeltDesignControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.WizardPageSnowMeltDesign)
        Me.Name = "SnowMeltDesignControl"
        Me.Size = New System.Drawing.Size(173, 105)
        Me.WizardPageSnowMeltDesign.ResumeLayout(False)
        Me.WizardPageSnowMeltDesign.PerformLayout()
        Me.PanelContainer.ResumeLayout(False)
        Me.PanelContainer.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents WizardPageSnowMeltDesign As DevComponents.DotNetBar.WizardPage
    Friend WithEvents lblLoadCalc As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelLoadCalculationSettings As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelLoadCalculationMethod As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelContainer As System.Windows.Forms.Panel
End Class
End Namespace
