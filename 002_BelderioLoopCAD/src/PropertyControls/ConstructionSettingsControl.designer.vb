Imports Belderio.Heatloss
Imports Belderio.Heatloss.UI
Imports DevComponents.DotNetBar
Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ConstructionSettingsControl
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
        Me.WizardPageConstructionSettings = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelConstructionSettings = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.TableLayoutPanel5 = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.JoistSpacingCombo = New Belderio.UI.MeasureInputComboBox()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel8 = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.UnheatedFloorConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.UnheatedFloorsNote = New DevComponents.DotNetBar.LabelX()
        Me.lblAboveGradeConst = New DevComponents.DotNetBar.LabelX()
        Me.LoadConstructionButton = New System.Windows.Forms.Button()
        Me.lblWalls = New DevComponents.DotNetBar.LabelX()
        Me.lblSkylights = New DevComponents.DotNetBar.LabelX()
        Me.SaveConstructionButton = New System.Windows.Forms.Button()
        Me.lblExposedUnheatedFlrs = New DevComponents.DotNetBar.LabelX()
        Me.WallConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.lblWindows = New DevComponents.DotNetBar.LabelX()
        Me.SkylightConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.WindowConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.lblRoofCeling = New DevComponents.DotNetBar.LabelX()
        Me.lblExteriorDoors = New DevComponents.DotNetBar.LabelX()
        Me.RoofConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.DoorConstructionInput = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.TableLayoutPanelBasement = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.ShortestWidthLabelX = New DevComponents.DotNetBar.LabelX()
        Me.lblBasement = New DevComponents.DotNetBar.LabelX()
        Me.LabelInsulationFloor = New DevComponents.DotNetBar.LabelX()
        Me.BasementInsulationFloorMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelMJBasementWallConstruction = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxMJBasementWallConstruction = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.ShortestWidthMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.TableLayoutPanelSlabOnGrade = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.SLabInsualtionMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.lblSlabType = New DevComponents.DotNetBar.LabelX()
        Me.lblInsulation = New DevComponents.DotNetBar.LabelX()
        Me.SlabTypeTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblSlabOnGrade = New DevComponents.DotNetBar.LabelX()
        Me.BasementCSA2012FoundationSettingsControl = New Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl()
        Me.SlabCSA2012FoundationSettingsControl = New Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl()
        Me.WizardPageConstructionSettings.SuspendLayout()
        Me.TableLayoutPanelConstructionSettings.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.TableLayoutPanelBasement.SuspendLayout()
        Me.TableLayoutPanelSlabOnGrade.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardPageConstructionSettings
        '
        Me.WizardPageConstructionSettings.AntiAlias = False
        Me.WizardPageConstructionSettings.AutoSize = True
        Me.WizardPageConstructionSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageConstructionSettings.Controls.Add(Me.TableLayoutPanelConstructionSettings)
        Me.WizardPageConstructionSettings.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardPageConstructionSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPageConstructionSettings.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageConstructionSettings.Name = "WizardPageConstructionSettings"
        Me.WizardPageConstructionSettings.PageDescription = "Specify the default construction properties for the various components. These valu" &
    "es can be edited later for each component if needed."
        Me.WizardPageConstructionSettings.PageTitle = "Construction Settings"
        Me.WizardPageConstructionSettings.Size = New System.Drawing.Size(739, 741)
        '
        '
        '
        Me.WizardPageConstructionSettings.Style.Class = ""
        Me.WizardPageConstructionSettings.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageConstructionSettings.StyleMouseDown.Class = ""
        Me.WizardPageConstructionSettings.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageConstructionSettings.StyleMouseOver.Class = ""
        Me.WizardPageConstructionSettings.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageConstructionSettings.TabIndex = 14
        '
        'TableLayoutPanelConstructionSettings
        '
        Me.TableLayoutPanelConstructionSettings.AutoSize = True
        Me.TableLayoutPanelConstructionSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelConstructionSettings.ColumnCount = 1
        Me.TableLayoutPanelConstructionSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelConstructionSettings.Controls.Add(Me.TableLayoutPanel5, 0, 0)
        Me.TableLayoutPanelConstructionSettings.Controls.Add(Me.TableLayoutPanelBasement, 0, 2)
        Me.TableLayoutPanelConstructionSettings.Controls.Add(Me.TableLayoutPanelSlabOnGrade, 0, 1)
        Me.TableLayoutPanelConstructionSettings.Controls.Add(Me.BasementCSA2012FoundationSettingsControl, 0, 3)
        Me.TableLayoutPanelConstructionSettings.Controls.Add(Me.SlabCSA2012FoundationSettingsControl, 0, 4)
        Me.TableLayoutPanelConstructionSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelConstructionSettings.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelConstructionSettings.Name = "TableLayoutPanelConstructionSettings"
        Me.TableLayoutPanelConstructionSettings.RowCount = 5
        Me.TableLayoutPanelConstructionSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelConstructionSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelConstructionSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelConstructionSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelConstructionSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelConstructionSettings.Size = New System.Drawing.Size(739, 741)
        Me.TableLayoutPanelConstructionSettings.TabIndex = 97
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.Controls.Add(Me.JoistSpacingCombo, 1, 7)
        Me.TableLayoutPanel5.Controls.Add(Me.LabelX1, 0, 7)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel8, 1, 6)
        Me.TableLayoutPanel5.Controls.Add(Me.lblAboveGradeConst, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.LoadConstructionButton, 2, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.lblWalls, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.lblSkylights, 0, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.SaveConstructionButton, 2, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.lblExposedUnheatedFlrs, 0, 6)
        Me.TableLayoutPanel5.Controls.Add(Me.WallConstructionInput, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.lblWindows, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.SkylightConstructionInput, 1, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.WindowConstructionInput, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.lblRoofCeling, 0, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.lblExteriorDoors, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.RoofConstructionInput, 1, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.DoorConstructionInput, 1, 3)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 8
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(636, 247)
        Me.TableLayoutPanel5.TabIndex = 1
        '
        'JoistSpacingCombo
        '
        Me.JoistSpacingCombo.AdditionalText = Nothing
        Me.JoistSpacingCombo.AllowEmpty = True
        Me.JoistSpacingCombo.AutoSize = True
        Me.JoistSpacingCombo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JoistSpacingCombo.AutoValidateOnSelectionChanged = True
        Me.JoistSpacingCombo.Location = New System.Drawing.Point(166, 225)
        Me.JoistSpacingCombo.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.JoistSpacingCombo.Name = "JoistSpacingCombo"
        Me.JoistSpacingCombo.Size = New System.Drawing.Size(152, 22)
        Me.JoistSpacingCombo.Sorted = True
        Me.JoistSpacingCombo.TabIndex = 6
        Me.JoistSpacingCombo.TextBoxWidth = 111
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(82, 228)
        Me.LabelX1.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(71, 15)
        Me.LabelX1.TabIndex = 56
        Me.LabelX1.Text = "Joist Spacing:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.AutoSize = True
        Me.TableLayoutPanel8.ColumnCount = 1
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.UnheatedFloorConstructionInput, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.UnheatedFloorsNote, 0, 1)
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(163, 184)
        Me.TableLayoutPanel8.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 2
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(375, 41)
        Me.TableLayoutPanel8.TabIndex = 5
        '
        'UnheatedFloorConstructionInput
        '
        Me.UnheatedFloorConstructionInput.AdditionalText = Nothing
        Me.UnheatedFloorConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.UnheatedFloorConstructionInput.AllowEmpty = True
        Me.UnheatedFloorConstructionInput.AutoSize = True
        Me.UnheatedFloorConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UnheatedFloorConstructionInput.Location = New System.Drawing.Point(3, 1)
        Me.UnheatedFloorConstructionInput.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.UnheatedFloorConstructionInput.Name = "UnheatedFloorConstructionInput"
        Me.UnheatedFloorConstructionInput.Selected = Nothing
        Me.UnheatedFloorConstructionInput.ShowButton = True
        Me.UnheatedFloorConstructionInput.ShowUnits = False
        Me.UnheatedFloorConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.UnheatedFloorConstructionInput.TabIndex = 5
        Me.UnheatedFloorConstructionInput.Template = Nothing
        Me.UnheatedFloorConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.UnheatedFloorConstructionInput.TextBoxReadonly = True
        Me.UnheatedFloorConstructionInput.TextBoxWidth = 369
        Me.UnheatedFloorConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.UnheatedFloorConstructionInput.WatermarkEnabled = False
        Me.UnheatedFloorConstructionInput.WatermarkFont = Nothing
        Me.UnheatedFloorConstructionInput.WaterMarkText = ""
        '
        'UnheatedFloorsNote
        '
        Me.UnheatedFloorsNote.AutoSize = True
        '
        '
        '
        Me.UnheatedFloorsNote.BackgroundStyle.Class = ""
        Me.UnheatedFloorsNote.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnheatedFloorsNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnheatedFloorsNote.Location = New System.Drawing.Point(3, 21)
        Me.UnheatedFloorsNote.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.UnheatedFloorsNote.Name = "UnheatedFloorsNote"
        Me.UnheatedFloorsNote.Size = New System.Drawing.Size(156, 13)
        Me.UnheatedFloorsNote.TabIndex = 58
        Me.UnheatedFloorsNote.Text = "(For rooms not heated by radiant floor)"
        '
        'lblAboveGradeConst
        '
        Me.lblAboveGradeConst.AutoSize = True
        '
        '
        '
        Me.lblAboveGradeConst.BackgroundStyle.Class = ""
        Me.lblAboveGradeConst.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel5.SetColumnSpan(Me.lblAboveGradeConst, 3)
        Me.lblAboveGradeConst.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboveGradeConst.Location = New System.Drawing.Point(3, 3)
        Me.lblAboveGradeConst.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lblAboveGradeConst.Name = "lblAboveGradeConst"
        Me.lblAboveGradeConst.Size = New System.Drawing.Size(198, 21)
        Me.lblAboveGradeConst.TabIndex = 64
        Me.lblAboveGradeConst.Text = "Above Grade Construction"
        '
        'LoadConstructionButton
        '
        Me.LoadConstructionButton.Location = New System.Drawing.Point(558, 67)
        Me.LoadConstructionButton.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.LoadConstructionButton.Name = "LoadConstructionButton"
        Me.LoadConstructionButton.Size = New System.Drawing.Size(75, 24)
        Me.LoadConstructionButton.TabIndex = 101
        Me.LoadConstructionButton.TabStop = False
        Me.LoadConstructionButton.Text = "Load"
        Me.LoadConstructionButton.UseVisualStyleBackColor = True
        '
        'lblWalls
        '
        Me.lblWalls.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWalls.AutoSize = True
        '
        '
        '
        Me.lblWalls.BackgroundStyle.Class = ""
        Me.lblWalls.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblWalls.Location = New System.Drawing.Point(120, 37)
        Me.lblWalls.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.lblWalls.Name = "lblWalls"
        Me.lblWalls.Size = New System.Drawing.Size(33, 15)
        Me.lblWalls.TabIndex = 52
        Me.lblWalls.Text = "Walls:"
        Me.lblWalls.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblSkylights
        '
        Me.lblSkylights.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSkylights.AutoSize = True
        '
        '
        '
        Me.lblSkylights.BackgroundStyle.Class = ""
        Me.lblSkylights.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSkylights.Location = New System.Drawing.Point(103, 157)
        Me.lblSkylights.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.lblSkylights.Name = "lblSkylights"
        Me.lblSkylights.Size = New System.Drawing.Size(50, 15)
        Me.lblSkylights.TabIndex = 60
        Me.lblSkylights.Text = "Skylights:"
        Me.lblSkylights.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SaveConstructionButton
        '
        Me.SaveConstructionButton.Location = New System.Drawing.Point(558, 37)
        Me.SaveConstructionButton.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.SaveConstructionButton.Name = "SaveConstructionButton"
        Me.SaveConstructionButton.Size = New System.Drawing.Size(75, 24)
        Me.SaveConstructionButton.TabIndex = 100
        Me.SaveConstructionButton.TabStop = False
        Me.SaveConstructionButton.Text = "Save"
        Me.SaveConstructionButton.UseVisualStyleBackColor = True
        '
        'lblExposedUnheatedFlrs
        '
        Me.lblExposedUnheatedFlrs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExposedUnheatedFlrs.AutoSize = True
        '
        '
        '
        Me.lblExposedUnheatedFlrs.BackgroundStyle.Class = ""
        Me.lblExposedUnheatedFlrs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblExposedUnheatedFlrs.Location = New System.Drawing.Point(20, 187)
        Me.lblExposedUnheatedFlrs.Margin = New System.Windows.Forms.Padding(20, 3, 10, 3)
        Me.lblExposedUnheatedFlrs.Name = "lblExposedUnheatedFlrs"
        Me.lblExposedUnheatedFlrs.Size = New System.Drawing.Size(133, 15)
        Me.lblExposedUnheatedFlrs.TabIndex = 56
        Me.lblExposedUnheatedFlrs.Text = "Exposed Unheated Floors:"
        Me.lblExposedUnheatedFlrs.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'WallConstructionInput
        '
        Me.WallConstructionInput.AdditionalText = Nothing
        Me.WallConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.WallConstructionInput.AllowEmpty = True
        Me.WallConstructionInput.AutoSize = True
        Me.WallConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WallConstructionInput.Location = New System.Drawing.Point(166, 35)
        Me.WallConstructionInput.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.WallConstructionInput.Name = "WallConstructionInput"
        Me.WallConstructionInput.Selected = Nothing
        Me.WallConstructionInput.ShowButton = True
        Me.WallConstructionInput.ShowUnits = False
        Me.WallConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.WallConstructionInput.TabIndex = 0
        Me.WallConstructionInput.Template = Nothing
        Me.WallConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.WallConstructionInput.TextBoxReadonly = True
        Me.WallConstructionInput.TextBoxWidth = 369
        Me.WallConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WallConstructionInput.WatermarkEnabled = False
        Me.WallConstructionInput.WatermarkFont = Nothing
        Me.WallConstructionInput.WaterMarkText = ""
        '
        'lblWindows
        '
        Me.lblWindows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWindows.AutoSize = True
        '
        '
        '
        Me.lblWindows.BackgroundStyle.Class = ""
        Me.lblWindows.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblWindows.Location = New System.Drawing.Point(103, 67)
        Me.lblWindows.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.lblWindows.Name = "lblWindows"
        Me.lblWindows.Size = New System.Drawing.Size(50, 15)
        Me.lblWindows.TabIndex = 53
        Me.lblWindows.Text = "Windows:"
        Me.lblWindows.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SkylightConstructionInput
        '
        Me.SkylightConstructionInput.AdditionalText = Nothing
        Me.SkylightConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.SkylightConstructionInput.AllowEmpty = True
        Me.SkylightConstructionInput.AutoSize = True
        Me.SkylightConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SkylightConstructionInput.Location = New System.Drawing.Point(166, 155)
        Me.SkylightConstructionInput.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.SkylightConstructionInput.Name = "SkylightConstructionInput"
        Me.SkylightConstructionInput.Selected = Nothing
        Me.SkylightConstructionInput.ShowButton = True
        Me.SkylightConstructionInput.ShowUnits = False
        Me.SkylightConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.SkylightConstructionInput.TabIndex = 4
        Me.SkylightConstructionInput.Template = Nothing
        Me.SkylightConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.SkylightConstructionInput.TextBoxReadonly = True
        Me.SkylightConstructionInput.TextBoxWidth = 369
        Me.SkylightConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SkylightConstructionInput.WatermarkEnabled = False
        Me.SkylightConstructionInput.WatermarkFont = Nothing
        Me.SkylightConstructionInput.WaterMarkText = ""
        '
        'WindowConstructionInput
        '
        Me.WindowConstructionInput.AdditionalText = Nothing
        Me.WindowConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.WindowConstructionInput.AllowEmpty = True
        Me.WindowConstructionInput.AutoSize = True
        Me.WindowConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WindowConstructionInput.Location = New System.Drawing.Point(166, 65)
        Me.WindowConstructionInput.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.WindowConstructionInput.Name = "WindowConstructionInput"
        Me.WindowConstructionInput.Selected = Nothing
        Me.WindowConstructionInput.ShowButton = True
        Me.WindowConstructionInput.ShowUnits = False
        Me.WindowConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.WindowConstructionInput.TabIndex = 1
        Me.WindowConstructionInput.Template = Nothing
        Me.WindowConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.WindowConstructionInput.TextBoxReadonly = True
        Me.WindowConstructionInput.TextBoxWidth = 369
        Me.WindowConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WindowConstructionInput.WatermarkEnabled = False
        Me.WindowConstructionInput.WatermarkFont = Nothing
        Me.WindowConstructionInput.WaterMarkText = ""
        '
        'lblRoofCeling
        '
        Me.lblRoofCeling.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRoofCeling.AutoSize = True
        '
        '
        '
        Me.lblRoofCeling.BackgroundStyle.Class = ""
        Me.lblRoofCeling.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblRoofCeling.Location = New System.Drawing.Point(87, 127)
        Me.lblRoofCeling.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.lblRoofCeling.Name = "lblRoofCeling"
        Me.lblRoofCeling.Size = New System.Drawing.Size(66, 15)
        Me.lblRoofCeling.TabIndex = 55
        Me.lblRoofCeling.Text = "Roof/Ceiling:"
        Me.lblRoofCeling.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblExteriorDoors
        '
        Me.lblExteriorDoors.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExteriorDoors.AutoSize = True
        '
        '
        '
        Me.lblExteriorDoors.BackgroundStyle.Class = ""
        Me.lblExteriorDoors.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblExteriorDoors.Location = New System.Drawing.Point(77, 97)
        Me.lblExteriorDoors.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.lblExteriorDoors.Name = "lblExteriorDoors"
        Me.lblExteriorDoors.Size = New System.Drawing.Size(76, 15)
        Me.lblExteriorDoors.TabIndex = 54
        Me.lblExteriorDoors.Text = "Exterior Doors:"
        Me.lblExteriorDoors.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RoofConstructionInput
        '
        Me.RoofConstructionInput.AdditionalText = Nothing
        Me.RoofConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.RoofConstructionInput.AllowEmpty = True
        Me.RoofConstructionInput.AutoSize = True
        Me.RoofConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RoofConstructionInput.Location = New System.Drawing.Point(166, 125)
        Me.RoofConstructionInput.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.RoofConstructionInput.Name = "RoofConstructionInput"
        Me.RoofConstructionInput.Selected = Nothing
        Me.RoofConstructionInput.ShowButton = True
        Me.RoofConstructionInput.ShowUnits = False
        Me.RoofConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.RoofConstructionInput.TabIndex = 3
        Me.RoofConstructionInput.Template = Nothing
        Me.RoofConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.RoofConstructionInput.TextBoxReadonly = True
        Me.RoofConstructionInput.TextBoxWidth = 369
        Me.RoofConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.RoofConstructionInput.WatermarkEnabled = False
        Me.RoofConstructionInput.WatermarkFont = Nothing
        Me.RoofConstructionInput.WaterMarkText = ""
        '
        'DoorConstructionInput
        '
        Me.DoorConstructionInput.AdditionalText = Nothing
        Me.DoorConstructionInput.AfterConstructionSelectionOperations = Nothing
        Me.DoorConstructionInput.AllowEmpty = True
        Me.DoorConstructionInput.AutoSize = True
        Me.DoorConstructionInput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DoorConstructionInput.Location = New System.Drawing.Point(166, 95)
        Me.DoorConstructionInput.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.DoorConstructionInput.Name = "DoorConstructionInput"
        Me.DoorConstructionInput.Selected = Nothing
        Me.DoorConstructionInput.ShowButton = True
        Me.DoorConstructionInput.ShowUnits = False
        Me.DoorConstructionInput.Size = New System.Drawing.Size(369, 20)
        Me.DoorConstructionInput.TabIndex = 2
        Me.DoorConstructionInput.Template = Nothing
        Me.DoorConstructionInput.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.DoorConstructionInput.TextBoxReadonly = True
        Me.DoorConstructionInput.TextBoxWidth = 369
        Me.DoorConstructionInput.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.DoorConstructionInput.WatermarkEnabled = False
        Me.DoorConstructionInput.WatermarkFont = Nothing
        Me.DoorConstructionInput.WaterMarkText = ""
        '
        'TableLayoutPanelBasement
        '
        Me.TableLayoutPanelBasement.AutoSize = True
        Me.TableLayoutPanelBasement.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelBasement.ColumnCount = 2
        Me.TableLayoutPanelBasement.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 163.0!))
        Me.TableLayoutPanelBasement.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelBasement.Controls.Add(Me.ShortestWidthLabelX, 0, 3)
        Me.TableLayoutPanelBasement.Controls.Add(Me.lblBasement, 0, 0)
        Me.TableLayoutPanelBasement.Controls.Add(Me.LabelInsulationFloor, 0, 2)
        Me.TableLayoutPanelBasement.Controls.Add(Me.BasementInsulationFloorMeasureInputTextBox, 1, 2)
        Me.TableLayoutPanelBasement.Controls.Add(Me.LabelMJBasementWallConstruction, 0, 1)
        Me.TableLayoutPanelBasement.Controls.Add(Me.TextBoxMJBasementWallConstruction, 1, 1)
        Me.TableLayoutPanelBasement.Controls.Add(Me.ShortestWidthMeasureInputTextBox, 1, 3)
        Me.TableLayoutPanelBasement.Location = New System.Drawing.Point(0, 343)
        Me.TableLayoutPanelBasement.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelBasement.Name = "TableLayoutPanelBasement"
        Me.TableLayoutPanelBasement.RowCount = 4
        Me.TableLayoutPanelBasement.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelBasement.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelBasement.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelBasement.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelBasement.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelBasement.Size = New System.Drawing.Size(538, 118)
        Me.TableLayoutPanelBasement.TabIndex = 8
        '
        'ShortestWidthLabelX
        '
        Me.ShortestWidthLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShortestWidthLabelX.AutoSize = True
        '
        '
        '
        Me.ShortestWidthLabelX.BackgroundStyle.Class = ""
        Me.ShortestWidthLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ShortestWidthLabelX.Location = New System.Drawing.Point(75, 97)
        Me.ShortestWidthLabelX.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.ShortestWidthLabelX.Name = "ShortestWidthLabelX"
        Me.ShortestWidthLabelX.Size = New System.Drawing.Size(78, 15)
        Me.ShortestWidthLabelX.TabIndex = 78
        Me.ShortestWidthLabelX.Text = "Shortest Width:"
        Me.ShortestWidthLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblBasement
        '
        Me.lblBasement.AutoSize = True
        '
        '
        '
        Me.lblBasement.BackgroundStyle.Class = ""
        Me.lblBasement.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblBasement.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBasement.Location = New System.Drawing.Point(3, 15)
        Me.lblBasement.Margin = New System.Windows.Forms.Padding(3, 15, 3, 10)
        Me.lblBasement.Name = "lblBasement"
        Me.lblBasement.Size = New System.Drawing.Size(77, 21)
        Me.lblBasement.TabIndex = 71
        Me.lblBasement.Text = "Basement"
        '
        'LabelInsulationFloor
        '
        Me.LabelInsulationFloor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelInsulationFloor.AutoSize = True
        '
        '
        '
        Me.LabelInsulationFloor.BackgroundStyle.Class = ""
        Me.LabelInsulationFloor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelInsulationFloor.Location = New System.Drawing.Point(65, 73)
        Me.LabelInsulationFloor.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelInsulationFloor.Name = "LabelInsulationFloor"
        Me.LabelInsulationFloor.Size = New System.Drawing.Size(88, 15)
        Me.LabelInsulationFloor.TabIndex = 73
        Me.LabelInsulationFloor.Text = "Insulation (Floor):"
        Me.LabelInsulationFloor.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'BasementInsulationFloorMeasureInputTextBox
        '
        Me.BasementInsulationFloorMeasureInputTextBox.AdditionalText = Nothing
        Me.BasementInsulationFloorMeasureInputTextBox.AllowEmpty = False
        Me.BasementInsulationFloorMeasureInputTextBox.AutoSize = True
        Me.BasementInsulationFloorMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementInsulationFloorMeasureInputTextBox.Location = New System.Drawing.Point(166, 71)
        Me.BasementInsulationFloorMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.BasementInsulationFloorMeasureInputTextBox.Name = "BasementInsulationFloorMeasureInputTextBox"
        Me.BasementInsulationFloorMeasureInputTextBox.ShowButton = False
        Me.BasementInsulationFloorMeasureInputTextBox.ShowUnits = True
        Me.BasementInsulationFloorMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.BasementInsulationFloorMeasureInputTextBox.TabIndex = 10
        Me.BasementInsulationFloorMeasureInputTextBox.Template = Nothing
        Me.BasementInsulationFloorMeasureInputTextBox.TextBoxWidth = 85
        Me.BasementInsulationFloorMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementInsulationFloorMeasureInputTextBox.WatermarkEnabled = True
        Me.BasementInsulationFloorMeasureInputTextBox.WatermarkFont = Nothing
        Me.BasementInsulationFloorMeasureInputTextBox.WaterMarkText = ""
        '
        'LabelMJBasementWallConstruction
        '
        Me.LabelMJBasementWallConstruction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMJBasementWallConstruction.AutoSize = True
        '
        '
        '
        Me.LabelMJBasementWallConstruction.BackgroundStyle.Class = ""
        Me.LabelMJBasementWallConstruction.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMJBasementWallConstruction.Location = New System.Drawing.Point(120, 49)
        Me.LabelMJBasementWallConstruction.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelMJBasementWallConstruction.Name = "LabelMJBasementWallConstruction"
        Me.LabelMJBasementWallConstruction.Size = New System.Drawing.Size(33, 15)
        Me.LabelMJBasementWallConstruction.TabIndex = 76
        Me.LabelMJBasementWallConstruction.Text = "Walls:"
        Me.LabelMJBasementWallConstruction.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TextBoxMJBasementWallConstruction
        '
        Me.TextBoxMJBasementWallConstruction.AdditionalText = Nothing
        Me.TextBoxMJBasementWallConstruction.AfterConstructionSelectionOperations = Nothing
        Me.TextBoxMJBasementWallConstruction.AllowEmpty = True
        Me.TextBoxMJBasementWallConstruction.AutoSize = True
        Me.TextBoxMJBasementWallConstruction.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TextBoxMJBasementWallConstruction.Location = New System.Drawing.Point(166, 47)
        Me.TextBoxMJBasementWallConstruction.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.TextBoxMJBasementWallConstruction.Name = "TextBoxMJBasementWallConstruction"
        Me.TextBoxMJBasementWallConstruction.Selected = Nothing
        Me.TextBoxMJBasementWallConstruction.ShowButton = True
        Me.TextBoxMJBasementWallConstruction.ShowUnits = False
        Me.TextBoxMJBasementWallConstruction.Size = New System.Drawing.Size(369, 20)
        Me.TextBoxMJBasementWallConstruction.TabIndex = 9
        Me.TextBoxMJBasementWallConstruction.Template = Nothing
        Me.TextBoxMJBasementWallConstruction.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.TextBoxMJBasementWallConstruction.TextBoxReadonly = True
        Me.TextBoxMJBasementWallConstruction.TextBoxWidth = 369
        Me.TextBoxMJBasementWallConstruction.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.TextBoxMJBasementWallConstruction.WatermarkEnabled = False
        Me.TextBoxMJBasementWallConstruction.WatermarkFont = Nothing
        Me.TextBoxMJBasementWallConstruction.WaterMarkText = ""
        '
        'ShortestWidthMeasureInputTextBox
        '
        Me.ShortestWidthMeasureInputTextBox.AdditionalText = Nothing
        Me.ShortestWidthMeasureInputTextBox.AllowEmpty = False
        Me.ShortestWidthMeasureInputTextBox.AutoSize = True
        Me.ShortestWidthMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ShortestWidthMeasureInputTextBox.Location = New System.Drawing.Point(166, 95)
        Me.ShortestWidthMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.ShortestWidthMeasureInputTextBox.Name = "ShortestWidthMeasureInputTextBox"
        Me.ShortestWidthMeasureInputTextBox.ShowButton = False
        Me.ShortestWidthMeasureInputTextBox.ShowUnits = True
        Me.ShortestWidthMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.ShortestWidthMeasureInputTextBox.TabIndex = 11
        Me.ShortestWidthMeasureInputTextBox.Template = Nothing
        Me.ShortestWidthMeasureInputTextBox.TextBoxWidth = 85
        Me.ShortestWidthMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.ShortestWidthMeasureInputTextBox.WatermarkEnabled = True
        Me.ShortestWidthMeasureInputTextBox.WatermarkFont = Nothing
        Me.ShortestWidthMeasureInputTextBox.WaterMarkText = ""
        '
        'TableLayoutPanelSlabOnGrade
        '
        Me.TableLayoutPanelSlabOnGrade.AutoSize = True
        Me.TableLayoutPanelSlabOnGrade.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelSlabOnGrade.ColumnCount = 2
        Me.TableLayoutPanelSlabOnGrade.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 163.0!))
        Me.TableLayoutPanelSlabOnGrade.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelSlabOnGrade.Controls.Add(Me.SLabInsualtionMeasureInputTextBox, 1, 2)
        Me.TableLayoutPanelSlabOnGrade.Controls.Add(Me.lblSlabType, 0, 1)
        Me.TableLayoutPanelSlabOnGrade.Controls.Add(Me.lblInsulation, 0, 2)
        Me.TableLayoutPanelSlabOnGrade.Controls.Add(Me.SlabTypeTextBox, 1, 1)
        Me.TableLayoutPanelSlabOnGrade.Controls.Add(Me.lblSlabOnGrade, 0, 0)
        Me.TableLayoutPanelSlabOnGrade.Location = New System.Drawing.Point(0, 247)
        Me.TableLayoutPanelSlabOnGrade.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelSlabOnGrade.Name = "TableLayoutPanelSlabOnGrade"
        Me.TableLayoutPanelSlabOnGrade.RowCount = 3
        Me.TableLayoutPanelSlabOnGrade.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSlabOnGrade.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSlabOnGrade.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSlabOnGrade.Size = New System.Drawing.Size(539, 96)
        Me.TableLayoutPanelSlabOnGrade.TabIndex = 7
        '
        'SLabInsualtionMeasureInputTextBox
        '
        Me.SLabInsualtionMeasureInputTextBox.AdditionalText = Nothing
        Me.SLabInsualtionMeasureInputTextBox.AllowEmpty = False
        Me.SLabInsualtionMeasureInputTextBox.AutoSize = True
        Me.SLabInsualtionMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SLabInsualtionMeasureInputTextBox.Location = New System.Drawing.Point(166, 73)
        Me.SLabInsualtionMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.SLabInsualtionMeasureInputTextBox.Name = "SLabInsualtionMeasureInputTextBox"
        Me.SLabInsualtionMeasureInputTextBox.ShowButton = False
        Me.SLabInsualtionMeasureInputTextBox.ShowUnits = False
        Me.SLabInsualtionMeasureInputTextBox.Size = New System.Drawing.Size(85, 20)
        Me.SLabInsualtionMeasureInputTextBox.TabIndex = 8
        Me.SLabInsualtionMeasureInputTextBox.Template = Nothing
        Me.SLabInsualtionMeasureInputTextBox.TextBoxWidth = 85
        Me.SLabInsualtionMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.SLabInsualtionMeasureInputTextBox.WatermarkEnabled = True
        Me.SLabInsualtionMeasureInputTextBox.WatermarkFont = Nothing
        Me.SLabInsualtionMeasureInputTextBox.WaterMarkText = ""
        '
        'lblSlabType
        '
        Me.lblSlabType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSlabType.AutoSize = True
        '
        '
        '
        Me.lblSlabType.BackgroundStyle.Class = ""
        Me.lblSlabType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSlabType.Location = New System.Drawing.Point(98, 49)
        Me.lblSlabType.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.lblSlabType.Name = "lblSlabType"
        Me.lblSlabType.Size = New System.Drawing.Size(55, 15)
        Me.lblSlabType.TabIndex = 92
        Me.lblSlabType.Text = "Slab Type:"
        Me.lblSlabType.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'lblInsulation
        '
        Me.lblInsulation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInsulation.AutoSize = True
        '
        '
        '
        Me.lblInsulation.BackgroundStyle.Class = ""
        Me.lblInsulation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblInsulation.Location = New System.Drawing.Point(100, 75)
        Me.lblInsulation.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.lblInsulation.Name = "lblInsulation"
        Me.lblInsulation.Size = New System.Drawing.Size(53, 15)
        Me.lblInsulation.TabIndex = 93
        Me.lblInsulation.Text = "Insulation:"
        Me.lblInsulation.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SlabTypeTextBox
        '
        Me.SlabTypeTextBox.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.SlabTypeTextBox.Border.Class = "TextBoxBorder"
        Me.SlabTypeTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlabTypeTextBox.ButtonCustom.Visible = True
        Me.SlabTypeTextBox.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.SlabTypeTextBox.Location = New System.Drawing.Point(166, 49)
        Me.SlabTypeTextBox.Name = "SlabTypeTextBox"
        Me.SlabTypeTextBox.ReadOnly = True
        Me.SlabTypeTextBox.Size = New System.Drawing.Size(370, 20)
        Me.SlabTypeTextBox.TabIndex = 7
        '
        'lblSlabOnGrade
        '
        Me.lblSlabOnGrade.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSlabOnGrade.AutoSize = True
        '
        '
        '
        Me.lblSlabOnGrade.BackgroundStyle.Class = ""
        Me.lblSlabOnGrade.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSlabOnGrade.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlabOnGrade.Location = New System.Drawing.Point(3, 15)
        Me.lblSlabOnGrade.Margin = New System.Windows.Forms.Padding(3, 15, 3, 10)
        Me.lblSlabOnGrade.Name = "lblSlabOnGrade"
        Me.lblSlabOnGrade.Size = New System.Drawing.Size(112, 21)
        Me.lblSlabOnGrade.TabIndex = 91
        Me.lblSlabOnGrade.Text = "Slab On Grade"
        '
        'BasementCSA2012FoundationSettingsControl
        '
        Me.BasementCSA2012FoundationSettingsControl.AutoSize = True
        Me.BasementCSA2012FoundationSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementCSA2012FoundationSettingsControl.Location = New System.Drawing.Point(3, 471)
        Me.BasementCSA2012FoundationSettingsControl.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.BasementCSA2012FoundationSettingsControl.Name = "BasementCSA2012FoundationSettingsControl"
        Me.BasementCSA2012FoundationSettingsControl.Size = New System.Drawing.Size(733, 127)
        Me.BasementCSA2012FoundationSettingsControl.TabIndex = 12
        '
        'SlabCSA2012FoundationSettingsControl
        '
        Me.SlabCSA2012FoundationSettingsControl.AutoSize = True
        Me.SlabCSA2012FoundationSettingsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SlabCSA2012FoundationSettingsControl.Location = New System.Drawing.Point(3, 611)
        Me.SlabCSA2012FoundationSettingsControl.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.SlabCSA2012FoundationSettingsControl.Name = "SlabCSA2012FoundationSettingsControl"
        Me.SlabCSA2012FoundationSettingsControl.Size = New System.Drawing.Size(733, 127)
        Me.SlabCSA2012FoundationSettingsControl.TabIndex = 13
        '
        'ConstructionSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageConstructionSettings)
        Me.Name = "ConstructionSettingsControl"
        Me.Size = New System.Drawing.Size(739, 741)
        Me.WizardPageConstructionSettings.ResumeLayout(False)
        Me.WizardPageConstructionSettings.PerformLayout()
        Me.TableLayoutPanelConstructionSettings.ResumeLayout(False)
        Me.TableLayoutPanelConstructionSettings.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.TableLayoutPanelBasement.ResumeLayout(False)
        Me.TableLayoutPanelBasement.PerformLayout()
        Me.TableLayoutPanelSlabOnGrade.ResumeLayout(False)
        Me.TableLayoutPanelSlabOnGrade.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents WizardPageConstructionSettings As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanel5 As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents JoistSpacingCombo As Belderio.UI.MeasureInputComboBox
    Friend WithEvents LabelX1 As LabelX
    Friend WithEvents TableLayoutPanel8 As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents UnheatedFloorConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents UnheatedFloorsNote As LabelX
    Friend WithEvents lblAboveGradeConst As LabelX
    Friend WithEvents LoadConstructionButton As System.Windows.Forms.Button
    Friend WithEvents lblWalls As LabelX
    Friend WithEvents lblSkylights As LabelX
    Friend WithEvents SaveConstructionButton As System.Windows.Forms.Button
    Friend WithEvents lblExposedUnheatedFlrs As LabelX
    Friend WithEvents WallConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents lblWindows As LabelX
    Friend WithEvents SkylightConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents WindowConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents lblRoofCeling As LabelX
    Friend WithEvents lblExteriorDoors As LabelX
    Friend WithEvents RoofConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents DoorConstructionInput As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents TableLayoutPanelBasement As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents ShortestWidthLabelX As LabelX
    Friend WithEvents lblBasement As LabelX
    Friend WithEvents LabelInsulationFloor As LabelX
    Friend WithEvents BasementInsulationFloorMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelMJBasementWallConstruction As LabelX
    Friend WithEvents TextBoxMJBasementWallConstruction As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents ShortestWidthMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents TableLayoutPanelSlabOnGrade As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents lblSlabOnGrade As LabelX
    Friend WithEvents SLabInsualtionMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents lblSlabType As LabelX
    Friend WithEvents lblInsulation As LabelX
    Friend WithEvents SlabTypeTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TableLayoutPanelConstructionSettings As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents BasementCSA2012FoundationSettingsControl As Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl
    Friend WithEvents SlabCSA2012FoundationSettingsControl As Belderio.Heatloss.UI.CSA2012.CSA2012FoundationSettingsControl
End Class
End Namespace
