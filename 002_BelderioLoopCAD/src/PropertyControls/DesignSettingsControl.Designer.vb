Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DesignSettingsControl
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardPageDesignSettings = New DevComponents.DotNetBar.WizardPage()
        Me.ToolTipSpreadSheetModeOEM = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanelDesignSettings = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.TableLayoutPanelDesignType = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.DrawingModeCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelDrawingDesignModeDescription = New DevComponents.DotNetBar.LabelX()
        Me.SpreadsheetModeCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelSpreadsheetDesignModeDescription = New DevComponents.DotNetBar.LabelX()
        Me.PictureBoxOEMInformation = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanelCircuitDrawingOptions = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelCircuitDrawingOptions = New DevComponents.DotNetBar.LabelX()
        Me.RadioButtonFullDesign = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.RadioButtonQuickDesign = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TableLayoutPanelCalculationOptions = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelCalculationOptions = New DevComponents.DotNetBar.LabelX()
        Me.RadioButtonIncludeCalculations = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.RadioButtonRemoveCalculations = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TableLayoutPanelDesignUnits = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.lblProjectUnits = New DevComponents.DotNetBar.LabelX()
        Me.UnitsComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.WizardPageDesignSettings.SuspendLayout()
        Me.TableLayoutPanelDesignSettings.SuspendLayout()
        Me.TableLayoutPanelDesignType.SuspendLayout()
        CType(Me.PictureBoxOEMInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelCircuitDrawingOptions.SuspendLayout()
        Me.TableLayoutPanelCalculationOptions.SuspendLayout()
        Me.TableLayoutPanelDesignUnits.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageDesignSettings
        '
        Me.WizardPageDesignSettings.AntiAlias = False
        Me.WizardPageDesignSettings.AutoSize = True
        Me.WizardPageDesignSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageDesignSettings.Controls.Add(Me.TableLayoutPanelDesignSettings)
        Me.WizardPageDesignSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPageDesignSettings.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageDesignSettings.Name = "WizardPageDesignSettings"
        Me.WizardPageDesignSettings.PageDescription = "Select the tasks that you want to perform with your design."
        Me.WizardPageDesignSettings.PageTitle = "Design Settings"
        Me.WizardPageDesignSettings.Size = New System.Drawing.Size(395, 392)
        '
        '
        '
        Me.WizardPageDesignSettings.Style.Class = ""
        Me.WizardPageDesignSettings.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageDesignSettings.StyleMouseDown.Class = ""
        Me.WizardPageDesignSettings.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageDesignSettings.StyleMouseOver.Class = ""
        Me.WizardPageDesignSettings.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageDesignSettings.TabIndex = 19
        '
        'ToolTipSpreadSheetModeOEM
        '
        Me.ToolTipSpreadSheetModeOEM.AutomaticDelay = 50
        Me.ToolTipSpreadSheetModeOEM.AutoPopDelay = 5000
        Me.ToolTipSpreadSheetModeOEM.InitialDelay = 50
        Me.ToolTipSpreadSheetModeOEM.ReshowDelay = 10
        '
        'TableLayoutPanelDesignSettings
        '
        Me.TableLayoutPanelDesignSettings.AutoSize = True
        Me.TableLayoutPanelDesignSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelDesignSettings.ColumnCount = 2
        Me.TableLayoutPanelDesignSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDesignSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDesignSettings.Controls.Add(Me.TableLayoutPanelDesignType, 0, 0)
        Me.TableLayoutPanelDesignSettings.Controls.Add(Me.TableLayoutPanelCircuitDrawingOptions, 0, 1)
        Me.TableLayoutPanelDesignSettings.Controls.Add(Me.TableLayoutPanelCalculationOptions, 0, 2)
        Me.TableLayoutPanelDesignSettings.Controls.Add(Me.TableLayoutPanelDesignUnits, 0, 3)
        Me.TableLayoutPanelDesignSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelDesignSettings.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelDesignSettings.Name = "TableLayoutPanelDesignSettings"
        Me.TableLayoutPanelDesignSettings.RowCount = 4
        Me.TableLayoutPanelDesignSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignSettings.Size = New System.Drawing.Size(395, 392)
        Me.TableLayoutPanelDesignSettings.TabIndex = 9
        '
        'TableLayoutPanelDesignType
        '
        Me.TableLayoutPanelDesignType.AutoSize = True
        Me.TableLayoutPanelDesignType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelDesignType.ColumnCount = 2
        Me.TableLayoutPanelDesignType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDesignType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDesignType.Controls.Add(Me.LabelX1, 0, 0)
        Me.TableLayoutPanelDesignType.Controls.Add(Me.DrawingModeCheckBox, 0, 1)
        Me.TableLayoutPanelDesignType.Controls.Add(Me.LabelDrawingDesignModeDescription, 0, 2)
        Me.TableLayoutPanelDesignType.Controls.Add(Me.SpreadsheetModeCheckBox, 0, 3)
        Me.TableLayoutPanelDesignType.Controls.Add(Me.LabelSpreadsheetDesignModeDescription, 0, 4)
        Me.TableLayoutPanelDesignType.Controls.Add(Me.PictureBoxOEMInformation, 1, 3)
        Me.TableLayoutPanelDesignType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelDesignType.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelDesignType.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelDesignType.Name = "TableLayoutPanelDesignType"
        Me.TableLayoutPanelDesignType.RowCount = 5
        Me.TableLayoutPanelDesignType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelDesignType.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelDesignType.Size = New System.Drawing.Size(395, 121)
        Me.TableLayoutPanelDesignType.TabIndex = 11
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.Location = New System.Drawing.Point(3, 3)
        Me.LabelX1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(95, 21)
        Me.LabelX1.TabIndex = 6
        Me.LabelX1.Text = "Design Type"
        '
        'DrawingModeCheckBox
        '
        Me.DrawingModeCheckBox.AutoSize = True
        '
        '
        '
        Me.DrawingModeCheckBox.BackgroundStyle.Class = ""
        Me.DrawingModeCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DrawingModeCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.DrawingModeCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DrawingModeCheckBox.Location = New System.Drawing.Point(20, 37)
        Me.DrawingModeCheckBox.Margin = New System.Windows.Forms.Padding(20, 3, 3, 0)
        Me.DrawingModeCheckBox.Name = "DrawingModeCheckBox"
        Me.DrawingModeCheckBox.Size = New System.Drawing.Size(109, 17)
        Me.DrawingModeCheckBox.TabIndex = 1
        Me.DrawingModeCheckBox.TabStop = False
        Me.DrawingModeCheckBox.Text = "Drawing Mode"
        '
        'LabelDrawingDesignModeDescription
        '
        Me.LabelDrawingDesignModeDescription.AutoSize = True
        '
        '
        '
        Me.LabelDrawingDesignModeDescription.BackgroundStyle.Class = ""
        Me.LabelDrawingDesignModeDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDrawingDesignModeDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDrawingDesignModeDescription.Location = New System.Drawing.Point(40, 54)
        Me.LabelDrawingDesignModeDescription.Margin = New System.Windows.Forms.Padding(40, 0, 3, 3)
        Me.LabelDrawingDesignModeDescription.Name = "LabelDrawingDesignModeDescription"
        Me.LabelDrawingDesignModeDescription.Size = New System.Drawing.Size(298, 15)
        Me.LabelDrawingDesignModeDescription.TabIndex = 7
        Me.LabelDrawingDesignModeDescription.Text = "Create or import a drawing to be used as basis for my design"
        '
        'SpreadsheetModeCheckBox
        '
        Me.SpreadsheetModeCheckBox.AutoSize = True
        '
        '
        '
        Me.SpreadsheetModeCheckBox.BackgroundStyle.Class = ""
        Me.SpreadsheetModeCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SpreadsheetModeCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.SpreadsheetModeCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpreadsheetModeCheckBox.Location = New System.Drawing.Point(20, 84)
        Me.SpreadsheetModeCheckBox.Margin = New System.Windows.Forms.Padding(20, 10, 3, 0)
        Me.SpreadsheetModeCheckBox.Name = "SpreadsheetModeCheckBox"
        Me.SpreadsheetModeCheckBox.Size = New System.Drawing.Size(136, 17)
        Me.SpreadsheetModeCheckBox.TabIndex = 2
        Me.SpreadsheetModeCheckBox.TabStop = False
        Me.SpreadsheetModeCheckBox.Text = "Spreadsheet Mode"
        '
        'LabelSpreadsheetDesignModeDescription
        '
        Me.LabelSpreadsheetDesignModeDescription.AutoSize = True
        '
        '
        '
        Me.LabelSpreadsheetDesignModeDescription.BackgroundStyle.Class = ""
        Me.LabelSpreadsheetDesignModeDescription.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSpreadsheetDesignModeDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSpreadsheetDesignModeDescription.Location = New System.Drawing.Point(40, 101)
        Me.LabelSpreadsheetDesignModeDescription.Margin = New System.Windows.Forms.Padding(40, 0, 3, 3)
        Me.LabelSpreadsheetDesignModeDescription.Name = "LabelSpreadsheetDesignModeDescription"
        Me.LabelSpreadsheetDesignModeDescription.Size = New System.Drawing.Size(314, 15)
        Me.LabelSpreadsheetDesignModeDescription.TabIndex = 8
        Me.LabelSpreadsheetDesignModeDescription.Text = "Use spreadsheet-style interface without a drawing for my design"
        '
        'PictureBoxOEMInformation
        '
        Me.PictureBoxOEMInformation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxOEMInformation.Image = My.Resources.Resources.information
        Me.PictureBoxOEMInformation.InitialImage = Nothing
        Me.PictureBoxOEMInformation.Location = New System.Drawing.Point(360, 84)
        Me.PictureBoxOEMInformation.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.PictureBoxOEMInformation.Name = "PictureBoxOEMInformation"
        Me.TableLayoutPanelDesignType.SetRowSpan(Me.PictureBoxOEMInformation, 2)
        Me.PictureBoxOEMInformation.Size = New System.Drawing.Size(32, 32)
        Me.PictureBoxOEMInformation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxOEMInformation.TabIndex = 9
        Me.PictureBoxOEMInformation.TabStop = False
        Me.ToolTipSpreadSheetModeOEM.SetToolTip(Me.PictureBoxOEMInformation, "Available in select OEM Add-ons only")
        '
        'TableLayoutPanelCircuitDrawingOptions
        '
        Me.TableLayoutPanelCircuitDrawingOptions.AutoSize = True
        Me.TableLayoutPanelCircuitDrawingOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelCircuitDrawingOptions.ColumnCount = 1
        Me.TableLayoutPanelCircuitDrawingOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelCircuitDrawingOptions.Controls.Add(Me.LabelCircuitDrawingOptions, 0, 0)
        Me.TableLayoutPanelCircuitDrawingOptions.Controls.Add(Me.RadioButtonFullDesign, 0, 1)
        Me.TableLayoutPanelCircuitDrawingOptions.Controls.Add(Me.RadioButtonQuickDesign, 0, 2)
        Me.TableLayoutPanelCircuitDrawingOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelCircuitDrawingOptions.Location = New System.Drawing.Point(0, 121)
        Me.TableLayoutPanelCircuitDrawingOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelCircuitDrawingOptions.Name = "TableLayoutPanelCircuitDrawingOptions"
        Me.TableLayoutPanelCircuitDrawingOptions.RowCount = 4
        Me.TableLayoutPanelCircuitDrawingOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCircuitDrawingOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCircuitDrawingOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCircuitDrawingOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCircuitDrawingOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelCircuitDrawingOptions.Size = New System.Drawing.Size(395, 100)
        Me.TableLayoutPanelCircuitDrawingOptions.TabIndex = 10
        '
        'LabelCircuitDrawingOptions
        '
        Me.LabelCircuitDrawingOptions.AutoSize = True
        '
        '
        '
        Me.LabelCircuitDrawingOptions.BackgroundStyle.Class = ""
        Me.LabelCircuitDrawingOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelCircuitDrawingOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCircuitDrawingOptions.Location = New System.Drawing.Point(3, 20)
        Me.LabelCircuitDrawingOptions.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.LabelCircuitDrawingOptions.Name = "LabelCircuitDrawingOptions"
        Me.LabelCircuitDrawingOptions.Size = New System.Drawing.Size(177, 21)
        Me.LabelCircuitDrawingOptions.TabIndex = 7
        Me.LabelCircuitDrawingOptions.Text = "Circuit Drawing Options"
        '
        'RadioButtonFullDesign
        '
        Me.RadioButtonFullDesign.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.RadioButtonFullDesign.BackgroundStyle.Class = ""
        Me.RadioButtonFullDesign.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonFullDesign.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonFullDesign.Location = New System.Drawing.Point(20, 54)
        Me.RadioButtonFullDesign.Margin = New System.Windows.Forms.Padding(20, 10, 3, 4)
        Me.RadioButtonFullDesign.Name = "RadioButtonFullDesign"
        Me.RadioButtonFullDesign.Size = New System.Drawing.Size(226, 14)
        Me.RadioButtonFullDesign.TabIndex = 3
        Me.RadioButtonFullDesign.TabStop = False
        Me.RadioButtonFullDesign.Text = "<strong>Full Design</strong> - with detailed circuit drawing"
        '
        'RadioButtonQuickDesign
        '
        Me.RadioButtonQuickDesign.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.RadioButtonQuickDesign.BackgroundStyle.Class = ""
        Me.RadioButtonQuickDesign.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonQuickDesign.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonQuickDesign.Location = New System.Drawing.Point(20, 82)
        Me.RadioButtonQuickDesign.Margin = New System.Windows.Forms.Padding(20, 10, 3, 4)
        Me.RadioButtonQuickDesign.Name = "RadioButtonQuickDesign"
        Me.RadioButtonQuickDesign.Size = New System.Drawing.Size(309, 14)
        Me.RadioButtonQuickDesign.TabIndex = 4
        Me.RadioButtonQuickDesign.TabStop = False
        Me.RadioButtonQuickDesign.Text = "<strong>Quick Design</strong> - room-based design with no circuit drawing"
        '
        'TableLayoutPanelCalculationOptions
        '
        Me.TableLayoutPanelCalculationOptions.AutoSize = True
        Me.TableLayoutPanelCalculationOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelCalculationOptions.ColumnCount = 1
        Me.TableLayoutPanelCalculationOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelCalculationOptions.Controls.Add(Me.LabelCalculationOptions, 0, 0)
        Me.TableLayoutPanelCalculationOptions.Controls.Add(Me.RadioButtonIncludeCalculations, 0, 1)
        Me.TableLayoutPanelCalculationOptions.Controls.Add(Me.RadioButtonRemoveCalculations, 0, 2)
        Me.TableLayoutPanelCalculationOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelCalculationOptions.Location = New System.Drawing.Point(0, 221)
        Me.TableLayoutPanelCalculationOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelCalculationOptions.Name = "TableLayoutPanelCalculationOptions"
        Me.TableLayoutPanelCalculationOptions.RowCount = 4
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelCalculationOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelCalculationOptions.Size = New System.Drawing.Size(395, 100)
        Me.TableLayoutPanelCalculationOptions.TabIndex = 12
        '
        'LabelCalculationOptions
        '
        Me.LabelCalculationOptions.AutoSize = True
        '
        '
        '
        Me.LabelCalculationOptions.BackgroundStyle.Class = ""
        Me.LabelCalculationOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelCalculationOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCalculationOptions.Location = New System.Drawing.Point(3, 20)
        Me.LabelCalculationOptions.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.LabelCalculationOptions.Name = "LabelCalculationOptions"
        Me.LabelCalculationOptions.Size = New System.Drawing.Size(147, 21)
        Me.LabelCalculationOptions.TabIndex = 7
        Me.LabelCalculationOptions.Text = "Calculation Options"
        '
        'RadioButtonIncludeCalculations
        '
        Me.RadioButtonIncludeCalculations.AutoSize = True
        '
        '
        '
        Me.RadioButtonIncludeCalculations.BackgroundStyle.Class = ""
        Me.RadioButtonIncludeCalculations.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonIncludeCalculations.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonIncludeCalculations.Location = New System.Drawing.Point(20, 54)
        Me.RadioButtonIncludeCalculations.Margin = New System.Windows.Forms.Padding(20, 10, 3, 3)
        Me.RadioButtonIncludeCalculations.Name = "RadioButtonIncludeCalculations"
        Me.RadioButtonIncludeCalculations.Size = New System.Drawing.Size(209, 15)
        Me.RadioButtonIncludeCalculations.TabIndex = 5
        Me.RadioButtonIncludeCalculations.TabStop = False
        Me.RadioButtonIncludeCalculations.Text = "Include Load and System Calculations"
        '
        'RadioButtonRemoveCalculations
        '
        Me.RadioButtonRemoveCalculations.AutoSize = True
        '
        '
        '
        Me.RadioButtonRemoveCalculations.BackgroundStyle.Class = ""
        Me.RadioButtonRemoveCalculations.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RadioButtonRemoveCalculations.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RadioButtonRemoveCalculations.Location = New System.Drawing.Point(20, 82)
        Me.RadioButtonRemoveCalculations.Margin = New System.Windows.Forms.Padding(20, 10, 3, 3)
        Me.RadioButtonRemoveCalculations.Name = "RadioButtonRemoveCalculations"
        Me.RadioButtonRemoveCalculations.Size = New System.Drawing.Size(256, 15)
        Me.RadioButtonRemoveCalculations.TabIndex = 6
        Me.RadioButtonRemoveCalculations.TabStop = False
        Me.RadioButtonRemoveCalculations.Text = "No Load or System Calculations (Drawing Only)"
        '
        'TableLayoutPanelDesignUnits
        '
        Me.TableLayoutPanelDesignUnits.AutoSize = True
        Me.TableLayoutPanelDesignUnits.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelDesignUnits.ColumnCount = 1
        Me.TableLayoutPanelDesignUnits.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDesignUnits.Controls.Add(Me.lblProjectUnits, 0, 0)
        Me.TableLayoutPanelDesignUnits.Controls.Add(Me.UnitsComboBox, 0, 1)
        Me.TableLayoutPanelDesignUnits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelDesignUnits.Location = New System.Drawing.Point(0, 321)
        Me.TableLayoutPanelDesignUnits.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelDesignUnits.Name = "TableLayoutPanelDesignUnits"
        Me.TableLayoutPanelDesignUnits.RowCount = 2
        Me.TableLayoutPanelDesignUnits.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignUnits.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignUnits.Size = New System.Drawing.Size(395, 71)
        Me.TableLayoutPanelDesignUnits.TabIndex = 10
        '
        'lblProjectUnits
        '
        Me.lblProjectUnits.AutoSize = True
        '
        '
        '
        Me.lblProjectUnits.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.lblProjectUnits.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.lblProjectUnits.BackgroundStyle.Class = ""
        Me.lblProjectUnits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblProjectUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectUnits.Location = New System.Drawing.Point(3, 20)
        Me.lblProjectUnits.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.lblProjectUnits.Name = "lblProjectUnits"
        Me.lblProjectUnits.Size = New System.Drawing.Size(106, 21)
        Me.lblProjectUnits.TabIndex = 55
        Me.lblProjectUnits.Text = "Working Units"
        '
        'UnitsComboBox
        '
        Me.UnitsComboBox.DisplayMember = "Text"
        Me.UnitsComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.UnitsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UnitsComboBox.FormattingEnabled = True
        Me.UnitsComboBox.Location = New System.Drawing.Point(20, 47)
        Me.UnitsComboBox.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.UnitsComboBox.Name = "UnitsComboBox"
        Me.UnitsComboBox.Size = New System.Drawing.Size(191, 21)
        Me.UnitsComboBox.TabIndex = 7
        '
        'DesignSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageDesignSettings)
        Me.Name = "DesignSettingsControl"
        Me.Size = New System.Drawing.Size(395, 392)
        Me.WizardPageDesignSettings.ResumeLayout(False)
        Me.WizardPageDesignSettings.PerformLayout()
        Me.TableLayoutPanelDesignSettings.ResumeLayout(False)
        Me.TableLayoutPanelDesignSettings.PerformLayout()
        Me.TableLayoutPanelDesignType.ResumeLayout(False)
        Me.TableLayoutPanelDesignType.PerformLayout()
        CType(Me.PictureBoxOEMInformation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelCircuitDrawingOptions.ResumeLayout(False)
        Me.TableLayoutPanelCircuitDrawingOptions.PerformLayout()
        Me.TableLayoutPanelCalculationOptions.ResumeLayout(False)
        Me.TableLayoutPanelCalculationOptions.PerformLayout()
        Me.TableLayoutPanelDesignUnits.ResumeLayout(False)
        Me.TableLayoutPanelDesignUnits.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WizardPageDesignSettings As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelDesignSettings As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents TableLayoutPanelCircuitDrawingOptions As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents SpreadsheetModeCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents DrawingModeCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TableLayoutPanelDesignType As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents RadioButtonQuickDesign As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelCircuitDrawingOptions As DevComponents.DotNetBar.LabelX
    Friend WithEvents RadioButtonFullDesign As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TableLayoutPanelDesignUnits As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents lblProjectUnits As DevComponents.DotNetBar.LabelX
    Friend WithEvents UnitsComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelSpreadsheetDesignModeDescription As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDrawingDesignModeDescription As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBoxOEMInformation As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTipSpreadSheetModeOEM As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanelCalculationOptions As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents RadioButtonRemoveCalculations As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelCalculationOptions As DevComponents.DotNetBar.LabelX
    Friend WithEvents RadioButtonIncludeCalculations As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
End Namespace
