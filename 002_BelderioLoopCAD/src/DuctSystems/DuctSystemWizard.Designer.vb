Namespace DuctSystems
Partial Class DuctSystemWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        DuctSystemWizardControl = New DevComponents.DotNetBar.Wizard()
        WizardPageStep1Information = New DevComponents.DotNetBar.WizardPage()
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        EncapsulationNoteLabel = New DevComponents.DotNetBar.LabelX()
        DuctSystemNameLabel = New DevComponents.DotNetBar.LabelX()
        DuctSystemNameTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        EncapsulatedAtticLabel = New DevComponents.DotNetBar.LabelX()
        PrimaryFloorPlanLabel = New DevComponents.DotNetBar.LabelX()
        PrimaryFloorPlanComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        SecondaryFloorPlanLabel = New DevComponents.DotNetBar.LabelX()
        ScenarioLabel = New DevComponents.DotNetBar.LabelX()
        ScenarioComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        SecondaryFloorPlanComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        EncapsulatedAtticCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        WizardPageStep2Location = New DevComponents.DotNetBar.WizardPage()
        TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        ConditionedSpaceReturnPercentLabel = New DevComponents.DotNetBar.LabelX()
        ConditionedSpaceReturnLabel = New DevComponents.DotNetBar.LabelX()
        AtticDuctLocationTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        AtticDuctLocationLabel = New DevComponents.DotNetBar.LabelX()
        AtticDuctLocationComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        ConditionedSpaceSupplyPercentLabel = New DevComponents.DotNetBar.LabelX()
        ConditionedSpaceSupplyLabel = New DevComponents.DotNetBar.LabelX()
        ConditionedSpaceLabel = New DevComponents.DotNetBar.LabelX()
        SupplyPercentLabel = New DevComponents.DotNetBar.LabelX()
        ReturnPercentLabel = New DevComponents.DotNetBar.LabelX()
        AtticLabel = New DevComponents.DotNetBar.LabelX()
        OpenCrawlspaceLabel = New DevComponents.DotNetBar.LabelX()
        ClosedCrawlspaceLabel = New DevComponents.DotNetBar.LabelX()
        BasementClosedCrawlLabel = New DevComponents.DotNetBar.LabelX()
        SupplyUnderSlabLabel = New DevComponents.DotNetBar.LabelX()
        AtticSupplyDoubleInput = New DevComponents.Editors.DoubleInput()
        AtticReturnDoubleInput = New DevComponents.Editors.DoubleInput()
        OpenCrawlSupplyDoubleInput = New DevComponents.Editors.DoubleInput()
        OpenCrawlReturnDoubleInput = New DevComponents.Editors.DoubleInput()
        ClosedCrawlSupplyDoubleInput = New DevComponents.Editors.DoubleInput()
        ClosedCrawlReturnDoubleInput = New DevComponents.Editors.DoubleInput()
        BasementClosedCrawlSupplyDoubleInput = New DevComponents.Editors.DoubleInput()
        BasementClosedCrawlReturnDoubleInput = New DevComponents.Editors.DoubleInput()
        SupplyUnderSlabSupplyDoubleInput = New DevComponents.Editors.DoubleInput()
        SupplyUnderSlabReturnDoubleInput = New DevComponents.Editors.DoubleInput()
        EncapsulationNoteLocationLabel = New DevComponents.DotNetBar.LabelX()
        WizardPageStep3Details = New DevComponents.DotNetBar.WizardPage()
        TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        DuctAreaReturnMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        DuctAreaSupplyMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        CheckBoxAutoCalcSRArea = New DevComponents.DotNetBar.Controls.CheckBoxX()
        AutoCalcSRAreaLabel = New DevComponents.DotNetBar.LabelX()
        DuctAreaSupplyLabel = New DevComponents.DotNetBar.LabelX()
        TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        DuctInsulationUnitsLabel = New DevComponents.DotNetBar.LabelX()
        DuctInsulationComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        ComboItem1 = New DevComponents.Editors.ComboItem()
        ComboItem2 = New DevComponents.Editors.ComboItem()
        ComboItem3 = New DevComponents.Editors.ComboItem()
        ComboItem4 = New DevComponents.Editors.ComboItem()
        ComboItem5 = New DevComponents.Editors.ComboItem()
        ReturnGrilleComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        CloseToTheAirHandlerCotaComboItem = New DevComponents.Editors.ComboItem()
        AwayFromTheAirHandlerComboItem = New DevComponents.Editors.ComboItem()
        SupplyOutletComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        CenterofRoomComboItem = New DevComponents.Editors.ComboItem()
        PerimeterComboItem = New DevComponents.Editors.ComboItem()
        TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        PictureBoxSupplyRisers = New System.Windows.Forms.PictureBox()
        SupplyRisersDropsDoubleInput = New DevComponents.Editors.DoubleInput()
        TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        PictureBoxReturnRisers = New System.Windows.Forms.PictureBox()
        ReturnRisersDropsDoubleInput = New DevComponents.Editors.DoubleInput()
        ReturnCFMComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Item1ReturnCFM = New DevComponents.Editors.ComboItem()
        Item2ReturnCFM = New DevComponents.Editors.ComboItem()
        Item3ReturnCFM = New DevComponents.Editors.ComboItem()
        HeatingDischargeTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        VentConfigurationComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Item1VentConfiguration = New DevComponents.Editors.ComboItem()
        Item2VentConfiguration = New DevComponents.Editors.ComboItem()
        DuctLeakageComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Item1DuctLeakage = New DevComponents.Editors.ComboItem()
        Item2DuctLeakage = New DevComponents.Editors.ComboItem()
        Item3DuctLeakage = New DevComponents.Editors.ComboItem()
        Item4DuctLeakage = New DevComponents.Editors.ComboItem()
        Item5DuctLeakage = New DevComponents.Editors.ComboItem()
        ReturnGrillePositionLabel = New DevComponents.DotNetBar.LabelX()
        DuctInsulationLabel = New DevComponents.DotNetBar.LabelX()
        DuctLeakageLabel = New DevComponents.DotNetBar.LabelX()
        VentConfigurationLabel = New DevComponents.DotNetBar.LabelX()
        AtticConstructionLabel = New DevComponents.DotNetBar.LabelX()
        HeatingDischargeLabel = New DevComponents.DotNetBar.LabelX()
        TargetReturnCFMLabel = New DevComponents.DotNetBar.LabelX()
        SupplyRisersDropsLabel = New DevComponents.DotNetBar.LabelX()
        ReturnRisersDropsLabel = New DevComponents.DotNetBar.LabelX()
        SupplyOutletPositionLabel = New DevComponents.DotNetBar.LabelX()
        AtticConstructionComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Item1AtticConstruction = New DevComponents.Editors.ComboItem()
        Item2AtticConstruction = New DevComponents.Editors.ComboItem()
        Item3AtticConstruction = New DevComponents.Editors.ComboItem()
        Item4AtticConstruction = New DevComponents.Editors.ComboItem()
        Item5AtticConstruction = New DevComponents.Editors.ComboItem()
        Item6AtticConstruction = New DevComponents.Editors.ComboItem()
        Item7AtticConstruction = New DevComponents.Editors.ComboItem()
        Item8AtticConstruction = New DevComponents.Editors.ComboItem()
        Item9AtticConstruction = New DevComponents.Editors.ComboItem()
        Item10AtticConstruction = New DevComponents.Editors.ComboItem()
        DuctAreaReturnLabel = New DevComponents.DotNetBar.LabelX()
        ToolTipRiserDrops = New System.Windows.Forms.ToolTip(components)
        DuctSystemWizardControl.SuspendLayout()
        WizardPageStep1Information.SuspendLayout()
        TableLayoutPanel1.SuspendLayout()
        WizardPageStep2Location.SuspendLayout()
        TableLayoutPanel2.SuspendLayout()
        TableLayoutPanel5.SuspendLayout()
        AtticDuctLocationTableLayoutPanel.SuspendLayout()
        TableLayoutPanel4.SuspendLayout()
        CType(AtticSupplyDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(AtticReturnDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(OpenCrawlSupplyDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(OpenCrawlReturnDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ClosedCrawlSupplyDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ClosedCrawlReturnDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(BasementClosedCrawlSupplyDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(BasementClosedCrawlReturnDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SupplyUnderSlabSupplyDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SupplyUnderSlabReturnDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        WizardPageStep3Details.SuspendLayout()
        TableLayoutPanel3.SuspendLayout()
        TableLayoutPanel6.SuspendLayout()
        TableLayoutPanel7.SuspendLayout()
        CType(PictureBoxSupplyRisers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SupplyRisersDropsDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        TableLayoutPanel8.SuspendLayout()
        CType(PictureBoxReturnRisers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ReturnRisersDropsDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' DuctSystemWizardControl
        DuctSystemWizardControl.CancelButtonText = "Cancel"
        DuctSystemWizardControl.CausesValidation = False
        DuctSystemWizardControl.Cursor = Cursors.Default
        DuctSystemWizardControl.Dock = DockStyle.Fill
        DuctSystemWizardControl.FinishButtonTabIndex = 3
        DuctSystemWizardControl.FooterStyle.BackColor = SystemColors.Control
        DuctSystemWizardControl.FooterStyle.BackColorGradientAngle = 90
        DuctSystemWizardControl.FooterStyle.BorderBottomWidth = 1
        DuctSystemWizardControl.FooterStyle.BorderColor = SystemColors.Control
        DuctSystemWizardControl.FooterStyle.BorderLeftWidth = 1
        DuctSystemWizardControl.FooterStyle.BorderRightWidth = 1
        DuctSystemWizardControl.FooterStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Etched
        DuctSystemWizardControl.FooterStyle.BorderTopColor = SystemColors.Control
        DuctSystemWizardControl.FooterStyle.BorderTopWidth = 1
        DuctSystemWizardControl.FooterStyle.Class = ""
        DuctSystemWizardControl.FooterStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        DuctSystemWizardControl.FooterStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        DuctSystemWizardControl.FooterStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        DuctSystemWizardControl.HeaderCaptionFont = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        DuctSystemWizardControl.HeaderDescriptionFont = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DuctSystemWizardControl.HeaderDescriptionIndent = 16
        DuctSystemWizardControl.HeaderStyle.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(255))
        DuctSystemWizardControl.HeaderStyle.BackColorGradientAngle = 90
        DuctSystemWizardControl.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Etched
        DuctSystemWizardControl.HeaderStyle.BorderBottomWidth = 1
        DuctSystemWizardControl.HeaderStyle.BorderColor = SystemColors.Control
        DuctSystemWizardControl.HeaderStyle.BorderLeftWidth = 1
        DuctSystemWizardControl.HeaderStyle.BorderRightWidth = 1
        DuctSystemWizardControl.HeaderStyle.BorderTopWidth = 1
        DuctSystemWizardControl.HeaderStyle.Class = ""
        DuctSystemWizardControl.HeaderStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        DuctSystemWizardControl.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        DuctSystemWizardControl.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        DuctSystemWizardControl.HelpButtonVisible = False
        DuctSystemWizardControl.LicenseKey = "00000000-0000-0000-0000-000000000000"
        DuctSystemWizardControl.Location = New Point(0, 0)
        DuctSystemWizardControl.Name = "DuctSystemWizardControl"
        DuctSystemWizardControl.Size = New Size(589, 465)
        DuctSystemWizardControl.TabIndex = 0
        DuctSystemWizardControl.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {WizardPageStep1Information, WizardPageStep2Location, WizardPageStep3Details})
        ' WizardPageStep1Information
        WizardPageStep1Information.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        WizardPageStep1Information.AntiAlias = False
        WizardPageStep1Information.CausesValidation = False
        WizardPageStep1Information.Controls.Add(TableLayoutPanel1)
        WizardPageStep1Information.Location = New Point(7, 72)
        WizardPageStep1Information.Name = "WizardPageStep1Information"
        WizardPageStep1Information.PageDescription = "WizardPageStep1Information"
        WizardPageStep1Information.PageTitle = "WizardPageStep1Information"
        WizardPageStep1Information.Size = New Size(575, 335)
        WizardPageStep1Information.Style.Class = ""
        WizardPageStep1Information.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        WizardPageStep1Information.StyleMouseDown.Class = ""
        WizardPageStep1Information.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        WizardPageStep1Information.StyleMouseOver.Class = ""
        WizardPageStep1Information.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        WizardPageStep1Information.TabIndex = 7
        ' TableLayoutPanel1
        TableLayoutPanel1.AutoSize = True
        TableLayoutPanel1.AutoSizeMode = AutoSizeMode.GrowAndShrink
        TableLayoutPanel1.ColumnCount = 2
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel1.Controls.Add(EncapsulationNoteLabel, 0, 7)
        TableLayoutPanel1.Controls.Add(DuctSystemNameLabel, 0, 0)
        TableLayoutPanel1.Controls.Add(DuctSystemNameTextbox, 1, 0)
        TableLayoutPanel1.Controls.Add(EncapsulatedAtticLabel, 0, 1)
        TableLayoutPanel1.Controls.Add(PrimaryFloorPlanLabel, 0, 3)
        TableLayoutPanel1.Controls.Add(PrimaryFloorPlanComboBox, 1, 3)
        TableLayoutPanel1.Controls.Add(SecondaryFloorPlanLabel, 0, 4)
        TableLayoutPanel1.Controls.Add(ScenarioLabel, 0, 5)
        TableLayoutPanel1.Controls.Add(ScenarioComboBox, 1, 5)
        TableLayoutPanel1.Controls.Add(SecondaryFloorPlanComboBox, 1, 4)
        TableLayoutPanel1.Controls.Add(EncapsulatedAtticCheckBox, 1, 1)
        TableLayoutPanel1.Location = New Point(35, 3)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 8
        TableLayoutPanel1.RowStyles.Add(New RowStyle())
        TableLayoutPanel1.RowStyles.Add(New RowStyle())
        TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        TableLayoutPanel1.RowStyles.Add(New RowStyle())
        TableLayoutPanel1.RowStyles.Add(New RowStyle())
        TableLayoutPanel1.RowStyles.Add(New RowStyle())
        TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        TableLayoutPanel1.RowStyles.Add(New RowStyle())
        TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        TableLayoutPanel1.Size = New Size(364, 233)
        TableLayoutPanel1.TabIndex = 0
        ' EncapsulationNoteLabel
        EncapsulationNoteLabel.BackgroundStyle.Class = ""
        EncapsulationNoteLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        TableLayoutPanel1.SetColumnSpan(EncapsulationNoteLabel, 2)
        EncapsulationNoteLabel.Location = New Point(3, 175)
        EncapsulationNoteLabel.Margin = New Padding(3, 5, 3, 3)
        EncapsulationNoteLabel.Name = "EncapsulationNoteLabel"
        EncapsulationNoteLabel.Size = New Size(331, 55)
        EncapsulationNoteLabel.TabIndex = 12
        EncapsulationNoteLabel.Text = "EncapsulationNoteLabel"
        EncapsulationNoteLabel.TextLineAlignment = StringAlignment.Near
        EncapsulationNoteLabel.WordWrap = True
        ' DuctSystemNameLabel
        DuctSystemNameLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        DuctSystemNameLabel.AutoSize = True
        DuctSystemNameLabel.BackgroundStyle.Class = ""
        DuctSystemNameLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        DuctSystemNameLabel.Location = New Point(14, 5)
        DuctSystemNameLabel.Margin = New Padding(3, 5, 3, 3)
        DuctSystemNameLabel.Name = "DuctSystemNameLabel"
        DuctSystemNameLabel.Size = New Size(118, 15)
        DuctSystemNameLabel.TabIndex = 0
        DuctSystemNameLabel.Text = "DuctSystemNameLabel"
        ' DuctSystemNameTextbox
        DuctSystemNameTextbox.Border.Class = "TextBoxBorder"
        DuctSystemNameTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        DuctSystemNameTextbox.Dock = DockStyle.Fill
        DuctSystemNameTextbox.Location = New Point(138, 3)
        DuctSystemNameTextbox.Name = "DuctSystemNameTextbox"
        DuctSystemNameTextbox.Size = New Size(223, 20)
        DuctSystemNameTextbox.TabIndex = 4
        ' EncapsulatedAtticLabel
        EncapsulatedAtticLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        EncapsulatedAtticLabel.AutoSize = True
        EncapsulatedAtticLabel.BackgroundStyle.Class = ""
        EncapsulatedAtticLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        EncapsulatedAtticLabel.Location = New Point(14, 31)
        EncapsulatedAtticLabel.Margin = New Padding(3, 5, 3, 3)
        EncapsulatedAtticLabel.Name = "EncapsulatedAtticLabel"
        EncapsulatedAtticLabel.Size = New Size(118, 15)
        EncapsulatedAtticLabel.TabIndex = 4
        EncapsulatedAtticLabel.Text = "EncapsulatedAtticLabel"
        ' PrimaryFloorPlanLabel
        PrimaryFloorPlanLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        PrimaryFloorPlanLabel.AutoSize = True
        PrimaryFloorPlanLabel.BackgroundStyle.Class = ""
        PrimaryFloorPlanLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        PrimaryFloorPlanLabel.Location = New Point(17, 77)
        PrimaryFloorPlanLabel.Margin = New Padding(3, 5, 3, 3)
        PrimaryFloorPlanLabel.Name = "PrimaryFloorPlanLabel"
        PrimaryFloorPlanLabel.Size = New Size(115, 15)
        PrimaryFloorPlanLabel.TabIndex = 1
        PrimaryFloorPlanLabel.Text = "PrimaryFloorPlanLabel"
        ' PrimaryFloorPlanComboBox
        PrimaryFloorPlanComboBox.DisplayMember = "Text"
        PrimaryFloorPlanComboBox.DrawMode = DrawMode.OwnerDrawFixed
        PrimaryFloorPlanComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        PrimaryFloorPlanComboBox.FormattingEnabled = True
        PrimaryFloorPlanComboBox.ItemHeight = 14
        PrimaryFloorPlanComboBox.Location = New Point(138, 75)
        PrimaryFloorPlanComboBox.Name = "PrimaryFloorPlanComboBox"
        PrimaryFloorPlanComboBox.Size = New Size(163, 20)
        PrimaryFloorPlanComboBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        PrimaryFloorPlanComboBox.TabIndex = 6
        ' SecondaryFloorPlanLabel
        SecondaryFloorPlanLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        SecondaryFloorPlanLabel.AutoSize = True
        SecondaryFloorPlanLabel.BackgroundStyle.Class = ""
        SecondaryFloorPlanLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        SecondaryFloorPlanLabel.Location = New Point(3, 103)
        SecondaryFloorPlanLabel.Margin = New Padding(3, 5, 3, 3)
        SecondaryFloorPlanLabel.Name = "SecondaryFloorPlanLabel"
        SecondaryFloorPlanLabel.Size = New Size(129, 15)
        SecondaryFloorPlanLabel.TabIndex = 2
        SecondaryFloorPlanLabel.Text = "SecondaryFloorPlanLabel"
        ' ScenarioLabel
        ScenarioLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ScenarioLabel.AutoSize = True
        ScenarioLabel.BackgroundStyle.Class = ""
        ScenarioLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ScenarioLabel.Location = New Point(59, 129)
        ScenarioLabel.Margin = New Padding(3, 5, 3, 3)
        ScenarioLabel.Name = "ScenarioLabel"
        ScenarioLabel.Size = New Size(73, 15)
        ScenarioLabel.TabIndex = 3
        ScenarioLabel.Text = "ScenarioLabel"
        ' ScenarioComboBox
        ScenarioComboBox.DisplayMember = "Text"
        ScenarioComboBox.DrawMode = DrawMode.OwnerDrawFixed
        ScenarioComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        ScenarioComboBox.FormattingEnabled = True
        ScenarioComboBox.ItemHeight = 14
        ScenarioComboBox.Location = New Point(138, 127)
        ScenarioComboBox.Name = "ScenarioComboBox"
        ScenarioComboBox.Size = New Size(223, 20)
        ScenarioComboBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        ScenarioComboBox.TabIndex = 8
        ' SecondaryFloorPlanComboBox
        SecondaryFloorPlanComboBox.DisplayMember = "Text"
        SecondaryFloorPlanComboBox.DrawMode = DrawMode.OwnerDrawFixed
        SecondaryFloorPlanComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        SecondaryFloorPlanComboBox.FormattingEnabled = True
        SecondaryFloorPlanComboBox.ItemHeight = 14
        SecondaryFloorPlanComboBox.Location = New Point(138, 101)
        SecondaryFloorPlanComboBox.Name = "SecondaryFloorPlanComboBox"
        SecondaryFloorPlanComboBox.Size = New Size(163, 20)
        SecondaryFloorPlanComboBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        SecondaryFloorPlanComboBox.TabIndex = 7
        ' EncapsulatedAtticCheckBox
        EncapsulatedAtticCheckBox.BackgroundStyle.Class = ""
        EncapsulatedAtticCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        EncapsulatedAtticCheckBox.Location = New Point(138, 26)
        EncapsulatedAtticCheckBox.Margin = New Padding(3, 0, 3, 3)
        EncapsulatedAtticCheckBox.Name = "EncapsulatedAtticCheckBox"
        EncapsulatedAtticCheckBox.Size = New Size(19, 23)
        EncapsulatedAtticCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        EncapsulatedAtticCheckBox.TabIndex = 5
        ' WizardPageStep2Location
        WizardPageStep2Location.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        WizardPageStep2Location.AntiAlias = False
        WizardPageStep2Location.CausesValidation = False
        WizardPageStep2Location.Controls.Add(TableLayoutPanel2)
        WizardPageStep2Location.Location = New Point(7, 72)
        WizardPageStep2Location.Name = "WizardPageStep2Location"
        WizardPageStep2Location.PageDescription = "WizardPageStep2Location"
        WizardPageStep2Location.PageTitle = "WizardPageStep2Location"
        WizardPageStep2Location.Size = New Size(575, 335)
        WizardPageStep2Location.Style.Class = ""
        WizardPageStep2Location.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        WizardPageStep2Location.StyleMouseDown.Class = ""
        WizardPageStep2Location.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        WizardPageStep2Location.StyleMouseOver.Class = ""
        WizardPageStep2Location.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        WizardPageStep2Location.TabIndex = 8
        ' TableLayoutPanel2
        TableLayoutPanel2.AutoSize = True
        TableLayoutPanel2.AutoSizeMode = AutoSizeMode.GrowAndShrink
        TableLayoutPanel2.ColumnCount = 6
        TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 10F))
        TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 10F))
        TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel2.Controls.Add(TableLayoutPanel5, 3, 6)
        TableLayoutPanel2.Controls.Add(AtticDuctLocationTableLayoutPanel, 5, 1)
        TableLayoutPanel2.Controls.Add(TableLayoutPanel4, 2, 6)
        TableLayoutPanel2.Controls.Add(ConditionedSpaceLabel, 0, 6)
        TableLayoutPanel2.Controls.Add(SupplyPercentLabel, 2, 0)
        TableLayoutPanel2.Controls.Add(ReturnPercentLabel, 3, 0)
        TableLayoutPanel2.Controls.Add(AtticLabel, 0, 1)
        TableLayoutPanel2.Controls.Add(OpenCrawlspaceLabel, 0, 2)
        TableLayoutPanel2.Controls.Add(ClosedCrawlspaceLabel, 0, 3)
        TableLayoutPanel2.Controls.Add(BasementClosedCrawlLabel, 0, 4)
        TableLayoutPanel2.Controls.Add(SupplyUnderSlabLabel, 0, 5)
        TableLayoutPanel2.Controls.Add(AtticSupplyDoubleInput, 2, 1)
        TableLayoutPanel2.Controls.Add(AtticReturnDoubleInput, 3, 1)
        TableLayoutPanel2.Controls.Add(OpenCrawlSupplyDoubleInput, 2, 2)
        TableLayoutPanel2.Controls.Add(OpenCrawlReturnDoubleInput, 3, 2)
        TableLayoutPanel2.Controls.Add(ClosedCrawlSupplyDoubleInput, 2, 3)
        TableLayoutPanel2.Controls.Add(ClosedCrawlReturnDoubleInput, 3, 3)
        TableLayoutPanel2.Controls.Add(BasementClosedCrawlSupplyDoubleInput, 2, 4)
        TableLayoutPanel2.Controls.Add(BasementClosedCrawlReturnDoubleInput, 3, 4)
        TableLayoutPanel2.Controls.Add(SupplyUnderSlabSupplyDoubleInput, 2, 5)
        TableLayoutPanel2.Controls.Add(SupplyUnderSlabReturnDoubleInput, 3, 5)
        TableLayoutPanel2.Controls.Add(EncapsulationNoteLocationLabel, 0, 8)
        TableLayoutPanel2.Location = New Point(35, 0)
        TableLayoutPanel2.Name = "TableLayoutPanel2"
        TableLayoutPanel2.RowCount = 9
        TableLayoutPanel2.RowStyles.Add(New RowStyle())
        TableLayoutPanel2.RowStyles.Add(New RowStyle())
        TableLayoutPanel2.RowStyles.Add(New RowStyle())
        TableLayoutPanel2.RowStyles.Add(New RowStyle())
        TableLayoutPanel2.RowStyles.Add(New RowStyle())
        TableLayoutPanel2.RowStyles.Add(New RowStyle())
        TableLayoutPanel2.RowStyles.Add(New RowStyle())
        TableLayoutPanel2.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        TableLayoutPanel2.RowStyles.Add(New RowStyle())
        TableLayoutPanel2.Size = New Size(576, 256)
        TableLayoutPanel2.TabIndex = 0
        ' TableLayoutPanel5
        TableLayoutPanel5.Anchor = AnchorStyles.Top
        TableLayoutPanel5.AutoSizeMode = AutoSizeMode.GrowAndShrink
        TableLayoutPanel5.ColumnCount = 2
        TableLayoutPanel5.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel5.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel5.Controls.Add(ConditionedSpaceReturnPercentLabel, 1, 0)
        TableLayoutPanel5.Controls.Add(ConditionedSpaceReturnLabel, 0, 0)
        TableLayoutPanel5.Location = New Point(284, 153)
        TableLayoutPanel5.Margin = New Padding(0)
        TableLayoutPanel5.Name = "TableLayoutPanel5"
        TableLayoutPanel5.RowCount = 1
        TableLayoutPanel5.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        TableLayoutPanel5.Size = New Size(65, 23)
        TableLayoutPanel5.TabIndex = 20
        ' ConditionedSpaceReturnPercentLabel
        ConditionedSpaceReturnPercentLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ConditionedSpaceReturnPercentLabel.AutoSize = True
        ConditionedSpaceReturnPercentLabel.BackgroundStyle.Class = ""
        ConditionedSpaceReturnPercentLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ConditionedSpaceReturnPercentLabel.Location = New Point(50, 5)
        ConditionedSpaceReturnPercentLabel.Margin = New Padding(3, 5, 3, 3)
        ConditionedSpaceReturnPercentLabel.Name = "ConditionedSpaceReturnPercentLabel"
        ConditionedSpaceReturnPercentLabel.Size = New Size(12, 15)
        ConditionedSpaceReturnPercentLabel.TabIndex = 20
        ConditionedSpaceReturnPercentLabel.Text = "%"
        ' ConditionedSpaceReturnLabel
        ConditionedSpaceReturnLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ConditionedSpaceReturnLabel.BackgroundStyle.Class = ""
        ConditionedSpaceReturnLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ConditionedSpaceReturnLabel.Location = New Point(3, 5)
        ConditionedSpaceReturnLabel.Margin = New Padding(3, 5, 3, 3)
        ConditionedSpaceReturnLabel.Name = "ConditionedSpaceReturnLabel"
        ConditionedSpaceReturnLabel.Size = New Size(41, 15)
        ConditionedSpaceReturnLabel.TabIndex = 19
        ConditionedSpaceReturnLabel.Text = "ConditionedSpaceReturnLabel"
        ConditionedSpaceReturnLabel.TextAlignment = StringAlignment.Far
        ' AtticDuctLocationTableLayoutPanel
        AtticDuctLocationTableLayoutPanel.AutoSize = True
        AtticDuctLocationTableLayoutPanel.AutoSizeMode = AutoSizeMode.GrowAndShrink
        AtticDuctLocationTableLayoutPanel.ColumnCount = 2
        AtticDuctLocationTableLayoutPanel.ColumnStyles.Add(New ColumnStyle())
        AtticDuctLocationTableLayoutPanel.ColumnStyles.Add(New ColumnStyle())
        AtticDuctLocationTableLayoutPanel.Controls.Add(AtticDuctLocationLabel, 0, 0)
        AtticDuctLocationTableLayoutPanel.Controls.Add(AtticDuctLocationComboBox, 1, 0)
        AtticDuctLocationTableLayoutPanel.Location = New Point(380, 23)
        AtticDuctLocationTableLayoutPanel.Margin = New Padding(0)
        AtticDuctLocationTableLayoutPanel.Name = "AtticDuctLocationTableLayoutPanel"
        AtticDuctLocationTableLayoutPanel.RowCount = 1
        AtticDuctLocationTableLayoutPanel.RowStyles.Add(New RowStyle())
        AtticDuctLocationTableLayoutPanel.Size = New Size(196, 23)
        AtticDuctLocationTableLayoutPanel.TabIndex = 23
        ' AtticDuctLocationLabel
        AtticDuctLocationLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        AtticDuctLocationLabel.AutoSize = True
        AtticDuctLocationLabel.BackgroundStyle.Class = ""
        AtticDuctLocationLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        AtticDuctLocationLabel.Location = New Point(3, 5)
        AtticDuctLocationLabel.Margin = New Padding(3, 5, 3, 3)
        AtticDuctLocationLabel.Name = "AtticDuctLocationLabel"
        AtticDuctLocationLabel.Size = New Size(115, 15)
        AtticDuctLocationLabel.TabIndex = 23
        AtticDuctLocationLabel.Text = "AtticDuctLocationLabel"
        ' AtticDuctLocationComboBox
        AtticDuctLocationComboBox.DisplayMember = "Text"
        AtticDuctLocationComboBox.DrawMode = DrawMode.OwnerDrawFixed
        AtticDuctLocationComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        AtticDuctLocationComboBox.FormattingEnabled = True
        AtticDuctLocationComboBox.ItemHeight = 11
        AtticDuctLocationComboBox.Location = New Point(124, 3)
        AtticDuctLocationComboBox.Name = "AtticDuctLocationComboBox"
        AtticDuctLocationComboBox.Size = New Size(69, 17)
        AtticDuctLocationComboBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        AtticDuctLocationComboBox.TabIndex = 22
        ' TableLayoutPanel4
        TableLayoutPanel4.Anchor = AnchorStyles.Top
        TableLayoutPanel4.AutoSizeMode = AutoSizeMode.GrowAndShrink
        TableLayoutPanel4.ColumnCount = 2
        TableLayoutPanel4.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel4.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel4.Controls.Add(ConditionedSpaceSupplyPercentLabel, 1, 0)
        TableLayoutPanel4.Controls.Add(ConditionedSpaceSupplyLabel, 0, 0)
        TableLayoutPanel4.Location = New Point(178, 153)
        TableLayoutPanel4.Margin = New Padding(0)
        TableLayoutPanel4.Name = "TableLayoutPanel4"
        TableLayoutPanel4.RowCount = 1
        TableLayoutPanel4.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        TableLayoutPanel4.Size = New Size(65, 23)
        TableLayoutPanel4.TabIndex = 21
        ' ConditionedSpaceSupplyPercentLabel
        ConditionedSpaceSupplyPercentLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ConditionedSpaceSupplyPercentLabel.AutoSize = True
        ConditionedSpaceSupplyPercentLabel.BackgroundStyle.Class = ""
        ConditionedSpaceSupplyPercentLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ConditionedSpaceSupplyPercentLabel.Location = New Point(50, 5)
        ConditionedSpaceSupplyPercentLabel.Margin = New Padding(3, 5, 3, 3)
        ConditionedSpaceSupplyPercentLabel.Name = "ConditionedSpaceSupplyPercentLabel"
        ConditionedSpaceSupplyPercentLabel.Size = New Size(12, 15)
        ConditionedSpaceSupplyPercentLabel.TabIndex = 21
        ConditionedSpaceSupplyPercentLabel.Text = "%"
        ' ConditionedSpaceSupplyLabel
        ConditionedSpaceSupplyLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ConditionedSpaceSupplyLabel.BackgroundStyle.Class = ""
        ConditionedSpaceSupplyLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ConditionedSpaceSupplyLabel.Location = New Point(3, 5)
        ConditionedSpaceSupplyLabel.Margin = New Padding(3, 5, 3, 3)
        ConditionedSpaceSupplyLabel.Name = "ConditionedSpaceSupplyLabel"
        ConditionedSpaceSupplyLabel.Size = New Size(41, 15)
        ConditionedSpaceSupplyLabel.TabIndex = 20
        ConditionedSpaceSupplyLabel.Text = "ConditionedSpaceSupplyLabel"
        ConditionedSpaceSupplyLabel.TextAlignment = StringAlignment.Far
        ' ConditionedSpaceLabel
        ConditionedSpaceLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ConditionedSpaceLabel.AutoSize = True
        ConditionedSpaceLabel.BackgroundStyle.Class = ""
        ConditionedSpaceLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ConditionedSpaceLabel.Location = New Point(24, 158)
        ConditionedSpaceLabel.Margin = New Padding(3, 5, 3, 3)
        ConditionedSpaceLabel.Name = "ConditionedSpaceLabel"
        ConditionedSpaceLabel.Size = New Size(120, 15)
        ConditionedSpaceLabel.TabIndex = 8
        ConditionedSpaceLabel.Text = "ConditionedSpaceLabel"
        ' SupplyPercentLabel
        SupplyPercentLabel.Anchor = AnchorStyles.None
        SupplyPercentLabel.AutoSize = True
        SupplyPercentLabel.BackgroundStyle.Class = ""
        SupplyPercentLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        SupplyPercentLabel.Location = New Point(160, 5)
        SupplyPercentLabel.Margin = New Padding(3, 5, 3, 3)
        SupplyPercentLabel.Name = "SupplyPercentLabel"
        SupplyPercentLabel.Size = New Size(101, 15)
        SupplyPercentLabel.TabIndex = 1
        SupplyPercentLabel.Text = "SupplyPercentLabel"
        ' ReturnPercentLabel
        ReturnPercentLabel.Anchor = AnchorStyles.None
        ReturnPercentLabel.AutoSize = True
        ReturnPercentLabel.BackgroundStyle.Class = ""
        ReturnPercentLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ReturnPercentLabel.Location = New Point(267, 5)
        ReturnPercentLabel.Margin = New Padding(3, 5, 3, 3)
        ReturnPercentLabel.Name = "ReturnPercentLabel"
        ReturnPercentLabel.Size = New Size(100, 15)
        ReturnPercentLabel.TabIndex = 2
        ReturnPercentLabel.Text = "ReturnPercentLabel"
        ' AtticLabel
        AtticLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        AtticLabel.AutoSize = True
        AtticLabel.BackgroundStyle.Class = ""
        AtticLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        AtticLabel.Location = New Point(93, 28)
        AtticLabel.Margin = New Padding(3, 5, 3, 3)
        AtticLabel.Name = "AtticLabel"
        AtticLabel.Size = New Size(51, 15)
        AtticLabel.TabIndex = 3
        AtticLabel.Text = "AtticLabel"
        ' OpenCrawlspaceLabel
        OpenCrawlspaceLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        OpenCrawlspaceLabel.AutoSize = True
        OpenCrawlspaceLabel.BackgroundStyle.Class = ""
        OpenCrawlspaceLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        OpenCrawlspaceLabel.Location = New Point(30, 54)
        OpenCrawlspaceLabel.Margin = New Padding(3, 5, 3, 3)
        OpenCrawlspaceLabel.Name = "OpenCrawlspaceLabel"
        OpenCrawlspaceLabel.Size = New Size(114, 15)
        OpenCrawlspaceLabel.TabIndex = 4
        OpenCrawlspaceLabel.Text = "OpenCrawlspaceLabel"
        ' ClosedCrawlspaceLabel
        ClosedCrawlspaceLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ClosedCrawlspaceLabel.AutoSize = True
        ClosedCrawlspaceLabel.BackgroundStyle.Class = ""
        ClosedCrawlspaceLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ClosedCrawlspaceLabel.Location = New Point(23, 80)
        ClosedCrawlspaceLabel.Margin = New Padding(3, 5, 3, 3)
        ClosedCrawlspaceLabel.Name = "ClosedCrawlspaceLabel"
        ClosedCrawlspaceLabel.Size = New Size(121, 15)
        ClosedCrawlspaceLabel.TabIndex = 5
        ClosedCrawlspaceLabel.Text = "ClosedCrawlspaceLabel"
        ' BasementClosedCrawlLabel
        BasementClosedCrawlLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BasementClosedCrawlLabel.AutoSize = True
        BasementClosedCrawlLabel.BackgroundStyle.Class = ""
        BasementClosedCrawlLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        BasementClosedCrawlLabel.Location = New Point(3, 106)
        BasementClosedCrawlLabel.Margin = New Padding(3, 5, 3, 3)
        BasementClosedCrawlLabel.Name = "BasementClosedCrawlLabel"
        BasementClosedCrawlLabel.Size = New Size(141, 15)
        BasementClosedCrawlLabel.TabIndex = 6
        BasementClosedCrawlLabel.Text = "BasementClosedCrawlLabel"
        ' SupplyUnderSlabLabel
        SupplyUnderSlabLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        SupplyUnderSlabLabel.AutoSize = True
        SupplyUnderSlabLabel.BackgroundStyle.Class = ""
        SupplyUnderSlabLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        SupplyUnderSlabLabel.Location = New Point(29, 132)
        SupplyUnderSlabLabel.Margin = New Padding(3, 5, 3, 3)
        SupplyUnderSlabLabel.Name = "SupplyUnderSlabLabel"
        SupplyUnderSlabLabel.Size = New Size(115, 15)
        SupplyUnderSlabLabel.TabIndex = 7
        SupplyUnderSlabLabel.Text = "SupplyUnderSlabLabel"
        ' AtticSupplyDoubleInput
        AtticSupplyDoubleInput.Anchor = AnchorStyles.None
        AtticSupplyDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        AtticSupplyDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        AtticSupplyDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        AtticSupplyDoubleInput.DisplayFormat = "##0.#"
        AtticSupplyDoubleInput.Increment = 10R
        AtticSupplyDoubleInput.Location = New Point(180, 26)
        AtticSupplyDoubleInput.MaxValue = 100R
        AtticSupplyDoubleInput.MinValue = 0R
        AtticSupplyDoubleInput.Name = "AtticSupplyDoubleInput"
        AtticSupplyDoubleInput.ShowUpDown = True
        AtticSupplyDoubleInput.Size = New Size(60, 20)
        AtticSupplyDoubleInput.TabIndex = 9
        ' AtticReturnDoubleInput
        AtticReturnDoubleInput.Anchor = AnchorStyles.None
        AtticReturnDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        AtticReturnDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        AtticReturnDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        AtticReturnDoubleInput.DisplayFormat = "##0.#"
        AtticReturnDoubleInput.Increment = 10R
        AtticReturnDoubleInput.Location = New Point(287, 26)
        AtticReturnDoubleInput.MaxValue = 100R
        AtticReturnDoubleInput.MinValue = 0R
        AtticReturnDoubleInput.Name = "AtticReturnDoubleInput"
        AtticReturnDoubleInput.ShowUpDown = True
        AtticReturnDoubleInput.Size = New Size(60, 20)
        AtticReturnDoubleInput.TabIndex = 10
        ' OpenCrawlSupplyDoubleInput
        OpenCrawlSupplyDoubleInput.Anchor = AnchorStyles.None
        OpenCrawlSupplyDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        OpenCrawlSupplyDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        OpenCrawlSupplyDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        OpenCrawlSupplyDoubleInput.DisplayFormat = "##0.#"
        OpenCrawlSupplyDoubleInput.Increment = 10R
        OpenCrawlSupplyDoubleInput.Location = New Point(180, 52)
        OpenCrawlSupplyDoubleInput.MaxValue = 100R
        OpenCrawlSupplyDoubleInput.MinValue = 0R
        OpenCrawlSupplyDoubleInput.Name = "OpenCrawlSupplyDoubleInput"
        OpenCrawlSupplyDoubleInput.ShowUpDown = True
        OpenCrawlSupplyDoubleInput.Size = New Size(60, 20)
        OpenCrawlSupplyDoubleInput.TabIndex = 12
        ' OpenCrawlReturnDoubleInput
        OpenCrawlReturnDoubleInput.Anchor = AnchorStyles.None
        OpenCrawlReturnDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        OpenCrawlReturnDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        OpenCrawlReturnDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        OpenCrawlReturnDoubleInput.DisplayFormat = "##0.#"
        OpenCrawlReturnDoubleInput.Increment = 10R
        OpenCrawlReturnDoubleInput.Location = New Point(287, 52)
        OpenCrawlReturnDoubleInput.MaxValue = 100R
        OpenCrawlReturnDoubleInput.MinValue = 0R
        OpenCrawlReturnDoubleInput.Name = "OpenCrawlReturnDoubleInput"
        OpenCrawlReturnDoubleInput.ShowUpDown = True
        OpenCrawlReturnDoubleInput.Size = New Size(60, 20)
        OpenCrawlReturnDoubleInput.TabIndex = 13
        ' ClosedCrawlSupplyDoubleInput
        ClosedCrawlSupplyDoubleInput.Anchor = AnchorStyles.None
        ClosedCrawlSupplyDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        ClosedCrawlSupplyDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ClosedCrawlSupplyDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        ClosedCrawlSupplyDoubleInput.DisplayFormat = "##0.#"
        ClosedCrawlSupplyDoubleInput.Increment = 10R
        ClosedCrawlSupplyDoubleInput.Location = New Point(180, 78)
        ClosedCrawlSupplyDoubleInput.MaxValue = 100R
        ClosedCrawlSupplyDoubleInput.MinValue = 0R
        ClosedCrawlSupplyDoubleInput.Name = "ClosedCrawlSupplyDoubleInput"
        ClosedCrawlSupplyDoubleInput.ShowUpDown = True
        ClosedCrawlSupplyDoubleInput.Size = New Size(60, 20)
        ClosedCrawlSupplyDoubleInput.TabIndex = 14
        ' ClosedCrawlReturnDoubleInput
        ClosedCrawlReturnDoubleInput.Anchor = AnchorStyles.None
        ClosedCrawlReturnDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        ClosedCrawlReturnDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ClosedCrawlReturnDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        ClosedCrawlReturnDoubleInput.DisplayFormat = "##0.#"
        ClosedCrawlReturnDoubleInput.Increment = 10R
        ClosedCrawlReturnDoubleInput.Location = New Point(287, 78)
        ClosedCrawlReturnDoubleInput.MaxValue = 100R
        ClosedCrawlReturnDoubleInput.MinValue = 0R
        ClosedCrawlReturnDoubleInput.Name = "ClosedCrawlReturnDoubleInput"
        ClosedCrawlReturnDoubleInput.ShowUpDown = True
        ClosedCrawlReturnDoubleInput.Size = New Size(60, 20)
        ClosedCrawlReturnDoubleInput.TabIndex = 15
        ' BasementClosedCrawlSupplyDoubleInput
        BasementClosedCrawlSupplyDoubleInput.Anchor = AnchorStyles.None
        BasementClosedCrawlSupplyDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        BasementClosedCrawlSupplyDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        BasementClosedCrawlSupplyDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        BasementClosedCrawlSupplyDoubleInput.DisplayFormat = "##0.#"
        BasementClosedCrawlSupplyDoubleInput.Increment = 10R
        BasementClosedCrawlSupplyDoubleInput.Location = New Point(180, 104)
        BasementClosedCrawlSupplyDoubleInput.MaxValue = 100R
        BasementClosedCrawlSupplyDoubleInput.MinValue = 0R
        BasementClosedCrawlSupplyDoubleInput.Name = "BasementClosedCrawlSupplyDoubleInput"
        BasementClosedCrawlSupplyDoubleInput.ShowUpDown = True
        BasementClosedCrawlSupplyDoubleInput.Size = New Size(60, 20)
        BasementClosedCrawlSupplyDoubleInput.TabIndex = 16
        ' BasementClosedCrawlReturnDoubleInput
        BasementClosedCrawlReturnDoubleInput.Anchor = AnchorStyles.None
        BasementClosedCrawlReturnDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        BasementClosedCrawlReturnDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        BasementClosedCrawlReturnDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        BasementClosedCrawlReturnDoubleInput.DisplayFormat = "##0.#"
        BasementClosedCrawlReturnDoubleInput.Increment = 10R
        BasementClosedCrawlReturnDoubleInput.Location = New Point(287, 104)
        BasementClosedCrawlReturnDoubleInput.MaxValue = 100R
        BasementClosedCrawlReturnDoubleInput.MinValue = 0R
        BasementClosedCrawlReturnDoubleInput.Name = "BasementClosedCrawlReturnDoubleInput"
        BasementClosedCrawlReturnDoubleInput.ShowUpDown = True
        BasementClosedCrawlReturnDoubleInput.Size = New Size(60, 20)
        BasementClosedCrawlReturnDoubleInput.TabIndex = 17
        ' SupplyUnderSlabSupplyDoubleInput
        SupplyUnderSlabSupplyDoubleInput.Anchor = AnchorStyles.None
        SupplyUnderSlabSupplyDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        SupplyUnderSlabSupplyDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        SupplyUnderSlabSupplyDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        SupplyUnderSlabSupplyDoubleInput.DisplayFormat = "##0.#"
        SupplyUnderSlabSupplyDoubleInput.Increment = 10R
        SupplyUnderSlabSupplyDoubleInput.Location = New Point(180, 130)
        SupplyUnderSlabSupplyDoubleInput.MaxValue = 100R
        SupplyUnderSlabSupplyDoubleInput.MinValue = 0R
        SupplyUnderSlabSupplyDoubleInput.Name = "SupplyUnderSlabSupplyDoubleInput"
        SupplyUnderSlabSupplyDoubleInput.ShowUpDown = True
        SupplyUnderSlabSupplyDoubleInput.Size = New Size(60, 20)
        SupplyUnderSlabSupplyDoubleInput.TabIndex = 18
        ' SupplyUnderSlabReturnDoubleInput
        SupplyUnderSlabReturnDoubleInput.Anchor = AnchorStyles.None
        SupplyUnderSlabReturnDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        SupplyUnderSlabReturnDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        SupplyUnderSlabReturnDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        SupplyUnderSlabReturnDoubleInput.DisplayFormat = "##0.#"
        SupplyUnderSlabReturnDoubleInput.Increment = 10R
        SupplyUnderSlabReturnDoubleInput.Location = New Point(287, 130)
        SupplyUnderSlabReturnDoubleInput.MaxValue = 100R
        SupplyUnderSlabReturnDoubleInput.MinValue = 0R
        SupplyUnderSlabReturnDoubleInput.Name = "SupplyUnderSlabReturnDoubleInput"
        SupplyUnderSlabReturnDoubleInput.ShowUpDown = True
        SupplyUnderSlabReturnDoubleInput.Size = New Size(60, 20)
        SupplyUnderSlabReturnDoubleInput.TabIndex = 19
        ' EncapsulationNoteLocationLabel
        EncapsulationNoteLocationLabel.BackgroundStyle.Class = ""
        EncapsulationNoteLocationLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        TableLayoutPanel2.SetColumnSpan(EncapsulationNoteLocationLabel, 6)
        EncapsulationNoteLocationLabel.Location = New Point(3, 201)
        EncapsulationNoteLocationLabel.Margin = New Padding(3, 5, 3, 3)
        EncapsulationNoteLocationLabel.Name = "EncapsulationNoteLocationLabel"
        EncapsulationNoteLocationLabel.Size = New Size(373, 52)
        EncapsulationNoteLocationLabel.TabIndex = 21
        EncapsulationNoteLocationLabel.Text = "EncapsulationNoteLocationLabel"
        EncapsulationNoteLocationLabel.TextLineAlignment = StringAlignment.Near
        EncapsulationNoteLocationLabel.WordWrap = True
        ' WizardPageStep3Details
        WizardPageStep3Details.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        WizardPageStep3Details.AntiAlias = False
        WizardPageStep3Details.CausesValidation = False
        WizardPageStep3Details.Controls.Add(TableLayoutPanel3)
        WizardPageStep3Details.Location = New Point(7, 72)
        WizardPageStep3Details.Name = "WizardPageStep3Details"
        WizardPageStep3Details.PageDescription = "WizardPageStep3Details"
        WizardPageStep3Details.PageTitle = "WizardPageStep3Details"
        WizardPageStep3Details.Size = New Size(575, 335)
        WizardPageStep3Details.Style.Class = ""
        WizardPageStep3Details.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        WizardPageStep3Details.StyleMouseDown.Class = ""
        WizardPageStep3Details.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        WizardPageStep3Details.StyleMouseOver.Class = ""
        WizardPageStep3Details.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        WizardPageStep3Details.TabIndex = 9
        ' TableLayoutPanel3
        TableLayoutPanel3.AutoSize = True
        TableLayoutPanel3.AutoSizeMode = AutoSizeMode.GrowAndShrink
        TableLayoutPanel3.ColumnCount = 2
        TableLayoutPanel3.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel3.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel3.Controls.Add(DuctAreaReturnMeasureInputTextBox, 1, 2)
        TableLayoutPanel3.Controls.Add(DuctAreaSupplyMeasureInputTextBox, 1, 1)
        TableLayoutPanel3.Controls.Add(CheckBoxAutoCalcSRArea, 0, 0)
        TableLayoutPanel3.Controls.Add(AutoCalcSRAreaLabel, 1, 0)
        TableLayoutPanel3.Controls.Add(DuctAreaSupplyLabel, 0, 1)
        TableLayoutPanel3.Controls.Add(TableLayoutPanel6, 1, 3)
        TableLayoutPanel3.Controls.Add(ReturnGrilleComboBoxEx, 1, 12)
        TableLayoutPanel3.Controls.Add(SupplyOutletComboBoxEx, 1, 11)
        TableLayoutPanel3.Controls.Add(TableLayoutPanel7, 1, 9)
        TableLayoutPanel3.Controls.Add(TableLayoutPanel8, 1, 10)
        TableLayoutPanel3.Controls.Add(ReturnCFMComboBoxEx, 1, 8)
        TableLayoutPanel3.Controls.Add(HeatingDischargeTempMeasureInputTextBox, 1, 7)
        TableLayoutPanel3.Controls.Add(VentConfigurationComboBoxEx, 1, 5)
        TableLayoutPanel3.Controls.Add(DuctLeakageComboBoxEx, 1, 4)
        TableLayoutPanel3.Controls.Add(ReturnGrillePositionLabel, 0, 12)
        TableLayoutPanel3.Controls.Add(DuctInsulationLabel, 0, 3)
        TableLayoutPanel3.Controls.Add(DuctLeakageLabel, 0, 4)
        TableLayoutPanel3.Controls.Add(VentConfigurationLabel, 0, 5)
        TableLayoutPanel3.Controls.Add(AtticConstructionLabel, 0, 6)
        TableLayoutPanel3.Controls.Add(HeatingDischargeLabel, 0, 7)
        TableLayoutPanel3.Controls.Add(TargetReturnCFMLabel, 0, 8)
        TableLayoutPanel3.Controls.Add(SupplyRisersDropsLabel, 0, 9)
        TableLayoutPanel3.Controls.Add(ReturnRisersDropsLabel, 0, 10)
        TableLayoutPanel3.Controls.Add(SupplyOutletPositionLabel, 0, 11)
        TableLayoutPanel3.Controls.Add(AtticConstructionComboBoxEx, 1, 6)
        TableLayoutPanel3.Controls.Add(DuctAreaReturnLabel, 0, 2)
        TableLayoutPanel3.Location = New Point(34, 0)
        TableLayoutPanel3.Name = "TableLayoutPanel3"
        TableLayoutPanel3.RowCount = 13
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle())
        TableLayoutPanel3.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        TableLayoutPanel3.RowStyles.Add(New RowStyle(SizeType.Absolute, 20F))
        TableLayoutPanel3.Size = New Size(364, 332)
        TableLayoutPanel3.TabIndex = 0
        ' DuctAreaReturnMeasureInputTextBox
        DuctAreaReturnMeasureInputTextBox.AdditionalText = Nothing
        DuctAreaReturnMeasureInputTextBox.AllowEmpty = True
        DuctAreaReturnMeasureInputTextBox.Anchor = AnchorStyles.Left
        DuctAreaReturnMeasureInputTextBox.AutoSize = True
        DuctAreaReturnMeasureInputTextBox.AutoSizeMode = AutoSizeMode.GrowAndShrink
        DuctAreaReturnMeasureInputTextBox.Location = New Point(141, 53)
        DuctAreaReturnMeasureInputTextBox.Margin = New Padding(3, 3, 3, 1)
        DuctAreaReturnMeasureInputTextBox.Name = "DuctAreaReturnMeasureInputTextBox"
        DuctAreaReturnMeasureInputTextBox.ShowButton = False
        DuctAreaReturnMeasureInputTextBox.ShowUnits = True
        DuctAreaReturnMeasureInputTextBox.Size = New Size(90, 20)
        DuctAreaReturnMeasureInputTextBox.TabIndex = 102
        DuctAreaReturnMeasureInputTextBox.Template = Nothing
        DuctAreaReturnMeasureInputTextBox.TextBoxWidth = 90
        DuctAreaReturnMeasureInputTextBox.WatermarkColor = SystemColors.GrayText
        DuctAreaReturnMeasureInputTextBox.WatermarkEnabled = True
        DuctAreaReturnMeasureInputTextBox.WatermarkFont = Nothing
        DuctAreaReturnMeasureInputTextBox.WaterMarkText = ""
        ' DuctAreaSupplyMeasureInputTextBox
        DuctAreaSupplyMeasureInputTextBox.AdditionalText = Nothing
        DuctAreaSupplyMeasureInputTextBox.AllowEmpty = True
        DuctAreaSupplyMeasureInputTextBox.Anchor = AnchorStyles.Left
        DuctAreaSupplyMeasureInputTextBox.AutoSize = True
        DuctAreaSupplyMeasureInputTextBox.AutoSizeMode = AutoSizeMode.GrowAndShrink
        DuctAreaSupplyMeasureInputTextBox.Location = New Point(141, 29)
        DuctAreaSupplyMeasureInputTextBox.Margin = New Padding(3, 3, 3, 1)
        DuctAreaSupplyMeasureInputTextBox.Name = "DuctAreaSupplyMeasureInputTextBox"
        DuctAreaSupplyMeasureInputTextBox.ShowButton = False
        DuctAreaSupplyMeasureInputTextBox.ShowUnits = True
        DuctAreaSupplyMeasureInputTextBox.Size = New Size(90, 20)
        DuctAreaSupplyMeasureInputTextBox.TabIndex = 101
        DuctAreaSupplyMeasureInputTextBox.Template = Nothing
        DuctAreaSupplyMeasureInputTextBox.TextBoxWidth = 90
        DuctAreaSupplyMeasureInputTextBox.WatermarkColor = SystemColors.GrayText
        DuctAreaSupplyMeasureInputTextBox.WatermarkEnabled = True
        DuctAreaSupplyMeasureInputTextBox.WatermarkFont = Nothing
        DuctAreaSupplyMeasureInputTextBox.WaterMarkText = ""
        ' CheckBoxAutoCalcSRArea
        CheckBoxAutoCalcSRArea.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        CheckBoxAutoCalcSRArea.BackgroundStyle.Class = ""
        CheckBoxAutoCalcSRArea.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        CheckBoxAutoCalcSRArea.Location = New Point(116, 0)
        CheckBoxAutoCalcSRArea.Margin = New Padding(3, 0, 3, 3)
        CheckBoxAutoCalcSRArea.Name = "CheckBoxAutoCalcSRArea"
        CheckBoxAutoCalcSRArea.Size = New Size(19, 23)
        CheckBoxAutoCalcSRArea.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        CheckBoxAutoCalcSRArea.TabIndex = 100
        ' AutoCalcSRAreaLabel
        AutoCalcSRAreaLabel.AutoSize = True
        AutoCalcSRAreaLabel.BackgroundStyle.Class = ""
        AutoCalcSRAreaLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        AutoCalcSRAreaLabel.Location = New Point(141, 5)
        AutoCalcSRAreaLabel.Margin = New Padding(3, 5, 3, 3)
        AutoCalcSRAreaLabel.Name = "AutoCalcSRAreaLabel"
        AutoCalcSRAreaLabel.Size = New Size(113, 15)
        AutoCalcSRAreaLabel.TabIndex = 114
        AutoCalcSRAreaLabel.Text = "AutoCalcSRAreaLabel"
        ' DuctAreaSupplyLabel
        DuctAreaSupplyLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        DuctAreaSupplyLabel.AutoSize = True
        DuctAreaSupplyLabel.BackgroundStyle.Class = ""
        DuctAreaSupplyLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        DuctAreaSupplyLabel.Location = New Point(26, 31)
        DuctAreaSupplyLabel.Margin = New Padding(3, 5, 3, 3)
        DuctAreaSupplyLabel.Name = "DuctAreaSupplyLabel"
        DuctAreaSupplyLabel.Size = New Size(109, 15)
        DuctAreaSupplyLabel.TabIndex = 6
        DuctAreaSupplyLabel.Text = "DuctAreaSupplyLabel"
        ' TableLayoutPanel6
        TableLayoutPanel6.AutoSize = True
        TableLayoutPanel6.AutoSizeMode = AutoSizeMode.GrowAndShrink
        TableLayoutPanel6.ColumnCount = 2
        TableLayoutPanel6.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel6.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel6.Controls.Add(DuctInsulationUnitsLabel, 1, 0)
        TableLayoutPanel6.Controls.Add(DuctInsulationComboBoxEx, 0, 0)
        TableLayoutPanel6.Location = New Point(138, 74)
        TableLayoutPanel6.Margin = New Padding(0)
        TableLayoutPanel6.Name = "TableLayoutPanel6"
        TableLayoutPanel6.RowCount = 1
        TableLayoutPanel6.RowStyles.Add(New RowStyle())
        TableLayoutPanel6.RowStyles.Add(New RowStyle(SizeType.Absolute, 26F))
        TableLayoutPanel6.Size = New Size(226, 26)
        TableLayoutPanel6.TabIndex = 1
        ' DuctInsulationUnitsLabel
        DuctInsulationUnitsLabel.AutoSize = True
        DuctInsulationUnitsLabel.BackgroundStyle.Class = ""
        DuctInsulationUnitsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        DuctInsulationUnitsLabel.Location = New Point(99, 5)
        DuctInsulationUnitsLabel.Margin = New Padding(3, 5, 3, 3)
        DuctInsulationUnitsLabel.Name = "DuctInsulationUnitsLabel"
        DuctInsulationUnitsLabel.Size = New Size(124, 15)
        DuctInsulationUnitsLabel.TabIndex = 113
        DuctInsulationUnitsLabel.Text = "DuctInsulationUnitsLabel"
        ' DuctInsulationComboBoxEx
        DuctInsulationComboBoxEx.Anchor = AnchorStyles.Left
        DuctInsulationComboBoxEx.DisplayMember = "Text"
        DuctInsulationComboBoxEx.DrawMode = DrawMode.OwnerDrawFixed
        DuctInsulationComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        DuctInsulationComboBoxEx.FormattingEnabled = True
        DuctInsulationComboBoxEx.ItemHeight = 14
        DuctInsulationComboBoxEx.Items.AddRange(New Object() {ComboItem1, ComboItem2, ComboItem3, ComboItem4, ComboItem5})
        DuctInsulationComboBoxEx.Location = New Point(3, 3)
        DuctInsulationComboBoxEx.Name = "DuctInsulationComboBoxEx"
        DuctInsulationComboBoxEx.Size = New Size(90, 20)
        DuctInsulationComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        DuctInsulationComboBoxEx.TabIndex = 103
        ' ComboItem1
        ComboItem1.Text = "0.06, 0.06"
        ' ComboItem2
        ComboItem2.Text = "0.09, 0.15"
        ' ComboItem3
        ComboItem3.Text = "0.12, 0.24"
        ' ComboItem4
        ComboItem4.Text = "0.24, 0.47"
        ' ComboItem5
        ComboItem5.Text = "0.35, 0.7"
        ' ReturnGrilleComboBoxEx
        ReturnGrilleComboBoxEx.DisplayMember = "Text"
        ReturnGrilleComboBoxEx.DrawMode = DrawMode.OwnerDrawFixed
        ReturnGrilleComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        ReturnGrilleComboBoxEx.FormattingEnabled = True
        ReturnGrilleComboBoxEx.ItemHeight = 14
        ReturnGrilleComboBoxEx.Items.AddRange(New Object() {CloseToTheAirHandlerCotaComboItem, AwayFromTheAirHandlerComboItem})
        ReturnGrilleComboBoxEx.Location = New Point(141, 309)
        ReturnGrilleComboBoxEx.Name = "ReturnGrilleComboBoxEx"
        ReturnGrilleComboBoxEx.Size = New Size(155, 20)
        ReturnGrilleComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        ReturnGrilleComboBoxEx.TabIndex = 112
        ' CloseToTheAirHandlerCotaComboItem
        CloseToTheAirHandlerCotaComboItem.Text = "Close to the Air Handler"
        ' AwayFromTheAirHandlerComboItem
        AwayFromTheAirHandlerComboItem.Text = "Away from the Air Handler"
        ' SupplyOutletComboBoxEx
        SupplyOutletComboBoxEx.Anchor = AnchorStyles.Left
        SupplyOutletComboBoxEx.DisplayMember = "Text"
        SupplyOutletComboBoxEx.DrawMode = DrawMode.OwnerDrawFixed
        SupplyOutletComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        SupplyOutletComboBoxEx.FormattingEnabled = True
        SupplyOutletComboBoxEx.ItemHeight = 14
        SupplyOutletComboBoxEx.Items.AddRange(New Object() {CenterofRoomComboItem, PerimeterComboItem})
        SupplyOutletComboBoxEx.Location = New Point(141, 283)
        SupplyOutletComboBoxEx.Name = "SupplyOutletComboBoxEx"
        SupplyOutletComboBoxEx.Size = New Size(155, 20)
        SupplyOutletComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        SupplyOutletComboBoxEx.TabIndex = 111
        ' CenterofRoomComboItem
        CenterofRoomComboItem.Text = "Center of Room"
        ' PerimeterComboItem
        PerimeterComboItem.Text = "Perimeter"
        ' TableLayoutPanel7
        TableLayoutPanel7.AutoSize = True
        TableLayoutPanel7.AutoSizeMode = AutoSizeMode.GrowAndShrink
        TableLayoutPanel7.ColumnCount = 2
        TableLayoutPanel7.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel7.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel7.Controls.Add(PictureBoxSupplyRisers, 0, 0)
        TableLayoutPanel7.Controls.Add(SupplyRisersDropsDoubleInput, 0, 0)
        TableLayoutPanel7.Location = New Point(138, 228)
        TableLayoutPanel7.Margin = New Padding(0)
        TableLayoutPanel7.Name = "TableLayoutPanel7"
        TableLayoutPanel7.RowCount = 1
        TableLayoutPanel7.RowStyles.Add(New RowStyle())
        TableLayoutPanel7.RowStyles.Add(New RowStyle(SizeType.Absolute, 26F))
        TableLayoutPanel7.Size = New Size(92, 26)
        TableLayoutPanel7.TabIndex = 191
        ' PictureBoxSupplyRisers
        PictureBoxSupplyRisers.Anchor = AnchorStyles.Left
        PictureBoxSupplyRisers.Image = My.Resources.Resources.information
        PictureBoxSupplyRisers.Location = New Point(69, 2)
        PictureBoxSupplyRisers.Margin = New Padding(3, 2, 3, 3)
        PictureBoxSupplyRisers.Name = "PictureBoxSupplyRisers"
        PictureBoxSupplyRisers.Size = New Size(20, 20)
        PictureBoxSupplyRisers.SizeMode = PictureBoxSizeMode.Zoom
        PictureBoxSupplyRisers.TabIndex = 190
        PictureBoxSupplyRisers.TabStop = False
        ' SupplyRisersDropsDoubleInput
        SupplyRisersDropsDoubleInput.Anchor = AnchorStyles.Left
        SupplyRisersDropsDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        SupplyRisersDropsDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        SupplyRisersDropsDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        SupplyRisersDropsDoubleInput.DisplayFormat = "0.#"
        SupplyRisersDropsDoubleInput.Increment = 0.5R
        SupplyRisersDropsDoubleInput.Location = New Point(3, 3)
        SupplyRisersDropsDoubleInput.Name = "SupplyRisersDropsDoubleInput"
        SupplyRisersDropsDoubleInput.ShowUpDown = True
        SupplyRisersDropsDoubleInput.Size = New Size(60, 20)
        SupplyRisersDropsDoubleInput.TabIndex = 109
        ' TableLayoutPanel8
        TableLayoutPanel8.AutoSize = True
        TableLayoutPanel8.AutoSizeMode = AutoSizeMode.GrowAndShrink
        TableLayoutPanel8.ColumnCount = 2
        TableLayoutPanel8.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel8.ColumnStyles.Add(New ColumnStyle())
        TableLayoutPanel8.Controls.Add(PictureBoxReturnRisers, 0, 0)
        TableLayoutPanel8.Controls.Add(ReturnRisersDropsDoubleInput, 0, 0)
        TableLayoutPanel8.Location = New Point(138, 254)
        TableLayoutPanel8.Margin = New Padding(0)
        TableLayoutPanel8.Name = "TableLayoutPanel8"
        TableLayoutPanel8.RowCount = 1
        TableLayoutPanel8.RowStyles.Add(New RowStyle())
        TableLayoutPanel8.RowStyles.Add(New RowStyle(SizeType.Absolute, 26F))
        TableLayoutPanel8.Size = New Size(92, 26)
        TableLayoutPanel8.TabIndex = 192
        ' PictureBoxReturnRisers
        PictureBoxReturnRisers.Anchor = AnchorStyles.Left
        PictureBoxReturnRisers.Image = My.Resources.Resources.information
        PictureBoxReturnRisers.Location = New Point(69, 2)
        PictureBoxReturnRisers.Margin = New Padding(3, 2, 3, 3)
        PictureBoxReturnRisers.Name = "PictureBoxReturnRisers"
        PictureBoxReturnRisers.Size = New Size(20, 20)
        PictureBoxReturnRisers.SizeMode = PictureBoxSizeMode.Zoom
        PictureBoxReturnRisers.TabIndex = 191
        PictureBoxReturnRisers.TabStop = False
        ' ReturnRisersDropsDoubleInput
        ReturnRisersDropsDoubleInput.Anchor = AnchorStyles.Left
        ReturnRisersDropsDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        ReturnRisersDropsDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ReturnRisersDropsDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        ReturnRisersDropsDoubleInput.DisplayFormat = "0.#"
        ReturnRisersDropsDoubleInput.Increment = 0.5R
        ReturnRisersDropsDoubleInput.Location = New Point(3, 3)
        ReturnRisersDropsDoubleInput.Name = "ReturnRisersDropsDoubleInput"
        ReturnRisersDropsDoubleInput.ShowUpDown = True
        ReturnRisersDropsDoubleInput.Size = New Size(60, 20)
        ReturnRisersDropsDoubleInput.TabIndex = 110
        ' ReturnCFMComboBoxEx
        ReturnCFMComboBoxEx.Anchor = AnchorStyles.Left
        ReturnCFMComboBoxEx.DisplayMember = "Text"
        ReturnCFMComboBoxEx.DrawMode = DrawMode.OwnerDrawFixed
        ReturnCFMComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        ReturnCFMComboBoxEx.FormattingEnabled = True
        ReturnCFMComboBoxEx.ItemHeight = 14
        ReturnCFMComboBoxEx.Items.AddRange(New Object() {Item1ReturnCFM, Item2ReturnCFM, Item3ReturnCFM})
        ReturnCFMComboBoxEx.Location = New Point(141, 205)
        ReturnCFMComboBoxEx.Name = "ReturnCFMComboBoxEx"
        ReturnCFMComboBoxEx.Size = New Size(90, 20)
        ReturnCFMComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        ReturnCFMComboBoxEx.TabIndex = 108
        ' Item1ReturnCFM
        Item1ReturnCFM.Text = "200"
        ' Item2ReturnCFM
        Item2ReturnCFM.Text = "400"
        ' Item3ReturnCFM
        Item3ReturnCFM.Text = "1000"
        ' HeatingDischargeTempMeasureInputTextBox
        HeatingDischargeTempMeasureInputTextBox.AdditionalText = Nothing
        HeatingDischargeTempMeasureInputTextBox.AllowEmpty = True
        HeatingDischargeTempMeasureInputTextBox.Anchor = AnchorStyles.Left
        HeatingDischargeTempMeasureInputTextBox.AutoSize = True
        HeatingDischargeTempMeasureInputTextBox.AutoSizeMode = AutoSizeMode.GrowAndShrink
        HeatingDischargeTempMeasureInputTextBox.Location = New Point(141, 181)
        HeatingDischargeTempMeasureInputTextBox.Margin = New Padding(3, 3, 3, 1)
        HeatingDischargeTempMeasureInputTextBox.Name = "HeatingDischargeTempMeasureInputTextBox"
        HeatingDischargeTempMeasureInputTextBox.ShowButton = False
        HeatingDischargeTempMeasureInputTextBox.ShowUnits = True
        HeatingDischargeTempMeasureInputTextBox.Size = New Size(90, 20)
        HeatingDischargeTempMeasureInputTextBox.TabIndex = 107
        HeatingDischargeTempMeasureInputTextBox.Template = Nothing
        HeatingDischargeTempMeasureInputTextBox.TextBoxWidth = 90
        HeatingDischargeTempMeasureInputTextBox.WatermarkColor = SystemColors.GrayText
        HeatingDischargeTempMeasureInputTextBox.WatermarkEnabled = True
        HeatingDischargeTempMeasureInputTextBox.WatermarkFont = Nothing
        HeatingDischargeTempMeasureInputTextBox.WaterMarkText = ""
        ' VentConfigurationComboBoxEx
        VentConfigurationComboBoxEx.Anchor = AnchorStyles.Left
        VentConfigurationComboBoxEx.DisplayMember = "Text"
        VentConfigurationComboBoxEx.DrawMode = DrawMode.OwnerDrawFixed
        VentConfigurationComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        VentConfigurationComboBoxEx.FormattingEnabled = True
        VentConfigurationComboBoxEx.ItemHeight = 14
        VentConfigurationComboBoxEx.Items.AddRange(New Object() {Item1VentConfiguration, Item2VentConfiguration})
        VentConfigurationComboBoxEx.Location = New Point(141, 129)
        VentConfigurationComboBoxEx.Name = "VentConfigurationComboBoxEx"
        VentConfigurationComboBoxEx.Size = New Size(90, 20)
        VentConfigurationComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        VentConfigurationComboBoxEx.TabIndex = 105
        ' Item1VentConfiguration
        Item1VentConfiguration.Text = "Radial"
        ' Item2VentConfiguration
        Item2VentConfiguration.Text = "Trunk and Branch"
        ' DuctLeakageComboBoxEx
        DuctLeakageComboBoxEx.Anchor = AnchorStyles.Left
        DuctLeakageComboBoxEx.DisplayMember = "Text"
        DuctLeakageComboBoxEx.DrawMode = DrawMode.OwnerDrawFixed
        DuctLeakageComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        DuctLeakageComboBoxEx.FormattingEnabled = True
        DuctLeakageComboBoxEx.ItemHeight = 14
        DuctLeakageComboBoxEx.Items.AddRange(New Object() {Item1DuctLeakage, Item2DuctLeakage, Item3DuctLeakage, Item4DuctLeakage, Item5DuctLeakage})
        DuctLeakageComboBoxEx.Location = New Point(141, 103)
        DuctLeakageComboBoxEx.Name = "DuctLeakageComboBoxEx"
        DuctLeakageComboBoxEx.Size = New Size(90, 20)
        DuctLeakageComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        DuctLeakageComboBoxEx.TabIndex = 104
        ' Item1DuctLeakage
        Item1DuctLeakage.Text = "0.06, 0.06"
        ' Item2DuctLeakage
        Item2DuctLeakage.Text = "0.09, 0.15"
        ' Item3DuctLeakage
        Item3DuctLeakage.Text = "0.12, 0.24"
        ' Item4DuctLeakage
        Item4DuctLeakage.Text = "0.24, 0.47"
        ' Item5DuctLeakage
        Item5DuctLeakage.Text = "0.35, 0.7"
        ' ReturnGrillePositionLabel
        ReturnGrillePositionLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ReturnGrillePositionLabel.AutoSize = True
        ReturnGrillePositionLabel.BackgroundStyle.Class = ""
        ReturnGrillePositionLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ReturnGrillePositionLabel.Location = New Point(7, 311)
        ReturnGrillePositionLabel.Margin = New Padding(3, 5, 3, 3)
        ReturnGrillePositionLabel.Name = "ReturnGrillePositionLabel"
        ReturnGrillePositionLabel.Size = New Size(128, 15)
        ReturnGrillePositionLabel.TabIndex = 14
        ReturnGrillePositionLabel.Text = "ReturnGrillePositionLabel"
        ' DuctInsulationLabel
        DuctInsulationLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        DuctInsulationLabel.AutoSize = True
        DuctInsulationLabel.BackgroundStyle.Class = ""
        DuctInsulationLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        DuctInsulationLabel.Location = New Point(36, 79)
        DuctInsulationLabel.Margin = New Padding(3, 5, 3, 3)
        DuctInsulationLabel.Name = "DuctInsulationLabel"
        DuctInsulationLabel.Size = New Size(99, 15)
        DuctInsulationLabel.TabIndex = 5
        DuctInsulationLabel.Text = "DuctInsulationLabel"
        ' DuctLeakageLabel
        DuctLeakageLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        DuctLeakageLabel.AutoSize = True
        DuctLeakageLabel.BackgroundStyle.Class = ""
        DuctLeakageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        DuctLeakageLabel.Location = New Point(41, 105)
        DuctLeakageLabel.Margin = New Padding(3, 5, 3, 3)
        DuctLeakageLabel.Name = "DuctLeakageLabel"
        DuctLeakageLabel.Size = New Size(94, 15)
        DuctLeakageLabel.TabIndex = 6
        DuctLeakageLabel.Text = "DuctLeakageLabel"
        ' VentConfigurationLabel
        VentConfigurationLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        VentConfigurationLabel.AutoSize = True
        VentConfigurationLabel.BackgroundStyle.Class = ""
        VentConfigurationLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        VentConfigurationLabel.Location = New Point(17, 131)
        VentConfigurationLabel.Margin = New Padding(3, 5, 3, 3)
        VentConfigurationLabel.Name = "VentConfigurationLabel"
        VentConfigurationLabel.Size = New Size(118, 15)
        VentConfigurationLabel.TabIndex = 7
        VentConfigurationLabel.Text = "VentConfigurationLabel"
        ' AtticConstructionLabel
        AtticConstructionLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        AtticConstructionLabel.AutoSize = True
        AtticConstructionLabel.BackgroundStyle.Class = ""
        AtticConstructionLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        AtticConstructionLabel.Location = New Point(22, 157)
        AtticConstructionLabel.Margin = New Padding(3, 5, 3, 3)
        AtticConstructionLabel.Name = "AtticConstructionLabel"
        AtticConstructionLabel.Size = New Size(113, 15)
        AtticConstructionLabel.TabIndex = 8
        AtticConstructionLabel.Text = "AtticConstructionLabel"
        ' HeatingDischargeLabel
        HeatingDischargeLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        HeatingDischargeLabel.AutoSize = True
        HeatingDischargeLabel.BackgroundStyle.Class = ""
        HeatingDischargeLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        HeatingDischargeLabel.Location = New Point(18, 183)
        HeatingDischargeLabel.Margin = New Padding(3, 5, 3, 3)
        HeatingDischargeLabel.Name = "HeatingDischargeLabel"
        HeatingDischargeLabel.Size = New Size(117, 15)
        HeatingDischargeLabel.TabIndex = 9
        HeatingDischargeLabel.Text = "HeatingDischargeLabel"
        ' TargetReturnCFMLabel
        TargetReturnCFMLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TargetReturnCFMLabel.AutoSize = True
        TargetReturnCFMLabel.BackgroundStyle.Class = ""
        TargetReturnCFMLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        TargetReturnCFMLabel.Location = New Point(17, 207)
        TargetReturnCFMLabel.Margin = New Padding(3, 5, 3, 3)
        TargetReturnCFMLabel.Name = "TargetReturnCFMLabel"
        TargetReturnCFMLabel.Size = New Size(118, 15)
        TargetReturnCFMLabel.TabIndex = 10
        TargetReturnCFMLabel.Text = "TargetReturnCFMLabel"
        ' SupplyRisersDropsLabel
        SupplyRisersDropsLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        SupplyRisersDropsLabel.AutoSize = True
        SupplyRisersDropsLabel.BackgroundStyle.Class = ""
        SupplyRisersDropsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        SupplyRisersDropsLabel.Location = New Point(11, 233)
        SupplyRisersDropsLabel.Margin = New Padding(3, 5, 3, 3)
        SupplyRisersDropsLabel.Name = "SupplyRisersDropsLabel"
        SupplyRisersDropsLabel.Size = New Size(124, 15)
        SupplyRisersDropsLabel.TabIndex = 11
        SupplyRisersDropsLabel.Text = "SupplyRisersDropsLabel"
        ' ReturnRisersDropsLabel
        ReturnRisersDropsLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ReturnRisersDropsLabel.AutoSize = True
        ReturnRisersDropsLabel.BackgroundStyle.Class = ""
        ReturnRisersDropsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ReturnRisersDropsLabel.Location = New Point(12, 259)
        ReturnRisersDropsLabel.Margin = New Padding(3, 5, 3, 3)
        ReturnRisersDropsLabel.Name = "ReturnRisersDropsLabel"
        ReturnRisersDropsLabel.Size = New Size(123, 15)
        ReturnRisersDropsLabel.TabIndex = 12
        ReturnRisersDropsLabel.Text = "ReturnRisersDropsLabel"
        ' SupplyOutletPositionLabel
        SupplyOutletPositionLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        SupplyOutletPositionLabel.AutoSize = True
        SupplyOutletPositionLabel.BackgroundStyle.Class = ""
        SupplyOutletPositionLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        SupplyOutletPositionLabel.Location = New Point(3, 285)
        SupplyOutletPositionLabel.Margin = New Padding(3, 5, 3, 3)
        SupplyOutletPositionLabel.Name = "SupplyOutletPositionLabel"
        SupplyOutletPositionLabel.Size = New Size(132, 15)
        SupplyOutletPositionLabel.TabIndex = 13
        SupplyOutletPositionLabel.Text = "SupplyOutletPositionLabel"
        ' AtticConstructionComboBoxEx
        AtticConstructionComboBoxEx.Anchor = AnchorStyles.Left
        AtticConstructionComboBoxEx.DisplayMember = "Text"
        AtticConstructionComboBoxEx.DrawMode = DrawMode.OwnerDrawFixed
        AtticConstructionComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        AtticConstructionComboBoxEx.FormattingEnabled = True
        AtticConstructionComboBoxEx.ItemHeight = 14
        AtticConstructionComboBoxEx.Items.AddRange(New Object() {Item1AtticConstruction, Item2AtticConstruction, Item3AtticConstruction, Item4AtticConstruction, Item5AtticConstruction, Item6AtticConstruction, Item7AtticConstruction, Item8AtticConstruction, Item9AtticConstruction, Item10AtticConstruction})
        AtticConstructionComboBoxEx.Location = New Point(141, 155)
        AtticConstructionComboBoxEx.Name = "AtticConstructionComboBoxEx"
        AtticConstructionComboBoxEx.Size = New Size(90, 20)
        AtticConstructionComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        AtticConstructionComboBoxEx.TabIndex = 106
        ' Item1AtticConstruction
        Item1AtticConstruction.Text = "16A"
        ' Item2AtticConstruction
        Item2AtticConstruction.Text = "16B"
        ' Item3AtticConstruction
        Item3AtticConstruction.Text = "16C"
        ' Item4AtticConstruction
        Item4AtticConstruction.Text = "16D"
        ' Item5AtticConstruction
        Item5AtticConstruction.Text = "16E"
        ' Item6AtticConstruction
        Item6AtticConstruction.Text = "16F"
        ' Item7AtticConstruction
        Item7AtticConstruction.Text = "Black"
        ' Item8AtticConstruction
        Item8AtticConstruction.Text = "White"
        ' Item9AtticConstruction
        Item9AtticConstruction.Text = "Reflect"
        ' Item10AtticConstruction
        Item10AtticConstruction.Text = "Shade"
        ' DuctAreaReturnLabel
        DuctAreaReturnLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        DuctAreaReturnLabel.AutoSize = True
        DuctAreaReturnLabel.BackgroundStyle.Class = ""
        DuctAreaReturnLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        DuctAreaReturnLabel.Location = New Point(27, 55)
        DuctAreaReturnLabel.Margin = New Padding(3, 5, 3, 3)
        DuctAreaReturnLabel.Name = "DuctAreaReturnLabel"
        DuctAreaReturnLabel.Size = New Size(108, 15)
        DuctAreaReturnLabel.TabIndex = 113
        DuctAreaReturnLabel.Text = "DuctAreaReturnLabel"
        ' ToolTipRiserDrops
        ToolTipRiserDrops.AutomaticDelay = 50
        ToolTipRiserDrops.AutoPopDelay = 10000
        ToolTipRiserDrops.InitialDelay = 50
        ToolTipRiserDrops.ReshowDelay = 10
        ' DuctSystemWizard
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        CausesValidation = False
        ClientSize = New Size(589, 465)
        Controls.Add(DuctSystemWizardControl)
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "DuctSystemWizard"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Duct System Wizard"
        DuctSystemWizardControl.ResumeLayout(False)
        WizardPageStep1Information.ResumeLayout(False)
        WizardPageStep1Information.PerformLayout()
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        WizardPageStep2Location.ResumeLayout(False)
        WizardPageStep2Location.PerformLayout()
        TableLayoutPanel2.ResumeLayout(False)
        TableLayoutPanel2.PerformLayout()
        TableLayoutPanel5.ResumeLayout(False)
        TableLayoutPanel5.PerformLayout()
        AtticDuctLocationTableLayoutPanel.ResumeLayout(False)
        AtticDuctLocationTableLayoutPanel.PerformLayout()
        TableLayoutPanel4.ResumeLayout(False)
        TableLayoutPanel4.PerformLayout()
        CType(AtticSupplyDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(AtticReturnDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(OpenCrawlSupplyDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(OpenCrawlReturnDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ClosedCrawlSupplyDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ClosedCrawlReturnDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(BasementClosedCrawlSupplyDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(BasementClosedCrawlReturnDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SupplyUnderSlabSupplyDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SupplyUnderSlabReturnDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        WizardPageStep3Details.ResumeLayout(False)
        WizardPageStep3Details.PerformLayout()
        TableLayoutPanel3.ResumeLayout(False)
        TableLayoutPanel3.PerformLayout()
        TableLayoutPanel6.ResumeLayout(False)
        TableLayoutPanel6.PerformLayout()
        TableLayoutPanel7.ResumeLayout(False)
        CType(PictureBoxSupplyRisers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SupplyRisersDropsDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        TableLayoutPanel8.ResumeLayout(False)
        CType(PictureBoxReturnRisers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ReturnRisersDropsDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

End Class
End Namespace
