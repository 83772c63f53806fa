<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnconditionedSpaceAmbientDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UnconditionedSpaceAmbientDialog))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UnitLoadPanel = New System.Windows.Forms.Panel()
        Me.AreaTypeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.AreaTypeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.DescriptionPanel = New System.Windows.Forms.Panel()
        Me.DescriptionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.DescriptionTextLabelX = New DevComponents.DotNetBar.LabelX()
        Me.HeatingTempPanel = New System.Windows.Forms.Panel()
        Me.HeatingTemperatureLabelX = New DevComponents.DotNetBar.LabelX()
        Me.HeatingTemperatureMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.CoolingTempPanel = New System.Windows.Forms.Panel()
        Me.CoolingTemperatureLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingTemperatureMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.Line_Panel = New DevComponents.DotNetBar.PanelEx()
        Me.DetailsLabelX = New DevComponents.DotNetBar.LabelX()
        Me.DetailsMainTextLabelX = New DevComponents.DotNetBar.LabelX()
        Me.DetailsSubTextLabelX = New DevComponents.DotNetBar.LabelX()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.UnitLoadPanel.SuspendLayout()
        Me.DescriptionPanel.SuspendLayout()
        Me.HeatingTempPanel.SuspendLayout()
        Me.CoolingTempPanel.SuspendLayout()
        Me.DetailsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.FlowLayoutPanel1.Controls.Add(Me.UnitLoadPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.DescriptionPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.HeatingTempPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.CoolingTempPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.DetailsPanel)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(622, 348)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'UnitLoadPanel
        '
        Me.UnitLoadPanel.Controls.Add(Me.AreaTypeLabelX)
        Me.UnitLoadPanel.Controls.Add(Me.AreaTypeComboBoxEx)
        Me.UnitLoadPanel.Location = New System.Drawing.Point(3, 1)
        Me.UnitLoadPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.UnitLoadPanel.Name = "UnitLoadPanel"
        Me.UnitLoadPanel.Size = New System.Drawing.Size(616, 24)
        Me.UnitLoadPanel.TabIndex = 1
        '
        'AreaTypeLabelX
        '
        Me.AreaTypeLabelX.AutoSize = True
        '
        '
        '
        Me.AreaTypeLabelX.BackgroundStyle.Class = ""
        Me.AreaTypeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AreaTypeLabelX.Location = New System.Drawing.Point(3, 5)
        Me.AreaTypeLabelX.Name = "AreaTypeLabelX"
        Me.AreaTypeLabelX.Size = New System.Drawing.Size(130, 15)
        Me.AreaTypeLabelX.TabIndex = 0
        Me.AreaTypeLabelX.Text = "Unconditioned Area Type:"
        Me.AreaTypeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'AreaTypeComboBoxEx
        '
        Me.AreaTypeComboBoxEx.DisplayMember = "Text"
        Me.AreaTypeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.AreaTypeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AreaTypeComboBoxEx.FormattingEnabled = True
        Me.AreaTypeComboBoxEx.ItemHeight = 14
        Me.AreaTypeComboBoxEx.Location = New System.Drawing.Point(139, 2)
        Me.AreaTypeComboBoxEx.Name = "AreaTypeComboBoxEx"
        Me.AreaTypeComboBoxEx.Size = New System.Drawing.Size(177, 20)
        Me.AreaTypeComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.AreaTypeComboBoxEx.TabIndex = 2
        '
        'DescriptionPanel
        '
        Me.DescriptionPanel.Controls.Add(Me.DescriptionLabelX)
        Me.DescriptionPanel.Controls.Add(Me.DescriptionTextLabelX)
        Me.DescriptionPanel.Location = New System.Drawing.Point(3, 27)
        Me.DescriptionPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DescriptionPanel.Name = "DescriptionPanel"
        Me.DescriptionPanel.Size = New System.Drawing.Size(616, 60)
        Me.DescriptionPanel.TabIndex = 2
        '
        'DescriptionLabelX
        '
        Me.DescriptionLabelX.AutoSize = True
        '
        '
        '
        Me.DescriptionLabelX.BackgroundStyle.Class = ""
        Me.DescriptionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DescriptionLabelX.Location = New System.Drawing.Point(72, 5)
        Me.DescriptionLabelX.Name = "DescriptionLabelX"
        Me.DescriptionLabelX.Size = New System.Drawing.Size(61, 15)
        Me.DescriptionLabelX.TabIndex = 0
        Me.DescriptionLabelX.Text = "Description:"
        Me.DescriptionLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DescriptionTextLabelX
        '
        '
        '
        '
        Me.DescriptionTextLabelX.BackgroundStyle.Class = ""
        Me.DescriptionTextLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DescriptionTextLabelX.Location = New System.Drawing.Point(139, 5)
        Me.DescriptionTextLabelX.Name = "DescriptionTextLabelX"
        Me.DescriptionTextLabelX.Size = New System.Drawing.Size(474, 50)
        Me.DescriptionTextLabelX.TabIndex = 1
        Me.DescriptionTextLabelX.Text = resources.GetString("DescriptionTextLabelX.Text")
        Me.DescriptionTextLabelX.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.DescriptionTextLabelX.WordWrap = True
        '
        'HeatingTempPanel
        '
        Me.HeatingTempPanel.Controls.Add(Me.HeatingTemperatureLabelX)
        Me.HeatingTempPanel.Controls.Add(Me.HeatingTemperatureMeasureLabel)
        Me.HeatingTempPanel.Location = New System.Drawing.Point(3, 89)
        Me.HeatingTempPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.HeatingTempPanel.Name = "HeatingTempPanel"
        Me.HeatingTempPanel.Size = New System.Drawing.Size(616, 24)
        Me.HeatingTempPanel.TabIndex = 3
        '
        'HeatingTemperatureLabelX
        '
        Me.HeatingTemperatureLabelX.AutoSize = True
        '
        '
        '
        Me.HeatingTemperatureLabelX.BackgroundStyle.Class = ""
        Me.HeatingTemperatureLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingTemperatureLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeatingTemperatureLabelX.Location = New System.Drawing.Point(19, 5)
        Me.HeatingTemperatureLabelX.Name = "HeatingTemperatureLabelX"
        Me.HeatingTemperatureLabelX.Size = New System.Drawing.Size(114, 15)
        Me.HeatingTemperatureLabelX.TabIndex = 0
        Me.HeatingTemperatureLabelX.Text = "Heating Temperature:"
        Me.HeatingTemperatureLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'HeatingTemperatureMeasureLabel
        '
        Me.HeatingTemperatureMeasureLabel.AutoSize = True
        Me.HeatingTemperatureMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatingTemperatureMeasureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeatingTemperatureMeasureLabel.Location = New System.Drawing.Point(139, 1)
        Me.HeatingTemperatureMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeatingTemperatureMeasureLabel.Name = "HeatingTemperatureMeasureLabel"
        Me.HeatingTemperatureMeasureLabel.Size = New System.Drawing.Size(140, 23)
        Me.HeatingTemperatureMeasureLabel.TabIndex = 3
        '
        'CoolingTempPanel
        '
        Me.CoolingTempPanel.Controls.Add(Me.CoolingTemperatureLabelX)
        Me.CoolingTempPanel.Controls.Add(Me.CoolingTemperatureMeasureLabel)
        Me.CoolingTempPanel.Location = New System.Drawing.Point(3, 115)
        Me.CoolingTempPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CoolingTempPanel.Name = "CoolingTempPanel"
        Me.CoolingTempPanel.Size = New System.Drawing.Size(616, 24)
        Me.CoolingTempPanel.TabIndex = 4
        '
        'CoolingTemperatureLabelX
        '
        Me.CoolingTemperatureLabelX.AutoSize = True
        '
        '
        '
        Me.CoolingTemperatureLabelX.BackgroundStyle.Class = ""
        Me.CoolingTemperatureLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingTemperatureLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolingTemperatureLabelX.Location = New System.Drawing.Point(20, 5)
        Me.CoolingTemperatureLabelX.Name = "CoolingTemperatureLabelX"
        Me.CoolingTemperatureLabelX.Size = New System.Drawing.Size(113, 15)
        Me.CoolingTemperatureLabelX.TabIndex = 0
        Me.CoolingTemperatureLabelX.Text = "Cooling Temperature:"
        Me.CoolingTemperatureLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoolingTemperatureMeasureLabel
        '
        Me.CoolingTemperatureMeasureLabel.AutoSize = True
        Me.CoolingTemperatureMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingTemperatureMeasureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolingTemperatureMeasureLabel.Location = New System.Drawing.Point(139, 1)
        Me.CoolingTemperatureMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CoolingTemperatureMeasureLabel.Name = "CoolingTemperatureMeasureLabel"
        Me.CoolingTemperatureMeasureLabel.Size = New System.Drawing.Size(140, 23)
        Me.CoolingTemperatureMeasureLabel.TabIndex = 3
        '
        'DetailsPanel
        '
        Me.DetailsPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DetailsPanel.Controls.Add(Me.Line_Panel)
        Me.DetailsPanel.Controls.Add(Me.DetailsLabelX)
        Me.DetailsPanel.Controls.Add(Me.DetailsMainTextLabelX)
        Me.DetailsPanel.Controls.Add(Me.DetailsSubTextLabelX)
        Me.DetailsPanel.Location = New System.Drawing.Point(3, 141)
        Me.DetailsPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DetailsPanel.Name = "DetailsPanel"
        Me.DetailsPanel.Size = New System.Drawing.Size(616, 206)
        Me.DetailsPanel.TabIndex = 4
        '
        'Line_Panel
        '
        Me.Line_Panel.CanvasColor = System.Drawing.SystemColors.HotTrack
        Me.Line_Panel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Line_Panel.Location = New System.Drawing.Point(394, 9)
        Me.Line_Panel.Name = "Line_Panel"
        Me.Line_Panel.Size = New System.Drawing.Size(1, 188)
        '
        '
        '
        Me.Line_Panel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Line_Panel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Line_Panel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Line_Panel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Line_Panel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Line_Panel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Line_Panel.Style.GradientAngle = 90
        Me.Line_Panel.TabIndex = 4
        Me.Line_Panel.Text = "PanelEx1"
        '
        'DetailsLabelX
        '
        Me.DetailsLabelX.AutoSize = True
        '
        '
        '
        Me.DetailsLabelX.BackgroundStyle.Class = ""
        Me.DetailsLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DetailsLabelX.Location = New System.Drawing.Point(94, 5)
        Me.DetailsLabelX.Name = "DetailsLabelX"
        Me.DetailsLabelX.Size = New System.Drawing.Size(39, 15)
        Me.DetailsLabelX.TabIndex = 0
        Me.DetailsLabelX.Text = "Details:"
        Me.DetailsLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'DetailsMainTextLabelX
        '
        '
        '
        '
        Me.DetailsMainTextLabelX.BackgroundStyle.Class = ""
        Me.DetailsMainTextLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DetailsMainTextLabelX.Location = New System.Drawing.Point(139, 5)
        Me.DetailsMainTextLabelX.MaximumSize = New System.Drawing.Size(392, 500)
        Me.DetailsMainTextLabelX.Name = "DetailsMainTextLabelX"
        Me.DetailsMainTextLabelX.Size = New System.Drawing.Size(255, 197)
        Me.DetailsMainTextLabelX.TabIndex = 1
        Me.DetailsMainTextLabelX.Text = "Details:"
        Me.DetailsMainTextLabelX.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.DetailsMainTextLabelX.WordWrap = True
        '
        'DetailsSubTextLabelX
        '
        Me.DetailsSubTextLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.DetailsSubTextLabelX.BackgroundStyle.Class = ""
        Me.DetailsSubTextLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DetailsSubTextLabelX.Location = New System.Drawing.Point(403, 5)
        Me.DetailsSubTextLabelX.MaximumSize = New System.Drawing.Size(392, 500)
        Me.DetailsSubTextLabelX.Name = "DetailsSubTextLabelX"
        Me.DetailsSubTextLabelX.Size = New System.Drawing.Size(210, 197)
        Me.DetailsSubTextLabelX.TabIndex = 2
        Me.DetailsSubTextLabelX.Text = "Details:"
        Me.DetailsSubTextLabelX.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.DetailsSubTextLabelX.WordWrap = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OkButton.Location = New System.Drawing.Point(451, 354)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "Ok"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(535, 354)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'UnconditionedSpaceAmbientDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(622, 389)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(570, 194)
        Me.Name = "UnconditionedSpaceAmbientDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ambient Temperature Defaults"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.UnitLoadPanel.ResumeLayout(False)
        Me.UnitLoadPanel.PerformLayout()
        Me.DescriptionPanel.ResumeLayout(False)
        Me.DescriptionPanel.PerformLayout()
        Me.HeatingTempPanel.ResumeLayout(False)
        Me.HeatingTempPanel.PerformLayout()
        Me.CoolingTempPanel.ResumeLayout(False)
        Me.CoolingTempPanel.PerformLayout()
        Me.DetailsPanel.ResumeLayout(False)
        Me.DetailsPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents UnitLoadPanel As System.Windows.Forms.Panel
    Friend WithEvents AreaTypeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DescriptionPanel As System.Windows.Forms.Panel
    Friend WithEvents DescriptionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeatingTempPanel As System.Windows.Forms.Panel
    Friend WithEvents HeatingTemperatureMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents HeatingTemperatureLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailsLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AreaTypeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents DescriptionTextLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DetailsMainTextLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents DetailsSubTextLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingTempPanel As System.Windows.Forms.Panel
    Friend WithEvents CoolingTemperatureLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingTemperatureMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents Line_Panel As DevComponents.DotNetBar.PanelEx
End Class
