Namespace PropertyControls
Partial Class HeatingSystemControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.WizardPageHeatingSystem = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelHeatingSystems = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.lblHeating = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelCalculationOptions = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.RadioButtonManualHeatloss = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.RadioButtonCoolingAndHeating = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.RadioButtonHeatingOnly = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBoxManualWithCalcBackloss = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TableLayoutPanelHeatlossMethods = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelResidentialCalcMethod = New DevComponents.DotNetBar.LabelX()
        Me.PanelHeatLossMethodSelection = New System.Windows.Forms.Panel()
        Me.TableLayoutPanelHeatlossMethodSelection = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.DisclaimerLink = New DevComponents.DotNetBar.LabelX()
        Me.PictureBoxHeatlossMethod = New System.Windows.Forms.PictureBox()
        Me.UpdateCalculationsPanel = New DevComponents.DotNetBar.PanelEx()
        Me.UpgradeCalcsButton = New System.Windows.Forms.Button()
        Me.UpdateCalcsLabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelRadiantSystemTypes = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelRadiantSystemTypes = New DevComponents.DotNetBar.LabelX()
        Me.RadiantSystemSettingsControl = New Belderio.LoopCAD.PropertyControls.RadiantSystemTypesControl()
        Me.TableLayoutPanelSystemOptionsContainer = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelSystemOptionsTitle = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelSystemOptions = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.ForcedAirSizingPanel = New System.Windows.Forms.Panel()
        Me.HeatingCFMLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingCFMLabelX = New DevComponents.DotNetBar.LabelX()
        Me.HeatingDeltaTLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingDeltaTLabelX = New DevComponents.DotNetBar.LabelX()
        Me.HeatingDeltaTMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.CoolingDeltaTMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.CoolingCFMMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.HeatingCFMMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.SpecifyEquipmentDeltaTCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.SpecifyBlowerCFMCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.AutomaticCoolingDeltaTCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.BlowerLoadTableLayoutPanel = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.BlowerLoadCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.BlowerLoadMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.ForcedAirSizingLabelMJ = New DevComponents.DotNetBar.LabelX()
        Me.CalculateAirFlowCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ForcedAirSizingLabel = New DevComponents.DotNetBar.LabelX()
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad = New Belderio.UI.MeasureInputTextBox()
        Me.AtmosphericCombustTableLayoutPanel = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.AtmosphericCombustLabelX = New DevComponents.DotNetBar.LabelX()
        Me.AtmosphericCombustMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.AtmosphericCombustCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.WinterHumidCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelSensibleCoolingLoad = New DevComponents.DotNetBar.LabelX()
        Me.lblPrimHeatingType = New DevComponents.DotNetBar.LabelX()
        Me.PrimaryHeatingTypeCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblSecondaryHeating = New DevComponents.DotNetBar.LabelX()
        Me.UnitLoadBasementInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.UnitLoadBelowLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SecondaryHeatingTypeCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.UnitLoadAboveGradeInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.UnitLoadAboveLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingSystemTypeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.CoolingSystemTypeLabel = New DevComponents.DotNetBar.LabelX()
        Me.WizardPageHeatingSystem.SuspendLayout()
        Me.TableLayoutPanelHeatingSystems.SuspendLayout()
        Me.TableLayoutPanelCalculationOptions.SuspendLayout()
        Me.TableLayoutPanelHeatlossMethods.SuspendLayout()
        Me.PanelHeatLossMethodSelection.SuspendLayout()
        Me.TableLayoutPanelHeatlossMethodSelection.SuspendLayout()
        CType(Me.PictureBoxHeatlossMethod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UpdateCalculationsPanel.SuspendLayout()
        Me.TableLayoutPanelRadiantSystemTypes.SuspendLayout()
        Me.TableLayoutPanelSystemOptionsContainer.SuspendLayout()
        Me.TableLayoutPanelSystemOptions.SuspendLayout()
        Me.ForcedAirSizingPanel.SuspendLayout()
        Me.BlowerLoadTableLayoutPanel.SuspendLayout()
        Me.AtmosphericCombustTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageHeatingSystem
        '
        Me.WizardPageHeatingSystem.AntiAlias = False
        Me.WizardPageHeatingSystem.AutoSize = True
        Me.WizardPageHeatingSystem.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageHeatingSystem.Controls.Add(Me.TableLayoutPanelHeatingSystems)
        Me.WizardPageHeatingSystem.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageHeatingSystem.Margin = New System.Windows.Forms.Padding(0)
        Me.WizardPageHeatingSystem.Name = "WizardPageHeatingSystem"
        Me.WizardPageHeatingSystem.PageDescription = "Setup the heating system and the infiltration settings."
        Me.WizardPageHeatingSystem.PageTitle = "Heating && Cooling"
        Me.WizardPageHeatingSystem.Size = New System.Drawing.Size(694, 865)
        '
        '
        '
        Me.WizardPageHeatingSystem.Style.Class = ""
        Me.WizardPageHeatingSystem.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageHeatingSystem.StyleMouseDown.Class = ""
        Me.WizardPageHeatingSystem.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageHeatingSystem.StyleMouseOver.Class = ""
        Me.WizardPageHeatingSystem.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageHeatingSystem.TabIndex = 11
        '
        'TableLayoutPanelHeatingSystems
        '
        Me.TableLayoutPanelHeatingSystems.AutoSize = True
        Me.TableLayoutPanelHeatingSystems.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelHeatingSystems.ColumnCount = 1
        Me.TableLayoutPanelHeatingSystems.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.lblHeating, 0, 0)
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.TableLayoutPanelCalculationOptions, 0, 2)
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.TableLayoutPanelHeatlossMethods, 0, 3)
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.TableLayoutPanelRadiantSystemTypes, 0, 1)
        Me.TableLayoutPanelHeatingSystems.Controls.Add(Me.TableLayoutPanelSystemOptionsContainer, 0, 4)
        Me.TableLayoutPanelHeatingSystems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelHeatingSystems.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelHeatingSystems.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelHeatingSystems.Name = "TableLayoutPanelHeatingSystems"
        Me.TableLayoutPanelHeatingSystems.RowCount = 5
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatingSystems.Size = New System.Drawing.Size(694, 865)
        Me.TableLayoutPanelHeatingSystems.TabIndex = 84
        '
        'lblHeating
        '
        Me.lblHeating.AutoSize = True
        '
        '
        '
        Me.lblHeating.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.lblHeating.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.Separator
        Me.lblHeating.BackgroundStyle.Class = ""
        Me.lblHeating.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblHeating.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeating.Location = New System.Drawing.Point(3, 3)
        Me.lblHeating.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lblHeating.Name = "lblHeating"
        Me.lblHeating.Size = New System.Drawing.Size(147, 21)
        Me.lblHeating.TabIndex = 69
        Me.lblHeating.Text = "Heating && Cooling"
        '
        'TableLayoutPanelCalculationOptions
        '
        Me.TableLayoutPanelCalculationOptions.AutoSize = True
        Me.TableLayoutPanelCalculationOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelCalculationOptions.ColumnCount = 2
        Me.TableLayoutPanelCalculationOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelCalculationOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelCalculationOptions.Controls.Add(Me.RadioButtonManualHeatloss, 0, 3)
        Me.TableLayoutPanelCalculationOptions.Controls.Add(Me.RadioButtonCoolingAndHeating, 0, 2)
        Me.TableLayoutPanelCalculationOptions.Controls.Add(Me.RadioButtonHeatingOnly, 0, 1)
        Me.TableLayoutPanelCalculationOptions.Controls.Add(Me.LabelX3, 0, 0)
        Me.TableLayoutPanelCalculationOptions.Controls.Add(Me.CheckBoxManualWithCalcBackloss, 1, 3)
        Me.TableLayoutPanelCalculationOptions.Location = New System.Drawing.Point(20, 131)
        Me.TableLayoutPanelCalculationOptions.Margin = New System.Windows.Forms.Padding(20, 0, 0, 15)
        Me.TableLayoutPanelCalculationOptions.Name = "TableLayoutPanelCalculationOptions"
        Me.TableLayoutPanelCalculationOptions.RowCount = 4
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelCalculationOptions.Size = New System.Drawing.Size(518, 94)
        Me.TableLayoutPanelCalculationOptions.TabIndex = 1
        '
        'RadioButtonManualHeatloss
        '
        Me.RadioButtonManualHeatloss.AutoSize = True
        '
        '
        '
        Me.RadioButtonManualHeatloss.BackgroundStyle.Class = ""
        Me.RadioButtonManualHeatloss.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonManualHeatloss.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonManualHeatloss.Location = New System.Drawing.Point(20, 72)
        Me.RadioButtonManualHeatloss.Margin = New System.Windows.Forms.Padding(20, 5, 3, 3)
        Me.RadioButtonManualHeatloss.Name = "RadioButtonManualHeatloss"
        Me.RadioButtonManualHeatloss.Size = New System.Drawing.Size(168, 15)
        Me.RadioButtonManualHeatloss.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.RadioButtonManualHeatloss.TabIndex = 4
        Me.RadioButtonManualHeatloss.TabStop = False
        Me.RadioButtonManualHeatloss.Text = "Manually Input Heating Loads"
        '
        'RadioButtonCoolingAndHeating
        '
        Me.RadioButtonCoolingAndHeating.AutoSize = True
        '
        '
        '
        Me.RadioButtonCoolingAndHeating.BackgroundStyle.Class = ""
        Me.RadioButtonCoolingAndHeating.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonCoolingAndHeating.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonCoolingAndHeating.Location = New System.Drawing.Point(20, 49)
        Me.RadioButtonCoolingAndHeating.Margin = New System.Windows.Forms.Padding(20, 5, 3, 3)
        Me.RadioButtonCoolingAndHeating.Name = "RadioButtonCoolingAndHeating"
        Me.RadioButtonCoolingAndHeating.Size = New System.Drawing.Size(277, 15)
        Me.RadioButtonCoolingAndHeating.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.RadioButtonCoolingAndHeating.TabIndex = 3
        Me.RadioButtonCoolingAndHeating.TabStop = False
        Me.RadioButtonCoolingAndHeating.Text = "Cooling and Heating Load Calculations (Residential)"
        '
        'RadioButtonHeatingOnly
        '
        Me.RadioButtonHeatingOnly.AutoSize = True
        '
        '
        '
        Me.RadioButtonHeatingOnly.BackgroundStyle.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.RadioButtonHeatingOnly.BackgroundStyle.Class = ""
        Me.RadioButtonHeatingOnly.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonHeatingOnly.BackgroundStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Far
        Me.RadioButtonHeatingOnly.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonHeatingOnly.Location = New System.Drawing.Point(20, 26)
        Me.RadioButtonHeatingOnly.Margin = New System.Windows.Forms.Padding(20, 5, 3, 3)
        Me.RadioButtonHeatingOnly.Name = "RadioButtonHeatingOnly"
        Me.RadioButtonHeatingOnly.Size = New System.Drawing.Size(216, 15)
        Me.RadioButtonHeatingOnly.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.RadioButtonHeatingOnly.TabIndex = 2
        Me.RadioButtonHeatingOnly.TabStop = False
        Me.RadioButtonHeatingOnly.Text = "Heating Load Calculations (Residential)"
        '
        'LabelX3
        '
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX3.Location = New System.Drawing.Point(3, 3)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(130, 15)
        Me.LabelX3.TabIndex = 83
        Me.LabelX3.Text = "Load Calculation Options"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CheckBoxManualWithCalcBackloss
        '
        Me.CheckBoxManualWithCalcBackloss.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxManualWithCalcBackloss.AutoSize = True
        '
        '
        '
        Me.CheckBoxManualWithCalcBackloss.BackgroundStyle.Class = ""
        Me.CheckBoxManualWithCalcBackloss.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxManualWithCalcBackloss.Location = New System.Drawing.Point(306, 73)
        Me.CheckBoxManualWithCalcBackloss.Margin = New System.Windows.Forms.Padding(6, 6, 3, 6)
        Me.CheckBoxManualWithCalcBackloss.Name = "CheckBoxManualWithCalcBackloss"
        Me.CheckBoxManualWithCalcBackloss.Size = New System.Drawing.Size(209, 15)
        Me.CheckBoxManualWithCalcBackloss.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.CheckBoxManualWithCalcBackloss.TabIndex = 84
        Me.CheckBoxManualWithCalcBackloss.Text = "Calculate backlosses using CSA-F280"
        '
        'TableLayoutPanelHeatlossMethods
        '
        Me.TableLayoutPanelHeatlossMethods.AutoSize = True
        Me.TableLayoutPanelHeatlossMethods.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelHeatlossMethods.ColumnCount = 2
        Me.TableLayoutPanelHeatlossMethods.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelHeatlossMethods.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelHeatlossMethods.Controls.Add(Me.LabelResidentialCalcMethod, 0, 0)
        Me.TableLayoutPanelHeatlossMethods.Controls.Add(Me.PanelHeatLossMethodSelection, 1, 1)
        Me.TableLayoutPanelHeatlossMethods.Location = New System.Drawing.Point(20, 240)
        Me.TableLayoutPanelHeatlossMethods.Margin = New System.Windows.Forms.Padding(20, 0, 0, 15)
        Me.TableLayoutPanelHeatlossMethods.Name = "TableLayoutPanelHeatlossMethods"
        Me.TableLayoutPanelHeatlossMethods.RowCount = 2
        Me.TableLayoutPanelHeatlossMethods.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatlossMethods.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatlossMethods.Size = New System.Drawing.Size(674, 135)
        Me.TableLayoutPanelHeatlossMethods.TabIndex = 5
        '
        'LabelResidentialCalcMethod
        '
        Me.LabelResidentialCalcMethod.AutoSize = True
        '
        '
        '
        Me.LabelResidentialCalcMethod.BackgroundStyle.Class = ""
        Me.LabelResidentialCalcMethod.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelResidentialCalcMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelResidentialCalcMethod.Location = New System.Drawing.Point(3, 5)
        Me.LabelResidentialCalcMethod.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.LabelResidentialCalcMethod.Name = "LabelResidentialCalcMethod"
        Me.LabelResidentialCalcMethod.Size = New System.Drawing.Size(166, 15)
        Me.LabelResidentialCalcMethod.TabIndex = 83
        Me.LabelResidentialCalcMethod.Text = "Residential Calculation Methods"
        Me.LabelResidentialCalcMethod.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'PanelHeatLossMethodSelection
        '
        Me.PanelHeatLossMethodSelection.AutoSize = True
        Me.PanelHeatLossMethodSelection.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelHeatLossMethodSelection.Controls.Add(Me.TableLayoutPanelHeatlossMethodSelection)
        Me.PanelHeatLossMethodSelection.Location = New System.Drawing.Point(175, 26)
        Me.PanelHeatLossMethodSelection.Name = "PanelHeatLossMethodSelection"
        Me.PanelHeatLossMethodSelection.Size = New System.Drawing.Size(496, 106)
        Me.PanelHeatLossMethodSelection.TabIndex = 85
        '
        'TableLayoutPanelHeatlossMethodSelection
        '
        Me.TableLayoutPanelHeatlossMethodSelection.AutoSize = True
        Me.TableLayoutPanelHeatlossMethodSelection.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelHeatlossMethodSelection.ColumnCount = 2
        Me.TableLayoutPanelHeatlossMethodSelection.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelHeatlossMethodSelection.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelHeatlossMethodSelection.Controls.Add(Me.DisclaimerLink, 0, 1)
        Me.TableLayoutPanelHeatlossMethodSelection.Controls.Add(Me.PictureBoxHeatlossMethod, 0, 0)
        Me.TableLayoutPanelHeatlossMethodSelection.Controls.Add(Me.UpdateCalculationsPanel, 1, 0)
        Me.TableLayoutPanelHeatlossMethodSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelHeatlossMethodSelection.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelHeatlossMethodSelection.Name = "TableLayoutPanelHeatlossMethodSelection"
        Me.TableLayoutPanelHeatlossMethodSelection.RowCount = 3
        Me.TableLayoutPanelHeatlossMethodSelection.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatlossMethodSelection.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatlossMethodSelection.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelHeatlossMethodSelection.Size = New System.Drawing.Size(496, 106)
        Me.TableLayoutPanelHeatlossMethodSelection.TabIndex = 84
        '
        'DisclaimerLink
        '
        Me.DisclaimerLink.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DisclaimerLink.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.DisclaimerLink.BackgroundStyle.Class = ""
        Me.DisclaimerLink.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DisclaimerLink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DisclaimerLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisclaimerLink.Location = New System.Drawing.Point(0, 50)
        Me.DisclaimerLink.Margin = New System.Windows.Forms.Padding(0)
        Me.DisclaimerLink.Name = "DisclaimerLink"
        Me.DisclaimerLink.PaddingRight = 3
        Me.DisclaimerLink.Size = New System.Drawing.Size(185, 13)
        Me.DisclaimerLink.TabIndex = 79
        Me.DisclaimerLink.Text = "Disclaimer"
        Me.DisclaimerLink.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'PictureBoxHeatlossMethod
        '
        Me.PictureBoxHeatlossMethod.BackColor = System.Drawing.Color.White
        Me.PictureBoxHeatlossMethod.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxHeatlossMethod.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxHeatlossMethod.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxHeatlossMethod.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBoxHeatlossMethod.Name = "PictureBoxHeatlossMethod"
        Me.PictureBoxHeatlossMethod.Padding = New System.Windows.Forms.Padding(3)
        Me.PictureBoxHeatlossMethod.Size = New System.Drawing.Size(185, 50)
        Me.PictureBoxHeatlossMethod.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxHeatlossMethod.TabIndex = 0
        Me.PictureBoxHeatlossMethod.TabStop = False
        '
        'UpdateCalculationsPanel
        '
        Me.UpdateCalculationsPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.UpdateCalculationsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.UpdateCalculationsPanel.Controls.Add(Me.UpgradeCalcsButton)
        Me.UpdateCalculationsPanel.Controls.Add(Me.UpdateCalcsLabelX2)
        Me.UpdateCalculationsPanel.Controls.Add(Me.LabelX2)
        Me.UpdateCalculationsPanel.Location = New System.Drawing.Point(243, 3)
        Me.UpdateCalculationsPanel.Margin = New System.Windows.Forms.Padding(58, 3, 3, 3)
        Me.UpdateCalculationsPanel.Name = "UpdateCalculationsPanel"
        Me.TableLayoutPanelHeatlossMethodSelection.SetRowSpan(Me.UpdateCalculationsPanel, 3)
        Me.UpdateCalculationsPanel.Size = New System.Drawing.Size(250, 100)
        '
        '
        '
        Me.UpdateCalculationsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.UpdateCalculationsPanel.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.UpdateCalculationsPanel.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.UpdateCalculationsPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.UpdateCalculationsPanel.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.UpdateCalculationsPanel.Style.CornerDiameter = 6
        Me.UpdateCalculationsPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.UpdateCalculationsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.UpdateCalculationsPanel.Style.GradientAngle = 90
        Me.UpdateCalculationsPanel.TabIndex = 85
        '
        'UpgradeCalcsButton
        '
        Me.UpgradeCalcsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpgradeCalcsButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UpgradeCalcsButton.Location = New System.Drawing.Point(166, 68)
        Me.UpgradeCalcsButton.Name = "UpgradeCalcsButton"
        Me.UpgradeCalcsButton.Size = New System.Drawing.Size(75, 23)
        Me.UpgradeCalcsButton.TabIndex = 2
        Me.UpgradeCalcsButton.Text = "Update"
        Me.UpgradeCalcsButton.UseVisualStyleBackColor = True
        '
        'UpdateCalcsLabelX2
        '
        Me.UpdateCalcsLabelX2.AutoSize = True
        '
        '
        '
        Me.UpdateCalcsLabelX2.BackgroundStyle.Class = ""
        Me.UpdateCalcsLabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UpdateCalcsLabelX2.ForeColor = System.Drawing.Color.Black
        Me.UpdateCalcsLabelX2.Location = New System.Drawing.Point(7, 24)
        Me.UpdateCalcsLabelX2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 34)
        Me.UpdateCalcsLabelX2.MaximumSize = New System.Drawing.Size(241, 80)
        Me.UpdateCalcsLabelX2.Name = "UpdateCalcsLabelX2"
        Me.UpdateCalcsLabelX2.Size = New System.Drawing.Size(241, 42)
        Me.UpdateCalcsLabelX2.TabIndex = 3
        Me.UpdateCalcsLabelX2.Text = "Your current project is using out dated load calculations.  You can update to the" &
    " latest method by clicking the 'Update' button."
        Me.UpdateCalcsLabelX2.WordWrap = True
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(7, 6)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(161, 18)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "Update Load Calculations"
        '
        'TableLayoutPanelRadiantSystemTypes
        '
        Me.TableLayoutPanelRadiantSystemTypes.AutoSize = True
        Me.TableLayoutPanelRadiantSystemTypes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelRadiantSystemTypes.ColumnCount = 1
        Me.TableLayoutPanelRadiantSystemTypes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelRadiantSystemTypes.Controls.Add(Me.LabelRadiantSystemTypes, 0, 0)
        Me.TableLayoutPanelRadiantSystemTypes.Controls.Add(Me.RadiantSystemSettingsControl, 0, 1)
        Me.TableLayoutPanelRadiantSystemTypes.Location = New System.Drawing.Point(20, 37)
        Me.TableLayoutPanelRadiantSystemTypes.Margin = New System.Windows.Forms.Padding(20, 3, 3, 15)
        Me.TableLayoutPanelRadiantSystemTypes.Name = "TableLayoutPanelRadiantSystemTypes"
        Me.TableLayoutPanelRadiantSystemTypes.RowCount = 2
        Me.TableLayoutPanelRadiantSystemTypes.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantSystemTypes.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelRadiantSystemTypes.Size = New System.Drawing.Size(308, 79)
        Me.TableLayoutPanelRadiantSystemTypes.TabIndex = 85
        '
        'LabelRadiantSystemTypes
        '
        Me.LabelRadiantSystemTypes.AutoSize = True
        '
        '
        '
        Me.LabelRadiantSystemTypes.BackgroundStyle.Class = ""
        Me.LabelRadiantSystemTypes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelRadiantSystemTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRadiantSystemTypes.Location = New System.Drawing.Point(3, 3)
        Me.LabelRadiantSystemTypes.Name = "LabelRadiantSystemTypes"
        Me.LabelRadiantSystemTypes.Size = New System.Drawing.Size(117, 15)
        Me.LabelRadiantSystemTypes.TabIndex = 84
        Me.LabelRadiantSystemTypes.Text = "Radiant System Types"
        Me.LabelRadiantSystemTypes.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RadiantSystemSettingsControl
        '
        Me.RadiantSystemSettingsControl.AutoSize = True
        Me.RadiantSystemSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RadiantSystemSettingsControl.BackColor = System.Drawing.Color.Transparent
        Me.RadiantSystemSettingsControl.DisplayTitle = False
        Me.RadiantSystemSettingsControl.Location = New System.Drawing.Point(3, 24)
        Me.RadiantSystemSettingsControl.Name = "RadiantSystemSettingsControl"
        Me.RadiantSystemSettingsControl.Size = New System.Drawing.Size(302, 52)
        Me.RadiantSystemSettingsControl.TabIndex = 84
        '
        'TableLayoutPanelSystemOptionsContainer
        '
        Me.TableLayoutPanelSystemOptionsContainer.AutoSize = True
        Me.TableLayoutPanelSystemOptionsContainer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelSystemOptionsContainer.ColumnCount = 1
        Me.TableLayoutPanelSystemOptionsContainer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelSystemOptionsContainer.Controls.Add(Me.LabelSystemOptionsTitle, 0, 0)
        Me.TableLayoutPanelSystemOptionsContainer.Controls.Add(Me.TableLayoutPanelSystemOptions, 0, 1)
        Me.TableLayoutPanelSystemOptionsContainer.Location = New System.Drawing.Point(20, 390)
        Me.TableLayoutPanelSystemOptionsContainer.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.TableLayoutPanelSystemOptionsContainer.Name = "TableLayoutPanelSystemOptionsContainer"
        Me.TableLayoutPanelSystemOptionsContainer.RowCount = 2
        Me.TableLayoutPanelSystemOptionsContainer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptionsContainer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptionsContainer.Size = New System.Drawing.Size(635, 475)
        Me.TableLayoutPanelSystemOptionsContainer.TabIndex = 86
        '
        'LabelSystemOptionsTitle
        '
        Me.LabelSystemOptionsTitle.AutoSize = True
        '
        '
        '
        Me.LabelSystemOptionsTitle.BackgroundStyle.Class = ""
        Me.LabelSystemOptionsTitle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSystemOptionsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSystemOptionsTitle.Location = New System.Drawing.Point(3, 5)
        Me.LabelSystemOptionsTitle.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.LabelSystemOptionsTitle.Name = "LabelSystemOptionsTitle"
        Me.LabelSystemOptionsTitle.Size = New System.Drawing.Size(85, 15)
        Me.LabelSystemOptionsTitle.TabIndex = 82
        Me.LabelSystemOptionsTitle.Text = "System Settings"
        Me.LabelSystemOptionsTitle.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TableLayoutPanelSystemOptions
        '
        Me.TableLayoutPanelSystemOptions.AutoSize = True
        Me.TableLayoutPanelSystemOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelSystemOptions.ColumnCount = 2
        Me.TableLayoutPanelSystemOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanelSystemOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.ForcedAirSizingPanel, 1, 10)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.BlowerLoadTableLayoutPanel, 1, 8)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.ForcedAirSizingLabelMJ, 0, 10)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.CalculateAirFlowCheckBoxX, 1, 9)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.ForcedAirSizingLabel, 0, 9)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.MeasureInputTextBoxUnitSensibleCoolingLoad, 1, 5)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.AtmosphericCombustTableLayoutPanel, 1, 7)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.WinterHumidCheckBoxX, 1, 6)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.LabelSensibleCoolingLoad, 0, 5)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.lblPrimHeatingType, 0, 0)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.PrimaryHeatingTypeCombo, 1, 0)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.lblSecondaryHeating, 0, 1)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.UnitLoadBasementInputBox, 1, 4)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.UnitLoadBelowLabelX, 0, 4)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.SecondaryHeatingTypeCombo, 1, 1)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.UnitLoadAboveGradeInputBox, 1, 3)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.UnitLoadAboveLabelX, 0, 3)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.CoolingSystemTypeComboBoxEx, 1, 2)
        Me.TableLayoutPanelSystemOptions.Controls.Add(Me.CoolingSystemTypeLabel, 0, 2)
        Me.TableLayoutPanelSystemOptions.Location = New System.Drawing.Point(0, 25)
        Me.TableLayoutPanelSystemOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelSystemOptions.Name = "TableLayoutPanelSystemOptions"
        Me.TableLayoutPanelSystemOptions.RowCount = 11
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSystemOptions.Size = New System.Drawing.Size(635, 450)
        Me.TableLayoutPanelSystemOptions.TabIndex = 83
        '
        'ForcedAirSizingPanel
        '
        Me.ForcedAirSizingPanel.Controls.Add(Me.HeatingCFMLabelX)
        Me.ForcedAirSizingPanel.Controls.Add(Me.CoolingCFMLabelX)
        Me.ForcedAirSizingPanel.Controls.Add(Me.HeatingDeltaTLabelX)
        Me.ForcedAirSizingPanel.Controls.Add(Me.CoolingDeltaTLabelX)
        Me.ForcedAirSizingPanel.Controls.Add(Me.HeatingDeltaTMeasureInputTextBox)
        Me.ForcedAirSizingPanel.Controls.Add(Me.CoolingDeltaTMeasureInputTextBox)
        Me.ForcedAirSizingPanel.Controls.Add(Me.CoolingCFMMeasureInputTextBox)
        Me.ForcedAirSizingPanel.Controls.Add(Me.HeatingCFMMeasureInputTextBox)
        Me.ForcedAirSizingPanel.Controls.Add(Me.SpecifyEquipmentDeltaTCheckBoxX)
        Me.ForcedAirSizingPanel.Controls.Add(Me.SpecifyBlowerCFMCheckBoxX)
        Me.ForcedAirSizingPanel.Controls.Add(Me.AutomaticCoolingDeltaTCheckBoxX)
        Me.ForcedAirSizingPanel.Location = New System.Drawing.Point(203, 284)
        Me.ForcedAirSizingPanel.Name = "ForcedAirSizingPanel"
        Me.ForcedAirSizingPanel.Size = New System.Drawing.Size(429, 163)
        Me.ForcedAirSizingPanel.TabIndex = 195
        '
        'HeatingCFMLabelX
        '
        Me.HeatingCFMLabelX.AutoSize = True
        '
        '
        '
        Me.HeatingCFMLabelX.BackgroundStyle.Class = ""
        Me.HeatingCFMLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingCFMLabelX.Location = New System.Drawing.Point(64, 117)
        Me.HeatingCFMLabelX.Name = "HeatingCFMLabelX"
        Me.HeatingCFMLabelX.Size = New System.Drawing.Size(89, 15)
        Me.HeatingCFMLabelX.TabIndex = 5
        Me.HeatingCFMLabelX.Text = "Heating Capacity:"
        Me.HeatingCFMLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoolingCFMLabelX
        '
        Me.CoolingCFMLabelX.AutoSize = True
        '
        '
        '
        Me.CoolingCFMLabelX.BackgroundStyle.Class = ""
        Me.CoolingCFMLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingCFMLabelX.Location = New System.Drawing.Point(65, 138)
        Me.CoolingCFMLabelX.Name = "CoolingCFMLabelX"
        Me.CoolingCFMLabelX.Size = New System.Drawing.Size(89, 15)
        Me.CoolingCFMLabelX.TabIndex = 4
        Me.CoolingCFMLabelX.Text = "Cooling Capacity:"
        Me.CoolingCFMLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'HeatingDeltaTLabelX
        '
        Me.HeatingDeltaTLabelX.AutoSize = True
        '
        '
        '
        Me.HeatingDeltaTLabelX.BackgroundStyle.Class = ""
        Me.HeatingDeltaTLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingDeltaTLabelX.Location = New System.Drawing.Point(92, 26)
        Me.HeatingDeltaTLabelX.Name = "HeatingDeltaTLabelX"
        Me.HeatingDeltaTLabelX.Size = New System.Drawing.Size(61, 15)
        Me.HeatingDeltaTLabelX.TabIndex = 5
        Me.HeatingDeltaTLabelX.Text = "Heating ΔT:"
        Me.HeatingDeltaTLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoolingDeltaTLabelX
        '
        Me.CoolingDeltaTLabelX.AutoSize = True
        '
        '
        '
        Me.CoolingDeltaTLabelX.BackgroundStyle.Class = ""
        Me.CoolingDeltaTLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingDeltaTLabelX.Location = New System.Drawing.Point(93, 47)
        Me.CoolingDeltaTLabelX.Name = "CoolingDeltaTLabelX"
        Me.CoolingDeltaTLabelX.Size = New System.Drawing.Size(60, 15)
        Me.CoolingDeltaTLabelX.TabIndex = 4
        Me.CoolingDeltaTLabelX.Text = "Cooling ΔT:"
        Me.CoolingDeltaTLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'HeatingDeltaTMeasureInputTextBox
        '
        Me.HeatingDeltaTMeasureInputTextBox.AdditionalText = Nothing
        Me.HeatingDeltaTMeasureInputTextBox.AllowEmpty = False
        Me.HeatingDeltaTMeasureInputTextBox.Location = New System.Drawing.Point(168, 21)
        Me.HeatingDeltaTMeasureInputTextBox.Name = "HeatingDeltaTMeasureInputTextBox"
        Me.HeatingDeltaTMeasureInputTextBox.ShowButton = False
        Me.HeatingDeltaTMeasureInputTextBox.ShowUnits = True
        Me.HeatingDeltaTMeasureInputTextBox.Size = New System.Drawing.Size(148, 20)
        Me.HeatingDeltaTMeasureInputTextBox.TabIndex = 3
        Me.HeatingDeltaTMeasureInputTextBox.Template = Nothing
        Me.HeatingDeltaTMeasureInputTextBox.TextBoxWidth = 105
        Me.HeatingDeltaTMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeatingDeltaTMeasureInputTextBox.WatermarkEnabled = True
        Me.HeatingDeltaTMeasureInputTextBox.WatermarkFont = Nothing
        Me.HeatingDeltaTMeasureInputTextBox.WaterMarkText = ""
        '
        'CoolingDeltaTMeasureInputTextBox
        '
        Me.CoolingDeltaTMeasureInputTextBox.AdditionalText = Nothing
        Me.CoolingDeltaTMeasureInputTextBox.AllowEmpty = False
        Me.CoolingDeltaTMeasureInputTextBox.Location = New System.Drawing.Point(168, 42)
        Me.CoolingDeltaTMeasureInputTextBox.Name = "CoolingDeltaTMeasureInputTextBox"
        Me.CoolingDeltaTMeasureInputTextBox.ShowButton = False
        Me.CoolingDeltaTMeasureInputTextBox.ShowUnits = True
        Me.CoolingDeltaTMeasureInputTextBox.Size = New System.Drawing.Size(148, 20)
        Me.CoolingDeltaTMeasureInputTextBox.TabIndex = 3
        Me.CoolingDeltaTMeasureInputTextBox.Template = Nothing
        Me.CoolingDeltaTMeasureInputTextBox.TextBoxWidth = 105
        Me.CoolingDeltaTMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CoolingDeltaTMeasureInputTextBox.WatermarkEnabled = True
        Me.CoolingDeltaTMeasureInputTextBox.WatermarkFont = Nothing
        Me.CoolingDeltaTMeasureInputTextBox.WaterMarkText = ""
        '
        'CoolingCFMMeasureInputTextBox
        '
        Me.CoolingCFMMeasureInputTextBox.AdditionalText = Nothing
        Me.CoolingCFMMeasureInputTextBox.AllowEmpty = False
        Me.CoolingCFMMeasureInputTextBox.Location = New System.Drawing.Point(168, 135)
        Me.CoolingCFMMeasureInputTextBox.Name = "CoolingCFMMeasureInputTextBox"
        Me.CoolingCFMMeasureInputTextBox.ShowButton = False
        Me.CoolingCFMMeasureInputTextBox.ShowUnits = True
        Me.CoolingCFMMeasureInputTextBox.Size = New System.Drawing.Size(148, 24)
        Me.CoolingCFMMeasureInputTextBox.TabIndex = 2
        Me.CoolingCFMMeasureInputTextBox.Template = Nothing
        Me.CoolingCFMMeasureInputTextBox.TextBoxWidth = 105
        Me.CoolingCFMMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CoolingCFMMeasureInputTextBox.WatermarkEnabled = True
        Me.CoolingCFMMeasureInputTextBox.WatermarkFont = Nothing
        Me.CoolingCFMMeasureInputTextBox.WaterMarkText = ""
        '
        'HeatingCFMMeasureInputTextBox
        '
        Me.HeatingCFMMeasureInputTextBox.AdditionalText = Nothing
        Me.HeatingCFMMeasureInputTextBox.AllowEmpty = False
        Me.HeatingCFMMeasureInputTextBox.Location = New System.Drawing.Point(168, 114)
        Me.HeatingCFMMeasureInputTextBox.Name = "HeatingCFMMeasureInputTextBox"
        Me.HeatingCFMMeasureInputTextBox.ShowButton = False
        Me.HeatingCFMMeasureInputTextBox.ShowUnits = True
        Me.HeatingCFMMeasureInputTextBox.Size = New System.Drawing.Size(148, 24)
        Me.HeatingCFMMeasureInputTextBox.TabIndex = 2
        Me.HeatingCFMMeasureInputTextBox.Template = Nothing
        Me.HeatingCFMMeasureInputTextBox.TextBoxWidth = 105
        Me.HeatingCFMMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeatingCFMMeasureInputTextBox.WatermarkEnabled = True
        Me.HeatingCFMMeasureInputTextBox.WatermarkFont = Nothing
        Me.HeatingCFMMeasureInputTextBox.WaterMarkText = ""
        '
        'SpecifyEquipmentDeltaTCheckBoxX
        '
        '
        '
        '
        Me.SpecifyEquipmentDeltaTCheckBoxX.BackgroundStyle.Class = ""
        Me.SpecifyEquipmentDeltaTCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SpecifyEquipmentDeltaTCheckBoxX.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.SpecifyEquipmentDeltaTCheckBoxX.Location = New System.Drawing.Point(0, 0)
        Me.SpecifyEquipmentDeltaTCheckBoxX.Name = "SpecifyEquipmentDeltaTCheckBoxX"
        Me.SpecifyEquipmentDeltaTCheckBoxX.Size = New System.Drawing.Size(166, 23)
        Me.SpecifyEquipmentDeltaTCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.SpecifyEquipmentDeltaTCheckBoxX.TabIndex = 1
        Me.SpecifyEquipmentDeltaTCheckBoxX.Text = "Specify Equipment ΔT"
        '
        'SpecifyBlowerCFMCheckBoxX
        '
        '
        '
        '
        Me.SpecifyBlowerCFMCheckBoxX.BackgroundStyle.Class = ""
        Me.SpecifyBlowerCFMCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SpecifyBlowerCFMCheckBoxX.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.SpecifyBlowerCFMCheckBoxX.Location = New System.Drawing.Point(-1, 92)
        Me.SpecifyBlowerCFMCheckBoxX.Name = "SpecifyBlowerCFMCheckBoxX"
        Me.SpecifyBlowerCFMCheckBoxX.Size = New System.Drawing.Size(166, 23)
        Me.SpecifyBlowerCFMCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.SpecifyBlowerCFMCheckBoxX.TabIndex = 0
        Me.SpecifyBlowerCFMCheckBoxX.Text = "Specify Blower Capacity"
        '
        'AutomaticCoolingDeltaTCheckBoxX
        '
        '
        '
        '
        Me.AutomaticCoolingDeltaTCheckBoxX.BackgroundStyle.Class = ""
        Me.AutomaticCoolingDeltaTCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AutomaticCoolingDeltaTCheckBoxX.Location = New System.Drawing.Point(92, 66)
        Me.AutomaticCoolingDeltaTCheckBoxX.Name = "AutomaticCoolingDeltaTCheckBoxX"
        Me.AutomaticCoolingDeltaTCheckBoxX.Size = New System.Drawing.Size(334, 20)
        Me.AutomaticCoolingDeltaTCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.AutomaticCoolingDeltaTCheckBoxX.TabIndex = 197
        Me.AutomaticCoolingDeltaTCheckBoxX.Text = "Automatic Cooling ΔT (uses Manual S recommended values)"
        '
        'BlowerLoadTableLayoutPanel
        '
        Me.BlowerLoadTableLayoutPanel.AutoSize = True
        Me.BlowerLoadTableLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BlowerLoadTableLayoutPanel.ColumnCount = 2
        Me.BlowerLoadTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.BlowerLoadTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.BlowerLoadTableLayoutPanel.Controls.Add(Me.BlowerLoadCheckBoxX, 0, 0)
        Me.BlowerLoadTableLayoutPanel.Controls.Add(Me.BlowerLoadMeasureInputTextBox, 1, 0)
        Me.BlowerLoadTableLayoutPanel.Location = New System.Drawing.Point(200, 231)
        Me.BlowerLoadTableLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.BlowerLoadTableLayoutPanel.Name = "BlowerLoadTableLayoutPanel"
        Me.BlowerLoadTableLayoutPanel.RowCount = 1
        Me.BlowerLoadTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.BlowerLoadTableLayoutPanel.Size = New System.Drawing.Size(186, 21)
        Me.BlowerLoadTableLayoutPanel.TabIndex = 18
        '
        'BlowerLoadCheckBoxX
        '
        Me.BlowerLoadCheckBoxX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BlowerLoadCheckBoxX.AutoSize = True
        '
        '
        '
        Me.BlowerLoadCheckBoxX.BackgroundStyle.Class = ""
        Me.BlowerLoadCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BlowerLoadCheckBoxX.Location = New System.Drawing.Point(3, 3)
        Me.BlowerLoadCheckBoxX.Name = "BlowerLoadCheckBoxX"
        Me.BlowerLoadCheckBoxX.Size = New System.Drawing.Size(95, 15)
        Me.BlowerLoadCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.BlowerLoadCheckBoxX.TabIndex = 18
        Me.BlowerLoadCheckBoxX.Text = "Include Blower"
        '
        'BlowerLoadMeasureInputTextBox
        '
        Me.BlowerLoadMeasureInputTextBox.AdditionalText = Nothing
        Me.BlowerLoadMeasureInputTextBox.AllowEmpty = False
        Me.BlowerLoadMeasureInputTextBox.AutoSize = True
        Me.BlowerLoadMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BlowerLoadMeasureInputTextBox.Location = New System.Drawing.Point(101, 0)
        Me.BlowerLoadMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BlowerLoadMeasureInputTextBox.Name = "BlowerLoadMeasureInputTextBox"
        Me.BlowerLoadMeasureInputTextBox.ShowButton = False
        Me.BlowerLoadMeasureInputTextBox.ShowUnits = True
        Me.BlowerLoadMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.BlowerLoadMeasureInputTextBox.TabIndex = 19
        Me.BlowerLoadMeasureInputTextBox.Template = Nothing
        Me.BlowerLoadMeasureInputTextBox.TextBoxWidth = 85
        Me.BlowerLoadMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BlowerLoadMeasureInputTextBox.WatermarkEnabled = False
        Me.BlowerLoadMeasureInputTextBox.WatermarkFont = Nothing
        Me.BlowerLoadMeasureInputTextBox.WaterMarkText = "multiple"
        '
        'ForcedAirSizingLabelMJ
        '
        Me.ForcedAirSizingLabelMJ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.ForcedAirSizingLabelMJ.BackgroundStyle.Class = ""
        Me.ForcedAirSizingLabelMJ.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ForcedAirSizingLabelMJ.Location = New System.Drawing.Point(108, 284)
        Me.ForcedAirSizingLabelMJ.Name = "ForcedAirSizingLabelMJ"
        Me.ForcedAirSizingLabelMJ.Size = New System.Drawing.Size(89, 23)
        Me.ForcedAirSizingLabelMJ.TabIndex = 67
        Me.ForcedAirSizingLabelMJ.Text = "Forced Air Sizing:"
        Me.ForcedAirSizingLabelMJ.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CalculateAirFlowCheckBoxX
        '
        '
        '
        '
        Me.CalculateAirFlowCheckBoxX.BackgroundStyle.Class = ""
        Me.CalculateAirFlowCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CalculateAirFlowCheckBoxX.Location = New System.Drawing.Point(203, 255)
        Me.CalculateAirFlowCheckBoxX.Name = "CalculateAirFlowCheckBoxX"
        Me.CalculateAirFlowCheckBoxX.Size = New System.Drawing.Size(189, 23)
        Me.CalculateAirFlowCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.CalculateAirFlowCheckBoxX.TabIndex = 196
        Me.CalculateAirFlowCheckBoxX.Text = "Calculate Required Air Flow"
        '
        'ForcedAirSizingLabel
        '
        Me.ForcedAirSizingLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.ForcedAirSizingLabel.BackgroundStyle.Class = ""
        Me.ForcedAirSizingLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ForcedAirSizingLabel.Location = New System.Drawing.Point(108, 255)
        Me.ForcedAirSizingLabel.Name = "ForcedAirSizingLabel"
        Me.ForcedAirSizingLabel.Size = New System.Drawing.Size(89, 23)
        Me.ForcedAirSizingLabel.TabIndex = 67
        Me.ForcedAirSizingLabel.Text = "Forced Air Sizing:"
        Me.ForcedAirSizingLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'MeasureInputTextBoxUnitSensibleCoolingLoad
        '
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.AdditionalText = Nothing
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.AllowEmpty = False
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.AutoSize = True
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.Location = New System.Drawing.Point(203, 133)
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.Name = "MeasureInputTextBoxUnitSensibleCoolingLoad"
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.ShowButton = False
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.ShowUnits = True
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.Size = New System.Drawing.Size(85, 20)
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.TabIndex = 198
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.Template = Nothing
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.TextBoxWidth = 85
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.WatermarkEnabled = False
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.WatermarkFont = Nothing
        Me.MeasureInputTextBoxUnitSensibleCoolingLoad.WaterMarkText = "multiple"
        '
        'AtmosphericCombustTableLayoutPanel
        '
        Me.AtmosphericCombustTableLayoutPanel.AutoSize = True
        Me.AtmosphericCombustTableLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AtmosphericCombustTableLayoutPanel.ColumnCount = 2
        Me.AtmosphericCombustTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AtmosphericCombustTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AtmosphericCombustTableLayoutPanel.Controls.Add(Me.AtmosphericCombustLabelX, 0, 1)
        Me.AtmosphericCombustTableLayoutPanel.Controls.Add(Me.AtmosphericCombustMeasureInputTextBox, 1, 1)
        Me.AtmosphericCombustTableLayoutPanel.Controls.Add(Me.AtmosphericCombustCheckBoxX, 0, 0)
        Me.AtmosphericCombustTableLayoutPanel.Location = New System.Drawing.Point(200, 186)
        Me.AtmosphericCombustTableLayoutPanel.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.AtmosphericCombustTableLayoutPanel.Name = "AtmosphericCombustTableLayoutPanel"
        Me.AtmosphericCombustTableLayoutPanel.RowCount = 2
        Me.AtmosphericCombustTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AtmosphericCombustTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AtmosphericCombustTableLayoutPanel.Size = New System.Drawing.Size(435, 42)
        Me.AtmosphericCombustTableLayoutPanel.TabIndex = 193
        '
        'AtmosphericCombustLabelX
        '
        Me.AtmosphericCombustLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AtmosphericCombustLabelX.AutoSize = True
        '
        '
        '
        Me.AtmosphericCombustLabelX.BackgroundStyle.Class = ""
        Me.AtmosphericCombustLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AtmosphericCombustLabelX.Location = New System.Drawing.Point(20, 24)
        Me.AtmosphericCombustLabelX.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.AtmosphericCombustLabelX.Name = "AtmosphericCombustLabelX"
        Me.AtmosphericCombustLabelX.Size = New System.Drawing.Size(57, 15)
        Me.AtmosphericCombustLabelX.TabIndex = 192
        Me.AtmosphericCombustLabelX.Text = "Input Load:"
        Me.AtmosphericCombustLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'AtmosphericCombustMeasureInputTextBox
        '
        Me.AtmosphericCombustMeasureInputTextBox.AdditionalText = Nothing
        Me.AtmosphericCombustMeasureInputTextBox.AllowEmpty = False
        Me.AtmosphericCombustMeasureInputTextBox.AutoSize = True
        Me.AtmosphericCombustMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AtmosphericCombustMeasureInputTextBox.Location = New System.Drawing.Point(80, 21)
        Me.AtmosphericCombustMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.AtmosphericCombustMeasureInputTextBox.Name = "AtmosphericCombustMeasureInputTextBox"
        Me.AtmosphericCombustMeasureInputTextBox.ShowButton = False
        Me.AtmosphericCombustMeasureInputTextBox.ShowUnits = True
        Me.AtmosphericCombustMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.AtmosphericCombustMeasureInputTextBox.TabIndex = 17
        Me.AtmosphericCombustMeasureInputTextBox.Template = Nothing
        Me.AtmosphericCombustMeasureInputTextBox.TextBoxWidth = 85
        Me.AtmosphericCombustMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.AtmosphericCombustMeasureInputTextBox.WatermarkEnabled = False
        Me.AtmosphericCombustMeasureInputTextBox.WatermarkFont = Nothing
        Me.AtmosphericCombustMeasureInputTextBox.WaterMarkText = "multiple"
        '
        'AtmosphericCombustCheckBoxX
        '
        Me.AtmosphericCombustCheckBoxX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AtmosphericCombustCheckBoxX.AutoSize = True
        '
        '
        '
        Me.AtmosphericCombustCheckBoxX.BackgroundStyle.Class = ""
        Me.AtmosphericCombustCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AtmosphericCombustTableLayoutPanel.SetColumnSpan(Me.AtmosphericCombustCheckBoxX, 2)
        Me.AtmosphericCombustCheckBoxX.Location = New System.Drawing.Point(3, 3)
        Me.AtmosphericCombustCheckBoxX.Name = "AtmosphericCombustCheckBoxX"
        Me.AtmosphericCombustCheckBoxX.Size = New System.Drawing.Size(429, 15)
        Me.AtmosphericCombustCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.AtmosphericCombustCheckBoxX.TabIndex = 16
        Me.AtmosphericCombustCheckBoxX.Text = "Atmospheric Combustion (Select if furnace is equipped with an atmospheric burner)"
        '
        'WinterHumidCheckBoxX
        '
        Me.WinterHumidCheckBoxX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.WinterHumidCheckBoxX.AutoSize = True
        '
        '
        '
        Me.WinterHumidCheckBoxX.BackgroundStyle.Class = ""
        Me.WinterHumidCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WinterHumidCheckBoxX.Location = New System.Drawing.Point(203, 162)
        Me.WinterHumidCheckBoxX.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.WinterHumidCheckBoxX.Name = "WinterHumidCheckBoxX"
        Me.WinterHumidCheckBoxX.Size = New System.Drawing.Size(165, 15)
        Me.WinterHumidCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManager
        Me.WinterHumidCheckBoxX.TabIndex = 15
        Me.WinterHumidCheckBoxX.Text = "Include Winter Humidification"
        '
        'LabelSensibleCoolingLoad
        '
        Me.LabelSensibleCoolingLoad.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelSensibleCoolingLoad.AutoSize = True
        '
        '
        '
        Me.LabelSensibleCoolingLoad.BackgroundStyle.Class = ""
        Me.LabelSensibleCoolingLoad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSensibleCoolingLoad.Location = New System.Drawing.Point(59, 135)
        Me.LabelSensibleCoolingLoad.Name = "LabelSensibleCoolingLoad"
        Me.LabelSensibleCoolingLoad.Size = New System.Drawing.Size(138, 15)
        Me.LabelSensibleCoolingLoad.TabIndex = 199
        Me.LabelSensibleCoolingLoad.Text = "Unit Sensible Cooling Load:"
        Me.LabelSensibleCoolingLoad.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblPrimHeatingType
        '
        Me.lblPrimHeatingType.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblPrimHeatingType.AutoSize = True
        '
        '
        '
        Me.lblPrimHeatingType.BackgroundStyle.Class = ""
        Me.lblPrimHeatingType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblPrimHeatingType.Location = New System.Drawing.Point(85, 5)
        Me.lblPrimHeatingType.Name = "lblPrimHeatingType"
        Me.lblPrimHeatingType.Size = New System.Drawing.Size(112, 15)
        Me.lblPrimHeatingType.TabIndex = 67
        Me.lblPrimHeatingType.Text = "Primary Heating Type:"
        Me.lblPrimHeatingType.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'PrimaryHeatingTypeCombo
        '
        Me.PrimaryHeatingTypeCombo.DisplayMember = "Text"
        Me.PrimaryHeatingTypeCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.PrimaryHeatingTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrimaryHeatingTypeCombo.FormattingEnabled = True
        Me.PrimaryHeatingTypeCombo.ItemHeight = 14
        Me.PrimaryHeatingTypeCombo.Location = New System.Drawing.Point(203, 3)
        Me.PrimaryHeatingTypeCombo.Name = "PrimaryHeatingTypeCombo"
        Me.PrimaryHeatingTypeCombo.Size = New System.Drawing.Size(120, 20)
        Me.PrimaryHeatingTypeCombo.TabIndex = 10
        '
        'lblSecondaryHeating
        '
        Me.lblSecondaryHeating.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSecondaryHeating.AutoSize = True
        '
        '
        '
        Me.lblSecondaryHeating.BackgroundStyle.Class = ""
        Me.lblSecondaryHeating.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSecondaryHeating.Location = New System.Drawing.Point(71, 31)
        Me.lblSecondaryHeating.Name = "lblSecondaryHeating"
        Me.lblSecondaryHeating.Size = New System.Drawing.Size(126, 15)
        Me.lblSecondaryHeating.TabIndex = 68
        Me.lblSecondaryHeating.Text = "Secondary Heating Type:"
        Me.lblSecondaryHeating.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'UnitLoadBasementInputBox
        '
        Me.UnitLoadBasementInputBox.AdditionalText = Nothing
        Me.UnitLoadBasementInputBox.AllowEmpty = False
        Me.UnitLoadBasementInputBox.AutoSize = True
        Me.UnitLoadBasementInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UnitLoadBasementInputBox.Location = New System.Drawing.Point(203, 107)
        Me.UnitLoadBasementInputBox.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.UnitLoadBasementInputBox.Name = "UnitLoadBasementInputBox"
        Me.UnitLoadBasementInputBox.ShowButton = False
        Me.UnitLoadBasementInputBox.ShowUnits = True
        Me.UnitLoadBasementInputBox.Size = New System.Drawing.Size(85, 20)
        Me.UnitLoadBasementInputBox.TabIndex = 14
        Me.UnitLoadBasementInputBox.Template = Nothing
        Me.UnitLoadBasementInputBox.TextBoxWidth = 85
        Me.UnitLoadBasementInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.UnitLoadBasementInputBox.WatermarkEnabled = False
        Me.UnitLoadBasementInputBox.WatermarkFont = Nothing
        Me.UnitLoadBasementInputBox.WaterMarkText = "multiple"
        '
        'UnitLoadBelowLabelX
        '
        Me.UnitLoadBelowLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.UnitLoadBelowLabelX.AutoSize = True
        '
        '
        '
        Me.UnitLoadBelowLabelX.BackgroundStyle.Class = ""
        Me.UnitLoadBelowLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnitLoadBelowLabelX.Location = New System.Drawing.Point(60, 109)
        Me.UnitLoadBelowLabelX.Name = "UnitLoadBelowLabelX"
        Me.UnitLoadBelowLabelX.Size = New System.Drawing.Size(137, 15)
        Me.UnitLoadBelowLabelX.TabIndex = 84
        Me.UnitLoadBelowLabelX.Text = "Unit Heat Loss - Basement:"
        Me.UnitLoadBelowLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SecondaryHeatingTypeCombo
        '
        Me.SecondaryHeatingTypeCombo.DisplayMember = "Text"
        Me.SecondaryHeatingTypeCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SecondaryHeatingTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecondaryHeatingTypeCombo.FormattingEnabled = True
        Me.SecondaryHeatingTypeCombo.ItemHeight = 14
        Me.SecondaryHeatingTypeCombo.Location = New System.Drawing.Point(203, 29)
        Me.SecondaryHeatingTypeCombo.Name = "SecondaryHeatingTypeCombo"
        Me.SecondaryHeatingTypeCombo.Size = New System.Drawing.Size(120, 20)
        Me.SecondaryHeatingTypeCombo.TabIndex = 11
        '
        'UnitLoadAboveGradeInputBox
        '
        Me.UnitLoadAboveGradeInputBox.AdditionalText = Nothing
        Me.UnitLoadAboveGradeInputBox.AllowEmpty = False
        Me.UnitLoadAboveGradeInputBox.AutoSize = True
        Me.UnitLoadAboveGradeInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UnitLoadAboveGradeInputBox.Location = New System.Drawing.Point(203, 81)
        Me.UnitLoadAboveGradeInputBox.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.UnitLoadAboveGradeInputBox.Name = "UnitLoadAboveGradeInputBox"
        Me.UnitLoadAboveGradeInputBox.ShowButton = False
        Me.UnitLoadAboveGradeInputBox.ShowUnits = True
        Me.UnitLoadAboveGradeInputBox.Size = New System.Drawing.Size(85, 20)
        Me.UnitLoadAboveGradeInputBox.TabIndex = 13
        Me.UnitLoadAboveGradeInputBox.Template = Nothing
        Me.UnitLoadAboveGradeInputBox.TextBoxWidth = 85
        Me.UnitLoadAboveGradeInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.UnitLoadAboveGradeInputBox.WatermarkEnabled = False
        Me.UnitLoadAboveGradeInputBox.WatermarkFont = Nothing
        Me.UnitLoadAboveGradeInputBox.WaterMarkText = "multiple"
        '
        'UnitLoadAboveLabelX
        '
        Me.UnitLoadAboveLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.UnitLoadAboveLabelX.AutoSize = True
        '
        '
        '
        Me.UnitLoadAboveLabelX.BackgroundStyle.Class = ""
        Me.UnitLoadAboveLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnitLoadAboveLabelX.Location = New System.Drawing.Point(52, 83)
        Me.UnitLoadAboveLabelX.Name = "UnitLoadAboveLabelX"
        Me.UnitLoadAboveLabelX.Size = New System.Drawing.Size(145, 15)
        Me.UnitLoadAboveLabelX.TabIndex = 83
        Me.UnitLoadAboveLabelX.Text = "Unit Heatloss - Above Grade:"
        Me.UnitLoadAboveLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoolingSystemTypeComboBoxEx
        '
        Me.CoolingSystemTypeComboBoxEx.DisplayMember = "Text"
        Me.CoolingSystemTypeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CoolingSystemTypeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoolingSystemTypeComboBoxEx.FormattingEnabled = True
        Me.CoolingSystemTypeComboBoxEx.ItemHeight = 14
        Me.CoolingSystemTypeComboBoxEx.Location = New System.Drawing.Point(203, 55)
        Me.CoolingSystemTypeComboBoxEx.Name = "CoolingSystemTypeComboBoxEx"
        Me.CoolingSystemTypeComboBoxEx.Size = New System.Drawing.Size(240, 20)
        Me.CoolingSystemTypeComboBoxEx.TabIndex = 12
        '
        'CoolingSystemTypeLabel
        '
        Me.CoolingSystemTypeLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CoolingSystemTypeLabel.AutoSize = True
        '
        '
        '
        Me.CoolingSystemTypeLabel.BackgroundStyle.Class = ""
        Me.CoolingSystemTypeLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingSystemTypeLabel.Location = New System.Drawing.Point(87, 58)
        Me.CoolingSystemTypeLabel.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.CoolingSystemTypeLabel.Name = "CoolingSystemTypeLabel"
        Me.CoolingSystemTypeLabel.Size = New System.Drawing.Size(110, 15)
        Me.CoolingSystemTypeLabel.TabIndex = 71
        Me.CoolingSystemTypeLabel.Text = "Cooling System Type:"
        Me.CoolingSystemTypeLabel.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'HeatingSystemControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageHeatingSystem)
        Me.Name = "HeatingSystemControl"
        Me.Size = New System.Drawing.Size(694, 865)
        Me.WizardPageHeatingSystem.ResumeLayout(False)
        Me.WizardPageHeatingSystem.PerformLayout()
        Me.TableLayoutPanelHeatingSystems.ResumeLayout(False)
        Me.TableLayoutPanelHeatingSystems.PerformLayout()
        Me.TableLayoutPanelCalculationOptions.ResumeLayout(False)
        Me.TableLayoutPanelCalculationOptions.PerformLayout()
        Me.TableLayoutPanelHeatlossMethods.ResumeLayout(False)
        Me.TableLayoutPanelHeatlossMethods.PerformLayout()
        Me.PanelHeatLossMethodSelection.ResumeLayout(False)
        Me.PanelHeatLossMethodSelection.PerformLayout()
        Me.TableLayoutPanelHeatlossMethodSelection.ResumeLayout(False)
        Me.TableLayoutPanelHeatlossMethodSelection.PerformLayout()
        CType(Me.PictureBoxHeatlossMethod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UpdateCalculationsPanel.ResumeLayout(False)
        Me.UpdateCalculationsPanel.PerformLayout()
        Me.TableLayoutPanelRadiantSystemTypes.ResumeLayout(False)
        Me.TableLayoutPanelRadiantSystemTypes.PerformLayout()
        Me.TableLayoutPanelSystemOptionsContainer.ResumeLayout(False)
        Me.TableLayoutPanelSystemOptionsContainer.PerformLayout()
        Me.TableLayoutPanelSystemOptions.ResumeLayout(False)
        Me.TableLayoutPanelSystemOptions.PerformLayout()
        Me.ForcedAirSizingPanel.ResumeLayout(False)
        Me.ForcedAirSizingPanel.PerformLayout()
        Me.BlowerLoadTableLayoutPanel.ResumeLayout(False)
        Me.BlowerLoadTableLayoutPanel.PerformLayout()
        Me.AtmosphericCombustTableLayoutPanel.ResumeLayout(False)
        Me.AtmosphericCombustTableLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
