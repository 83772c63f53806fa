<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HeadlossCalculatorDialog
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
		Me.CloseButton = New System.Windows.Forms.Button()
		Me.lblTubeType = New DevComponents.DotNetBar.LabelX()
		Me.lblFlowrate = New DevComponents.DotNetBar.LabelX()
		Me.lblLength = New DevComponents.DotNetBar.LabelX()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.GlycolFractionComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
		Me.TubeTypeComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
		Me.lblGlycolFraction = New DevComponents.DotNetBar.LabelX()
		Me.lblFluidTemp = New DevComponents.DotNetBar.LabelX()
		Me.lblDataInput = New DevComponents.DotNetBar.LabelX()
		Me.lblResults = New DevComponents.DotNetBar.LabelX()
		Me.lblDescription = New DevComponents.DotNetBar.LabelX()
		Me.lblHeadLossCalculator = New DevComponents.DotNetBar.LabelX()
		Me.LogoImage = New System.Windows.Forms.PictureBox()
		Me.ResultsMeasureLabel = New Belderio.UI.MeasureLabel()
		Me.FluidTempMeasureTextbox = New Belderio.UI.MeasureInputTextBox()
		Me.FlowRateMeasureTextBox = New Belderio.UI.MeasureInputTextBox()
		Me.LengthMeasureTextbox = New Belderio.UI.MeasureInputTextBox()
		Me.lblHeadLoss = New DevComponents.DotNetBar.LabelX()
		Me.DialogHelpButton = New System.Windows.Forms.Button()
		Me.ResultsMeasureLabel2 = New Belderio.UI.MeasureLabel()
		Me.lblFlowVelocity = New DevComponents.DotNetBar.LabelX()
		Me.FlowVelocityMeasureLabel = New Belderio.UI.MeasureLabel()
		Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
		Me.DebugPanel = New System.Windows.Forms.Panel()
		Me.ReynoldsNumberLabel = New System.Windows.Forms.Label()
		Me.TubeTypeLabel = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.NominalSizeLabel = New System.Windows.Forms.Label()
		Me.IDLabel = New System.Windows.Forms.Label()
		Me.ViscosityLabel = New System.Windows.Forms.Label()
		Me.DensityLabel = New System.Windows.Forms.Label()
		Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
		Me.TubeFamilyComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
		Me.SinglePipeLabelX = New DevComponents.DotNetBar.LabelX()
		CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.DebugPanel.SuspendLayout()
		Me.SuspendLayout()
		'
		'CloseButton
		'
		Me.CloseButton.CausesValidation = False
		Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CloseButton.Location = New System.Drawing.Point(496, 438)
		Me.CloseButton.Name = "CloseButton"
		Me.CloseButton.Size = New System.Drawing.Size(75, 23)
		Me.CloseButton.TabIndex = 6
		Me.CloseButton.Text = "Close"
		Me.CloseButton.UseVisualStyleBackColor = True
		'
		'lblTubeType
		'
		'
		'
		'
		Me.lblTubeType.BackgroundStyle.Class = ""
		Me.lblTubeType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblTubeType.Location = New System.Drawing.Point(100, 148)
		Me.lblTubeType.Name = "lblTubeType"
		Me.lblTubeType.Size = New System.Drawing.Size(103, 23)
		Me.lblTubeType.TabIndex = 1
		Me.lblTubeType.Text = "Tube Type:"
		'
		'lblFlowrate
		'
		'
		'
		'
		Me.lblFlowrate.BackgroundStyle.Class = ""
		Me.lblFlowrate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblFlowrate.Location = New System.Drawing.Point(100, 175)
		Me.lblFlowrate.Name = "lblFlowrate"
		Me.lblFlowrate.Size = New System.Drawing.Size(103, 23)
		Me.lblFlowrate.TabIndex = 5
		Me.lblFlowrate.Text = "Flowrate:"
		'
		'lblLength
		'
		'
		'
		'
		Me.lblLength.BackgroundStyle.Class = ""
		Me.lblLength.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblLength.Location = New System.Drawing.Point(100, 202)
		Me.lblLength.Name = "lblLength"
		Me.lblLength.Size = New System.Drawing.Size(103, 23)
		Me.lblLength.TabIndex = 6
		Me.lblLength.Text = "Length:"
		'
		'Panel1
		'
		Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(584, 77)
		Me.Panel1.TabIndex = 85
		'
		'GlycolFractionComboBox
		'
		Me.GlycolFractionComboBox.DisplayMember = "Text"
		Me.GlycolFractionComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.GlycolFractionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.GlycolFractionComboBox.FormattingEnabled = True
		Me.GlycolFractionComboBox.ItemHeight = 14
		Me.GlycolFractionComboBox.Location = New System.Drawing.Point(212, 231)
		Me.GlycolFractionComboBox.Name = "GlycolFractionComboBox"
		Me.GlycolFractionComboBox.Size = New System.Drawing.Size(250, 20)
		Me.GlycolFractionComboBox.TabIndex = 3
		'
		'TubeTypeComboBox
		'
		Me.TubeTypeComboBox.DisplayMember = "Text"
		Me.TubeTypeComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.TubeTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.TubeTypeComboBox.FormattingEnabled = True
		Me.TubeTypeComboBox.ItemHeight = 14
		Me.TubeTypeComboBox.Location = New System.Drawing.Point(212, 151)
		Me.TubeTypeComboBox.Name = "TubeTypeComboBox"
		Me.TubeTypeComboBox.Size = New System.Drawing.Size(250, 20)
		Me.TubeTypeComboBox.TabIndex = 0
		'
		'lblGlycolFraction
		'
		'
		'
		'
		Me.lblGlycolFraction.BackgroundStyle.Class = ""
		Me.lblGlycolFraction.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblGlycolFraction.Location = New System.Drawing.Point(100, 229)
		Me.lblGlycolFraction.Name = "lblGlycolFraction"
		Me.lblGlycolFraction.Size = New System.Drawing.Size(103, 23)
		Me.lblGlycolFraction.TabIndex = 10
		Me.lblGlycolFraction.Text = "Glycol Fraction:"
		'
		'lblFluidTemp
		'
		'
		'
		'
		Me.lblFluidTemp.BackgroundStyle.Class = ""
		Me.lblFluidTemp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblFluidTemp.Location = New System.Drawing.Point(100, 256)
		Me.lblFluidTemp.Name = "lblFluidTemp"
		Me.lblFluidTemp.Size = New System.Drawing.Size(103, 23)
		Me.lblFluidTemp.TabIndex = 11
		Me.lblFluidTemp.Text = "Fluid Temperature:"
		'
		'lblDataInput
		'
		'
		'
		'
		Me.lblDataInput.BackgroundStyle.Class = ""
		Me.lblDataInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblDataInput.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDataInput.Location = New System.Drawing.Point(35, 92)
		Me.lblDataInput.Name = "lblDataInput"
		Me.lblDataInput.Size = New System.Drawing.Size(279, 23)
		Me.lblDataInput.TabIndex = 41
		Me.lblDataInput.Text = "Data Input"
		'
		'lblResults
		'
		'
		'
		'
		Me.lblResults.BackgroundStyle.Class = ""
		Me.lblResults.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblResults.Location = New System.Drawing.Point(35, 299)
		Me.lblResults.Name = "lblResults"
		Me.lblResults.Size = New System.Drawing.Size(279, 23)
		Me.lblResults.TabIndex = 42
		Me.lblResults.Text = "Results"
		'
		'lblDescription
		'
		Me.lblDescription.BackColor = System.Drawing.Color.White
		'
		'
		'
		Me.lblDescription.BackgroundStyle.Class = ""
		Me.lblDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblDescription.Location = New System.Drawing.Point(35, 39)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(442, 26)
		Me.lblDescription.TabIndex = 43
		Me.lblDescription.Text = "Use this calculator to estimate the head loss for a pipe run by specifying the da" &
    "ta below."
		Me.lblDescription.TextLineAlignment = System.Drawing.StringAlignment.Near
		Me.lblDescription.WordWrap = True
		'
		'lblHeadLossCalculator
		'
		Me.lblHeadLossCalculator.BackColor = System.Drawing.Color.White
		'
		'
		'
		Me.lblHeadLossCalculator.BackgroundStyle.Class = ""
		Me.lblHeadLossCalculator.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblHeadLossCalculator.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHeadLossCalculator.Location = New System.Drawing.Point(35, 15)
		Me.lblHeadLossCalculator.Name = "lblHeadLossCalculator"
		Me.lblHeadLossCalculator.Size = New System.Drawing.Size(279, 23)
		Me.lblHeadLossCalculator.TabIndex = 44
		Me.lblHeadLossCalculator.Text = "Head Loss Calculator"
		'
		'LogoImage
		'
		Me.LogoImage.BackColor = System.Drawing.Color.White
		Me.LogoImage.Location = New System.Drawing.Point(511, 7)
		Me.LogoImage.Name = "LogoImage"
		Me.LogoImage.Size = New System.Drawing.Size(60, 60)
		Me.LogoImage.TabIndex = 45
		Me.LogoImage.TabStop = False
		'
		'ResultsMeasureLabel
		'
		Me.ResultsMeasureLabel.AutoSize = True
		Me.ResultsMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.ResultsMeasureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ResultsMeasureLabel.Location = New System.Drawing.Point(212, 356)
		Me.ResultsMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
		Me.ResultsMeasureLabel.Name = "ResultsMeasureLabel"
		Me.ResultsMeasureLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ResultsMeasureLabel.Size = New System.Drawing.Size(174, 23)
		Me.ResultsMeasureLabel.TabIndex = 5
		'
		'FluidTempMeasureTextbox
		'
		Me.FluidTempMeasureTextbox.AdditionalText = Nothing
		Me.FluidTempMeasureTextbox.AllowEmpty = True
		Me.FluidTempMeasureTextbox.AutoSize = True
		Me.FluidTempMeasureTextbox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.FluidTempMeasureTextbox.Location = New System.Drawing.Point(212, 257)
		Me.FluidTempMeasureTextbox.Margin = New System.Windows.Forms.Padding(0)
		Me.FluidTempMeasureTextbox.Name = "FluidTempMeasureTextbox"
		Me.FluidTempMeasureTextbox.ShowButton = False
		Me.FluidTempMeasureTextbox.ShowUnits = True
		Me.FluidTempMeasureTextbox.Size = New System.Drawing.Size(105, 20)
		Me.FluidTempMeasureTextbox.TabIndex = 4
		Me.FluidTempMeasureTextbox.Template = Nothing
		Me.FluidTempMeasureTextbox.TextBoxWidth = 105
		Me.FluidTempMeasureTextbox.WatermarkColor = System.Drawing.SystemColors.GrayText
		Me.FluidTempMeasureTextbox.WatermarkEnabled = True
		Me.FluidTempMeasureTextbox.WatermarkFont = Nothing
		Me.FluidTempMeasureTextbox.WaterMarkText = ""
		'
		'FlowRateMeasureTextBox
		'
		Me.FlowRateMeasureTextBox.AdditionalText = Nothing
		Me.FlowRateMeasureTextBox.AllowEmpty = True
		Me.FlowRateMeasureTextBox.AutoSize = True
		Me.FlowRateMeasureTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.FlowRateMeasureTextBox.Location = New System.Drawing.Point(212, 178)
		Me.FlowRateMeasureTextBox.Margin = New System.Windows.Forms.Padding(0)
		Me.FlowRateMeasureTextBox.Name = "FlowRateMeasureTextBox"
		Me.FlowRateMeasureTextBox.ShowButton = False
		Me.FlowRateMeasureTextBox.ShowUnits = True
		Me.FlowRateMeasureTextBox.Size = New System.Drawing.Size(105, 20)
		Me.FlowRateMeasureTextBox.TabIndex = 1
		Me.FlowRateMeasureTextBox.Template = Nothing
		Me.FlowRateMeasureTextBox.TextBoxWidth = 105
		Me.FlowRateMeasureTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
		Me.FlowRateMeasureTextBox.WatermarkEnabled = True
		Me.FlowRateMeasureTextBox.WatermarkFont = Nothing
		Me.FlowRateMeasureTextBox.WaterMarkText = ""
		'
		'LengthMeasureTextbox
		'
		Me.LengthMeasureTextbox.AdditionalText = Nothing
		Me.LengthMeasureTextbox.AllowEmpty = True
		Me.LengthMeasureTextbox.AutoSize = True
		Me.LengthMeasureTextbox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.LengthMeasureTextbox.Location = New System.Drawing.Point(212, 204)
		Me.LengthMeasureTextbox.Margin = New System.Windows.Forms.Padding(0)
		Me.LengthMeasureTextbox.Name = "LengthMeasureTextbox"
		Me.LengthMeasureTextbox.ShowButton = False
		Me.LengthMeasureTextbox.ShowUnits = True
		Me.LengthMeasureTextbox.Size = New System.Drawing.Size(105, 20)
		Me.LengthMeasureTextbox.TabIndex = 2
		Me.LengthMeasureTextbox.Template = Nothing
		Me.LengthMeasureTextbox.TextBoxWidth = 105
		Me.LengthMeasureTextbox.WatermarkColor = System.Drawing.SystemColors.GrayText
		Me.LengthMeasureTextbox.WatermarkEnabled = True
		Me.LengthMeasureTextbox.WatermarkFont = Nothing
		Me.LengthMeasureTextbox.WaterMarkText = ""
		'
		'lblHeadLoss
		'
		'
		'
		'
		Me.lblHeadLoss.BackgroundStyle.Class = ""
		Me.lblHeadLoss.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblHeadLoss.Location = New System.Drawing.Point(100, 356)
		Me.lblHeadLoss.Name = "lblHeadLoss"
		Me.lblHeadLoss.Size = New System.Drawing.Size(103, 23)
		Me.lblHeadLoss.TabIndex = 46
		Me.lblHeadLoss.Text = "Head Loss:"
		'
		'DialogHelpButton
		'
		Me.DialogHelpButton.CausesValidation = False
		Me.DialogHelpButton.Location = New System.Drawing.Point(12, 438)
		Me.DialogHelpButton.Name = "DialogHelpButton"
		Me.DialogHelpButton.Size = New System.Drawing.Size(75, 23)
		Me.DialogHelpButton.TabIndex = 7
		Me.DialogHelpButton.Text = "Help"
		Me.DialogHelpButton.UseVisualStyleBackColor = True
		'
		'ResultsMeasureLabel2
		'
		Me.ResultsMeasureLabel2.AutoSize = True
		Me.ResultsMeasureLabel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.ResultsMeasureLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ResultsMeasureLabel2.Location = New System.Drawing.Point(212, 379)
		Me.ResultsMeasureLabel2.Margin = New System.Windows.Forms.Padding(0)
		Me.ResultsMeasureLabel2.Name = "ResultsMeasureLabel2"
		Me.ResultsMeasureLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ResultsMeasureLabel2.Size = New System.Drawing.Size(174, 23)
		Me.ResultsMeasureLabel2.TabIndex = 47
		'
		'lblFlowVelocity
		'
		'
		'
		'
		Me.lblFlowVelocity.BackgroundStyle.Class = ""
		Me.lblFlowVelocity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.lblFlowVelocity.Location = New System.Drawing.Point(100, 333)
		Me.lblFlowVelocity.Name = "lblFlowVelocity"
		Me.lblFlowVelocity.Size = New System.Drawing.Size(103, 23)
		Me.lblFlowVelocity.TabIndex = 49
		Me.lblFlowVelocity.Text = "Flow Velocity:"
		'
		'FlowVelocityMeasureLabel
		'
		Me.FlowVelocityMeasureLabel.AutoSize = True
		Me.FlowVelocityMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.FlowVelocityMeasureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FlowVelocityMeasureLabel.Location = New System.Drawing.Point(212, 333)
		Me.FlowVelocityMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
		Me.FlowVelocityMeasureLabel.Name = "FlowVelocityMeasureLabel"
		Me.FlowVelocityMeasureLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FlowVelocityMeasureLabel.Size = New System.Drawing.Size(174, 23)
		Me.FlowVelocityMeasureLabel.TabIndex = 50
		'
		'DebugPanel
		'
		Me.DebugPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.DebugPanel.Controls.Add(Me.ReynoldsNumberLabel)
		Me.DebugPanel.Controls.Add(Me.TubeTypeLabel)
		Me.DebugPanel.Controls.Add(Me.Label1)
		Me.DebugPanel.Controls.Add(Me.NominalSizeLabel)
		Me.DebugPanel.Controls.Add(Me.IDLabel)
		Me.DebugPanel.Controls.Add(Me.ViscosityLabel)
		Me.DebugPanel.Controls.Add(Me.DensityLabel)
		Me.DebugPanel.Location = New System.Drawing.Point(402, 279)
		Me.DebugPanel.Name = "DebugPanel"
		Me.DebugPanel.Size = New System.Drawing.Size(182, 153)
		Me.DebugPanel.TabIndex = 51
		'
		'ReynoldsNumberLabel
		'
		Me.ReynoldsNumberLabel.Location = New System.Drawing.Point(5, 116)
		Me.ReynoldsNumberLabel.Name = "ReynoldsNumberLabel"
		Me.ReynoldsNumberLabel.Size = New System.Drawing.Size(100, 23)
		Me.ReynoldsNumberLabel.TabIndex = 3
		Me.ReynoldsNumberLabel.Text = "Label2"
		'
		'TubeTypeLabel
		'
		Me.TubeTypeLabel.AutoSize = True
		Me.TubeTypeLabel.Location = New System.Drawing.Point(4, 22)
		Me.TubeTypeLabel.Name = "TubeTypeLabel"
		Me.TubeTypeLabel.Size = New System.Drawing.Size(39, 13)
		Me.TubeTypeLabel.TabIndex = 2
		Me.TubeTypeLabel.Text = "Label1"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(4, 4)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(74, 13)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Debug Info:"
		'
		'NominalSizeLabel
		'
		Me.NominalSizeLabel.AutoSize = True
		Me.NominalSizeLabel.Location = New System.Drawing.Point(4, 98)
		Me.NominalSizeLabel.Name = "NominalSizeLabel"
		Me.NominalSizeLabel.Size = New System.Drawing.Size(39, 13)
		Me.NominalSizeLabel.TabIndex = 0
		Me.NominalSizeLabel.Text = "Label1"
		'
		'IDLabel
		'
		Me.IDLabel.AutoSize = True
		Me.IDLabel.Location = New System.Drawing.Point(4, 81)
		Me.IDLabel.Name = "IDLabel"
		Me.IDLabel.Size = New System.Drawing.Size(39, 13)
		Me.IDLabel.TabIndex = 0
		Me.IDLabel.Text = "Label1"
		'
		'ViscosityLabel
		'
		Me.ViscosityLabel.AutoSize = True
		Me.ViscosityLabel.Location = New System.Drawing.Point(4, 62)
		Me.ViscosityLabel.Name = "ViscosityLabel"
		Me.ViscosityLabel.Size = New System.Drawing.Size(39, 13)
		Me.ViscosityLabel.TabIndex = 0
		Me.ViscosityLabel.Text = "Label1"
		'
		'DensityLabel
		'
		Me.DensityLabel.AutoSize = True
		Me.DensityLabel.Location = New System.Drawing.Point(4, 42)
		Me.DensityLabel.Name = "DensityLabel"
		Me.DensityLabel.Size = New System.Drawing.Size(39, 13)
		Me.DensityLabel.TabIndex = 0
		Me.DensityLabel.Text = "Label1"
		'
		'LabelX1
		'
		'
		'
		'
		Me.LabelX1.BackgroundStyle.Class = ""
		Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.LabelX1.Location = New System.Drawing.Point(100, 121)
		Me.LabelX1.Name = "LabelX1"
		Me.LabelX1.Size = New System.Drawing.Size(103, 23)
		Me.LabelX1.TabIndex = 52
		Me.LabelX1.Text = "Tube Family:"
		'
		'TubeFamilyComboBoxEx
		'
		Me.TubeFamilyComboBoxEx.DisplayMember = "Text"
		Me.TubeFamilyComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.TubeFamilyComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.TubeFamilyComboBoxEx.FormattingEnabled = True
		Me.TubeFamilyComboBoxEx.ItemHeight = 14
		Me.TubeFamilyComboBoxEx.Location = New System.Drawing.Point(212, 124)
		Me.TubeFamilyComboBoxEx.Name = "TubeFamilyComboBoxEx"
		Me.TubeFamilyComboBoxEx.Size = New System.Drawing.Size(250, 20)
		Me.TubeFamilyComboBoxEx.Style = CType(8, DevComponents.DotNetBar.eDotNetBarStyle)
		Me.TubeFamilyComboBoxEx.TabIndex = 53
		'
		'SinglePipeLabelX
		'
		'
		'
		'
		Me.SinglePipeLabelX.BackgroundStyle.Class = ""
		Me.SinglePipeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.SinglePipeLabelX.Location = New System.Drawing.Point(100, 409)
		Me.SinglePipeLabelX.Name = "SinglePipeLabelX"
		Me.SinglePipeLabelX.Size = New System.Drawing.Size(342, 23)
		Me.SinglePipeLabelX.TabIndex = 87
		Me.SinglePipeLabelX.Text = "Note: Head losses and lengths are for single pipe or one-way runs."
		'
		'HeadlossCalculatorDialog
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.CancelButton = Me.CloseButton
		Me.ClientSize = New System.Drawing.Size(583, 470)
		Me.Controls.Add(Me.SinglePipeLabelX)
		Me.Controls.Add(Me.TubeFamilyComboBoxEx)
		Me.Controls.Add(Me.LabelX1)
		Me.Controls.Add(Me.FlowVelocityMeasureLabel)
		Me.Controls.Add(Me.lblFlowVelocity)
		Me.Controls.Add(Me.ResultsMeasureLabel2)
		Me.Controls.Add(Me.DialogHelpButton)
		Me.Controls.Add(Me.lblHeadLoss)
		Me.Controls.Add(Me.LogoImage)
		Me.Controls.Add(Me.lblHeadLossCalculator)
		Me.Controls.Add(Me.lblDescription)
		Me.Controls.Add(Me.lblResults)
		Me.Controls.Add(Me.lblDataInput)
		Me.Controls.Add(Me.ResultsMeasureLabel)
		Me.Controls.Add(Me.lblFluidTemp)
		Me.Controls.Add(Me.lblGlycolFraction)
		Me.Controls.Add(Me.TubeTypeComboBox)
		Me.Controls.Add(Me.GlycolFractionComboBox)
		Me.Controls.Add(Me.lblLength)
		Me.Controls.Add(Me.lblFlowrate)
		Me.Controls.Add(Me.FluidTempMeasureTextbox)
		Me.Controls.Add(Me.FlowRateMeasureTextBox)
		Me.Controls.Add(Me.LengthMeasureTextbox)
		Me.Controls.Add(Me.lblTubeType)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.CloseButton)
		Me.Controls.Add(Me.DebugPanel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.BelderioHelpProvider1.SetHelpKeyword(Me, "SettingsTools/Head_Loss_Calculator.htm")
		Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "HeadlossCalculatorDialog"
		Me.BelderioHelpProvider1.SetShowHelp(Me, True)
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Head Loss Calculator"
		CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).EndInit()
		Me.DebugPanel.ResumeLayout(False)
		Me.DebugPanel.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents lblTubeType As DevComponents.DotNetBar.LabelX
    Friend WithEvents LengthMeasureTextbox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents FlowRateMeasureTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents FluidTempMeasureTextbox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents lblFlowrate As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblLength As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GlycolFractionComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TubeTypeComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblGlycolFraction As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblFluidTemp As DevComponents.DotNetBar.LabelX
    Friend WithEvents ResultsMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents lblDataInput As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblResults As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblDescription As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblHeadLossCalculator As DevComponents.DotNetBar.LabelX
    Friend WithEvents LogoImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblHeadLoss As DevComponents.DotNetBar.LabelX
    Friend WithEvents DialogHelpButton As System.Windows.Forms.Button
    Friend WithEvents ResultsMeasureLabel2 As Belderio.UI.MeasureLabel
    Friend WithEvents lblFlowVelocity As DevComponents.DotNetBar.LabelX
    Friend WithEvents FlowVelocityMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents DebugPanel As System.Windows.Forms.Panel
    Friend WithEvents ViscosityLabel As System.Windows.Forms.Label
    Friend WithEvents DensityLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents IDLabel As System.Windows.Forms.Label
    Friend WithEvents NominalSizeLabel As System.Windows.Forms.Label
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubeFamilyComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TubeTypeLabel As System.Windows.Forms.Label
    Friend WithEvents SinglePipeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ReynoldsNumberLabel As System.Windows.Forms.Label
End Class
