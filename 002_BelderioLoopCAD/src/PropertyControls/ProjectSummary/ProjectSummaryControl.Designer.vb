Namespace PropertyControls.ProjectSummary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectSummaryControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProjectSummaryControl))
        Me.WizardPageProjectSummary = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelProjectSummary = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.TableLayoutPanelSaveToTemplate = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonSaveTemplate = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.RadiantSummaryTablePanel = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.lblAboveGrade = New DevComponents.DotNetBar.LabelX()
        Me.lblUnits = New DevComponents.DotNetBar.LabelX()
        Me.lblType = New DevComponents.DotNetBar.LabelX()
        Me.lblUnitVal = New DevComponents.DotNetBar.LabelX()
        Me.lblHeatloss = New DevComponents.DotNetBar.LabelX()
        Me.lblHeatlossVal = New DevComponents.DotNetBar.LabelX()
        Me.lblFluidSettings = New DevComponents.DotNetBar.LabelX()
        Me.lblFluidDeltaTVal = New DevComponents.DotNetBar.LabelX()
        Me.lblTypeVal = New DevComponents.DotNetBar.LabelX()
        Me.lblAboveGradeVal = New DevComponents.DotNetBar.LabelX()
        Me.lblSlabBase = New DevComponents.DotNetBar.LabelX()
        Me.lblSlabBaseVal = New DevComponents.DotNetBar.LabelX()
        Me.lblLowerFloorplan = New DevComponents.DotNetBar.LabelX()
        Me.lblLowerFPVal = New DevComponents.DotNetBar.LabelX()
        Me.lblFloorplans = New DevComponents.DotNetBar.LabelX()
        Me.lblFloorplanVal = New DevComponents.DotNetBar.LabelX()
        Me.lblLocation = New DevComponents.DotNetBar.LabelX()
        Me.lblLocationVal = New DevComponents.DotNetBar.LabelX()
        Me.lblFluidTypeVal = New DevComponents.DotNetBar.LabelX()
        Me.lblNewProjectSunmary = New DevComponents.DotNetBar.LabelX()
        Me.SnowMeltSummaryTablePanel = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.TableLayoutPanelLoad = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSMUnit = New DevComponents.DotNetBar.LabelX()
        Me.lblSMType = New DevComponents.DotNetBar.LabelX()
        Me.lblSMUnitVal = New DevComponents.DotNetBar.LabelX()
        Me.lblSMFluidSettings = New DevComponents.DotNetBar.LabelX()
        Me.lblSMFluidDeltaTVal = New DevComponents.DotNetBar.LabelX()
        Me.lblSMTypeVal = New DevComponents.DotNetBar.LabelX()
        Me.lblSMFluidTypeVal = New DevComponents.DotNetBar.LabelX()
        Me.lblSMPanelType = New DevComponents.DotNetBar.LabelX()
        Me.lblSMPanelTypeVal = New DevComponents.DotNetBar.LabelX()
        Me.LabelDivider = New System.Windows.Forms.Label()
        Me.WizardPageProjectSummary.SuspendLayout()
        Me.TableLayoutPanelProjectSummary.SuspendLayout()
        Me.TableLayoutPanelSaveToTemplate.SuspendLayout()
        Me.RadiantSummaryTablePanel.SuspendLayout()
        Me.SnowMeltSummaryTablePanel.SuspendLayout()
        Me.SuspendLayout()
        'WizardPageProjectSummary
        Me.WizardPageProjectSummary.AntiAlias = False
        Me.WizardPageProjectSummary.AutoSize = True
        Me.WizardPageProjectSummary.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageProjectSummary.Controls.Add(Me.TableLayoutPanelProjectSummary)
        Me.WizardPageProjectSummary.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageProjectSummary.Name = "WizardPageProjectSummary"
        Me.WizardPageProjectSummary.PageDescription = "Click 'Finish' to create your new project file, or click 'Back' to revise any of" &
    " the settings."
        Me.WizardPageProjectSummary.PageTitle = "Summary"
        Me.WizardPageProjectSummary.Size = New System.Drawing.Size(453, 566)
        Me.WizardPageProjectSummary.Style.Class = ""
        Me.WizardPageProjectSummary.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageProjectSummary.StyleMouseDown.Class = ""
        Me.WizardPageProjectSummary.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageProjectSummary.StyleMouseOver.Class = ""
        Me.WizardPageProjectSummary.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageProjectSummary.TabIndex = 18
        'TableLayoutPanelProjectSummary
        Me.TableLayoutPanelProjectSummary.AutoSize = True
        Me.TableLayoutPanelProjectSummary.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelProjectSummary.ColumnCount = 1
        Me.TableLayoutPanelProjectSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.TableLayoutPanelSaveToTemplate, 0, 5)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.RadiantSummaryTablePanel, 0, 1)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.lblNewProjectSunmary, 0, 0)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.SnowMeltSummaryTablePanel, 0, 2)
        Me.TableLayoutPanelProjectSummary.Controls.Add(Me.LabelDivider, 0, 4)
        Me.TableLayoutPanelProjectSummary.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelProjectSummary.Name = "TableLayoutPanelProjectSummary"
        Me.TableLayoutPanelProjectSummary.RowCount = 6
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelProjectSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelProjectSummary.Size = New System.Drawing.Size(450, 563)
        Me.TableLayoutPanelProjectSummary.TabIndex = 57
        'TableLayoutPanelSaveToTemplate
        Me.TableLayoutPanelSaveToTemplate.AutoSize = True
        Me.TableLayoutPanelSaveToTemplate.ColumnCount = 2
        Me.TableLayoutPanelSaveToTemplate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelSaveToTemplate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelSaveToTemplate.Controls.Add(Me.ButtonSaveTemplate, 0, 0)
        Me.TableLayoutPanelSaveToTemplate.Controls.Add(Me.LabelX2, 1, 0)
        Me.TableLayoutPanelSaveToTemplate.Location = New System.Drawing.Point(0, 526)
        Me.TableLayoutPanelSaveToTemplate.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelSaveToTemplate.Name = "TableLayoutPanelSaveToTemplate"
        Me.TableLayoutPanelSaveToTemplate.RowCount = 1
        Me.TableLayoutPanelSaveToTemplate.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSaveToTemplate.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanelSaveToTemplate.Size = New System.Drawing.Size(433, 37)
        Me.TableLayoutPanelSaveToTemplate.TabIndex = 57
        'ButtonSaveTemplate
        Me.ButtonSaveTemplate.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonSaveTemplate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ButtonSaveTemplate.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonSaveTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSaveTemplate.Image = CType(resources.GetObject("ButtonSaveTemplate.Image"), System.Drawing.Image)
        Me.ButtonSaveTemplate.Location = New System.Drawing.Point(5, 7)
        Me.ButtonSaveTemplate.Margin = New System.Windows.Forms.Padding(5, 7, 5, 3)
        Me.ButtonSaveTemplate.Name = "ButtonSaveTemplate"
        Me.ButtonSaveTemplate.Size = New System.Drawing.Size(129, 23)
        Me.ButtonSaveTemplate.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonSaveTemplate.TabIndex = 2
        Me.ButtonSaveTemplate.Text = "Save As Template "
        'LabelX2
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(142, 3)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(288, 31)
        Me.LabelX2.TabIndex = 1
        Me.LabelX2.Text = "You can save the current settings to a template so that you can begin your work q" &
    "uickly next time with similar settings.  "
        Me.LabelX2.WordWrap = True
        'RadiantSummaryTablePanel
        Me.RadiantSummaryTablePanel.AutoSize = True
        Me.RadiantSummaryTablePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RadiantSummaryTablePanel.ColumnCount = 3
        Me.RadiantSummaryTablePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.RadiantSummaryTablePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.RadiantSummaryTablePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblAboveGrade, 0, 13)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblUnits, 0, 1)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblType, 0, 0)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblUnitVal, 1, 1)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblHeatloss, 0, 2)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblHeatlossVal, 1, 2)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblFluidSettings, 0, 3)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblFluidDeltaTVal, 1, 3)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblTypeVal, 1, 0)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblAboveGradeVal, 1, 13)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblSlabBase, 0, 12)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblSlabBaseVal, 1, 12)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblLowerFloorplan, 0, 9)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblLowerFPVal, 1, 9)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblFloorplans, 0, 8)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblFloorplanVal, 1, 8)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblLocation, 0, 6)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblLocationVal, 1, 6)
        Me.RadiantSummaryTablePanel.Controls.Add(Me.lblFluidTypeVal, 1, 4)
        Me.RadiantSummaryTablePanel.Location = New System.Drawing.Point(0, 34)
        Me.RadiantSummaryTablePanel.Margin = New System.Windows.Forms.Padding(0)
        Me.RadiantSummaryTablePanel.Name = "RadiantSummaryTablePanel"
        Me.RadiantSummaryTablePanel.RowCount = 14
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RadiantSummaryTablePanel.Size = New System.Drawing.Size(450, 270)
        Me.RadiantSummaryTablePanel.TabIndex = 54
        'lblAboveGrade
        Me.lblAboveGrade.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAboveGrade.AutoSize = True
        Me.lblAboveGrade.BackgroundStyle.Class = ""
        Me.lblAboveGrade.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblAboveGrade.Location = New System.Drawing.Point(43, 252)
        Me.lblAboveGrade.Name = "lblAboveGrade"
        Me.lblAboveGrade.Size = New System.Drawing.Size(104, 15)
        Me.lblAboveGrade.TabIndex = 19
        Me.lblAboveGrade.Text = "Above Grade Panels"
        Me.lblAboveGrade.TextAlignment = System.Drawing.StringAlignment.Far
        'lblUnits
        Me.lblUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUnits.AutoSize = True
        Me.lblUnits.BackgroundStyle.Class = ""
        Me.lblUnits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblUnits.Location = New System.Drawing.Point(116, 24)
        Me.lblUnits.Name = "lblUnits"
        Me.lblUnits.Size = New System.Drawing.Size(31, 15)
        Me.lblUnits.TabIndex = 2
        Me.lblUnits.Text = "Units:"
        Me.lblUnits.TextAlignment = System.Drawing.StringAlignment.Far
        'lblType
        Me.lblType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblType.AutoSize = True
        Me.lblType.BackgroundStyle.Class = ""
        Me.lblType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblType.Location = New System.Drawing.Point(117, 3)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(30, 15)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "Type:"
        Me.lblType.TextAlignment = System.Drawing.StringAlignment.Far
        'lblUnitVal
        Me.lblUnitVal.AutoSize = True
        Me.lblUnitVal.BackgroundStyle.Class = ""
        Me.lblUnitVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblUnitVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUnitVal.Location = New System.Drawing.Point(153, 24)
        Me.lblUnitVal.Name = "lblUnitVal"
        Me.lblUnitVal.PaddingLeft = 5
        Me.lblUnitVal.Size = New System.Drawing.Size(56, 15)
        Me.lblUnitVal.TabIndex = 3
        Me.lblUnitVal.Text = "<UnitVal>"
        Me.lblUnitVal.WordWrap = True
        'lblHeatloss
        Me.lblHeatloss.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeatloss.AutoSize = True
        Me.lblHeatloss.BackgroundStyle.Class = ""
        Me.lblHeatloss.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblHeatloss.Location = New System.Drawing.Point(20, 45)
        Me.lblHeatloss.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.lblHeatloss.Name = "lblHeatloss"
        Me.lblHeatloss.Size = New System.Drawing.Size(127, 15)
        Me.lblHeatloss.TabIndex = 4
        Me.lblHeatloss.Text = "Load Calculation Method:"
        Me.lblHeatloss.TextAlignment = System.Drawing.StringAlignment.Far
        'lblHeatlossVal
        Me.lblHeatlossVal.AutoSize = True
        Me.lblHeatlossVal.BackgroundStyle.Class = ""
        Me.lblHeatlossVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblHeatlossVal.Location = New System.Drawing.Point(153, 45)
        Me.lblHeatlossVal.MaximumSize = New System.Drawing.Size(294, 30)
        Me.lblHeatlossVal.Name = "lblHeatlossVal"
        Me.lblHeatlossVal.PaddingLeft = 5
        Me.lblHeatlossVal.Size = New System.Drawing.Size(79, 15)
        Me.lblHeatlossVal.TabIndex = 5
        Me.lblHeatlossVal.Text = "<HeatlossVal>"
        Me.lblHeatlossVal.WordWrap = True
        'lblFluidSettings
        Me.lblFluidSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFluidSettings.AutoSize = True
        Me.lblFluidSettings.BackgroundStyle.Class = ""
        Me.lblFluidSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFluidSettings.Location = New System.Drawing.Point(75, 66)
        Me.lblFluidSettings.Name = "lblFluidSettings"
        Me.lblFluidSettings.Size = New System.Drawing.Size(72, 15)
        Me.lblFluidSettings.TabIndex = 6
        Me.lblFluidSettings.Text = "Fluid Settings:"
        Me.lblFluidSettings.TextAlignment = System.Drawing.StringAlignment.Far
        'lblFluidDeltaTVal
        Me.lblFluidDeltaTVal.AutoSize = True
        Me.lblFluidDeltaTVal.BackgroundStyle.Class = ""
        Me.lblFluidDeltaTVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFluidDeltaTVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFluidDeltaTVal.Location = New System.Drawing.Point(153, 66)
        Me.lblFluidDeltaTVal.Name = "lblFluidDeltaTVal"
        Me.lblFluidDeltaTVal.PaddingLeft = 5
        Me.lblFluidDeltaTVal.Size = New System.Drawing.Size(95, 15)
        Me.lblFluidDeltaTVal.TabIndex = 7
        Me.lblFluidDeltaTVal.Text = "<FluidSettingVal>"
        Me.lblFluidDeltaTVal.WordWrap = True
        'lblTypeVal
        Me.lblTypeVal.AutoSize = True
        Me.lblTypeVal.BackgroundStyle.Class = ""
        Me.lblTypeVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblTypeVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTypeVal.Location = New System.Drawing.Point(153, 3)
        Me.lblTypeVal.Name = "lblTypeVal"
        Me.lblTypeVal.PaddingLeft = 5
        Me.lblTypeVal.Size = New System.Drawing.Size(61, 15)
        Me.lblTypeVal.TabIndex = 1
        Me.lblTypeVal.Text = "<TypeVal>"
        Me.lblTypeVal.WordWrap = True
        'lblAboveGradeVal
        Me.lblAboveGradeVal.AutoSize = True
        Me.lblAboveGradeVal.BackgroundStyle.Class = ""
        Me.lblAboveGradeVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblAboveGradeVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAboveGradeVal.Location = New System.Drawing.Point(153, 252)
        Me.lblAboveGradeVal.Name = "lblAboveGradeVal"
        Me.lblAboveGradeVal.PaddingLeft = 5
        Me.lblAboveGradeVal.Size = New System.Drawing.Size(98, 15)
        Me.lblAboveGradeVal.TabIndex = 18
        Me.lblAboveGradeVal.Text = "<AboveGradeVal>"
        Me.lblAboveGradeVal.WordWrap = True
        'lblSlabBase
        Me.lblSlabBase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSlabBase.AutoSize = True
        Me.lblSlabBase.BackgroundStyle.Class = ""
        Me.lblSlabBase.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSlabBase.Location = New System.Drawing.Point(30, 231)
        Me.lblSlabBase.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.lblSlabBase.Name = "lblSlabBase"
        Me.lblSlabBase.Size = New System.Drawing.Size(117, 15)
        Me.lblSlabBase.TabIndex = 12
        Me.lblSlabBase.Text = "Slab/Basement Panels:"
        Me.lblSlabBase.TextAlignment = System.Drawing.StringAlignment.Far
        'lblSlabBaseVal
        Me.lblSlabBaseVal.AutoSize = True
        Me.lblSlabBaseVal.BackgroundStyle.Class = ""
        Me.lblSlabBaseVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSlabBaseVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSlabBaseVal.Location = New System.Drawing.Point(153, 231)
        Me.lblSlabBaseVal.Name = "lblSlabBaseVal"
        Me.lblSlabBaseVal.PaddingLeft = 5
        Me.lblSlabBaseVal.Size = New System.Drawing.Size(83, 15)
        Me.lblSlabBaseVal.TabIndex = 13
        Me.lblSlabBaseVal.Text = "<SlabBaseVal>"
        Me.lblSlabBaseVal.WordWrap = True
        'lblLowerFloorplan
        Me.lblLowerFloorplan.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLowerFloorplan.AutoSize = True
        Me.lblLowerFloorplan.BackgroundStyle.Class = ""
        Me.lblLowerFloorplan.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblLowerFloorplan.Location = New System.Drawing.Point(63, 190)
        Me.lblLowerFloorplan.Name = "lblLowerFloorplan"
        Me.lblLowerFloorplan.Size = New System.Drawing.Size(84, 15)
        Me.lblLowerFloorplan.TabIndex = 16
        Me.lblLowerFloorplan.Text = "Lower Floorplan:"
        Me.lblLowerFloorplan.TextAlignment = System.Drawing.StringAlignment.Far
        'lblLowerFPVal
        Me.lblLowerFPVal.AutoSize = True
        Me.lblLowerFPVal.BackgroundStyle.Class = ""
        Me.lblLowerFPVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblLowerFPVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLowerFPVal.Location = New System.Drawing.Point(153, 190)
        Me.lblLowerFPVal.Name = "lblLowerFPVal"
        Me.lblLowerFPVal.PaddingLeft = 5
        Me.lblLowerFPVal.Size = New System.Drawing.Size(80, 15)
        Me.lblLowerFPVal.TabIndex = 17
        Me.lblLowerFPVal.Text = "<LowerFPVal>"
        Me.lblLowerFPVal.WordWrap = True
        'lblFloorplans
        Me.lblFloorplans.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFloorplans.AutoSize = True
        Me.lblFloorplans.BackgroundStyle.Class = ""
        Me.lblFloorplans.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFloorplans.Location = New System.Drawing.Point(90, 169)
        Me.lblFloorplans.Name = "lblFloorplans"
        Me.lblFloorplans.Size = New System.Drawing.Size(57, 15)
        Me.lblFloorplans.TabIndex = 14
        Me.lblFloorplans.Text = "Floorplans:"
        Me.lblFloorplans.TextAlignment = System.Drawing.StringAlignment.Far
        'lblFloorplanVal
        Me.lblFloorplanVal.AutoSize = True
        Me.lblFloorplanVal.BackgroundStyle.Class = ""
        Me.lblFloorplanVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFloorplanVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFloorplanVal.Location = New System.Drawing.Point(153, 169)
        Me.lblFloorplanVal.Name = "lblFloorplanVal"
        Me.lblFloorplanVal.PaddingLeft = 5
        Me.lblFloorplanVal.Size = New System.Drawing.Size(88, 15)
        Me.lblFloorplanVal.TabIndex = 15
        Me.lblFloorplanVal.Text = "<FloorplansVal>"
        Me.lblFloorplanVal.WordWrap = True
        'lblLocation
        Me.lblLocation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLocation.AutoSize = True
        Me.lblLocation.BackgroundStyle.Class = ""
        Me.lblLocation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblLocation.Location = New System.Drawing.Point(100, 128)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(47, 15)
        Me.lblLocation.TabIndex = 8
        Me.lblLocation.Text = "Location:"
        Me.lblLocation.TextAlignment = System.Drawing.StringAlignment.Far
        'lblLocationVal
        Me.lblLocationVal.AutoSize = True
        Me.lblLocationVal.BackgroundStyle.Class = ""
        Me.lblLocationVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblLocationVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLocationVal.Location = New System.Drawing.Point(153, 128)
        Me.lblLocationVal.Name = "lblLocationVal"
        Me.lblLocationVal.PaddingLeft = 5
        Me.lblLocationVal.Size = New System.Drawing.Size(78, 15)
        Me.lblLocationVal.TabIndex = 11
        Me.lblLocationVal.Text = "<LocationVal>"
        Me.lblLocationVal.WordWrap = True
        'lblFluidTypeVal
        Me.lblFluidTypeVal.AutoSize = True
        Me.lblFluidTypeVal.BackgroundStyle.Class = ""
        Me.lblFluidTypeVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblFluidTypeVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFluidTypeVal.Location = New System.Drawing.Point(153, 87)
        Me.lblFluidTypeVal.Name = "lblFluidTypeVal"
        Me.lblFluidTypeVal.PaddingLeft = 5
        Me.lblFluidTypeVal.Size = New System.Drawing.Size(95, 15)
        Me.lblFluidTypeVal.TabIndex = 20
        Me.lblFluidTypeVal.Text = "<FluidSettingVal>"
        'lblNewProjectSunmary
        Me.lblNewProjectSunmary.AutoSize = True
        Me.lblNewProjectSunmary.BackgroundStyle.Class = ""
        Me.lblNewProjectSunmary.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblNewProjectSunmary.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewProjectSunmary.Location = New System.Drawing.Point(3, 3)
        Me.lblNewProjectSunmary.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.lblNewProjectSunmary.Name = "lblNewProjectSunmary"
        Me.lblNewProjectSunmary.Size = New System.Drawing.Size(167, 21)
        Me.lblNewProjectSunmary.TabIndex = 52
        Me.lblNewProjectSunmary.Text = "New Project Summary"
        'SnowMeltSummaryTablePanel
        Me.SnowMeltSummaryTablePanel.AutoSize = True
        Me.SnowMeltSummaryTablePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SnowMeltSummaryTablePanel.ColumnCount = 3
        Me.SnowMeltSummaryTablePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SnowMeltSummaryTablePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.SnowMeltSummaryTablePanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.TableLayoutPanelLoad, 0, 3)
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.lblSMUnit, 0, 1)
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.lblSMType, 0, 0)
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.lblSMUnitVal, 1, 1)
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.lblSMFluidSettings, 0, 6)
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.lblSMFluidDeltaTVal, 1, 6)
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.lblSMTypeVal, 1, 0)
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.lblSMFluidTypeVal, 1, 7)
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.lblSMPanelType, 0, 5)
        Me.SnowMeltSummaryTablePanel.Controls.Add(Me.lblSMPanelTypeVal, 1, 5)
        Me.SnowMeltSummaryTablePanel.Location = New System.Drawing.Point(0, 304)
        Me.SnowMeltSummaryTablePanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SnowMeltSummaryTablePanel.Name = "SnowMeltSummaryTablePanel"
        Me.SnowMeltSummaryTablePanel.RowCount = 8
        Me.SnowMeltSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SnowMeltSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SnowMeltSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SnowMeltSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SnowMeltSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SnowMeltSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SnowMeltSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SnowMeltSummaryTablePanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SnowMeltSummaryTablePanel.Size = New System.Drawing.Size(378, 200)
        Me.SnowMeltSummaryTablePanel.TabIndex = 55
        'TableLayoutPanelLoad
        Me.TableLayoutPanelLoad.ColumnCount = 2
        Me.SnowMeltSummaryTablePanel.SetColumnSpan(Me.TableLayoutPanelLoad, 2)
        Me.TableLayoutPanelLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelLoad.Location = New System.Drawing.Point(0, 60)
        Me.TableLayoutPanelLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelLoad.Name = "TableLayoutPanelLoad"
        Me.TableLayoutPanelLoad.RowCount = 3
        Me.TableLayoutPanelLoad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanelLoad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelLoad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelLoad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelLoad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelLoad.Size = New System.Drawing.Size(200, 60)
        Me.TableLayoutPanelLoad.TabIndex = 58
        'lblSMUnit
        Me.lblSMUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSMUnit.AutoSize = True
        Me.lblSMUnit.BackgroundStyle.Class = ""
        Me.lblSMUnit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSMUnit.Location = New System.Drawing.Point(44, 23)
        Me.lblSMUnit.Name = "lblSMUnit"
        Me.lblSMUnit.Size = New System.Drawing.Size(31, 15)
        Me.lblSMUnit.TabIndex = 2
        Me.lblSMUnit.Text = "Units:"
        Me.lblSMUnit.TextAlignment = System.Drawing.StringAlignment.Far
        'lblSMType
        Me.lblSMType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSMType.AutoSize = True
        Me.lblSMType.BackgroundStyle.Class = ""
        Me.lblSMType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSMType.Location = New System.Drawing.Point(45, 3)
        Me.lblSMType.Name = "lblSMType"
        Me.lblSMType.Size = New System.Drawing.Size(30, 15)
        Me.lblSMType.TabIndex = 0
        Me.lblSMType.Text = "Type:"
        Me.lblSMType.TextAlignment = System.Drawing.StringAlignment.Far
        'lblSMUnitVal
        Me.lblSMUnitVal.AutoSize = True
        Me.lblSMUnitVal.BackgroundStyle.Class = ""
        Me.lblSMUnitVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSMUnitVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSMUnitVal.Location = New System.Drawing.Point(81, 23)
        Me.lblSMUnitVal.Name = "lblSMUnitVal"
        Me.lblSMUnitVal.PaddingLeft = 5
        Me.lblSMUnitVal.Size = New System.Drawing.Size(56, 15)
        Me.lblSMUnitVal.TabIndex = 3
        Me.lblSMUnitVal.Text = "<UnitVal>"
        Me.lblSMUnitVal.WordWrap = True
        'lblSMFluidSettings
        Me.lblSMFluidSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSMFluidSettings.AutoSize = True
        Me.lblSMFluidSettings.BackgroundStyle.Class = ""
        Me.lblSMFluidSettings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSMFluidSettings.Location = New System.Drawing.Point(3, 163)
        Me.lblSMFluidSettings.Name = "lblSMFluidSettings"
        Me.lblSMFluidSettings.Size = New System.Drawing.Size(72, 15)
        Me.lblSMFluidSettings.TabIndex = 6
        Me.lblSMFluidSettings.Text = "Fluid Settings:"
        Me.lblSMFluidSettings.TextAlignment = System.Drawing.StringAlignment.Far
        'lblSMFluidDeltaTVal
        Me.lblSMFluidDeltaTVal.AutoSize = True
        Me.lblSMFluidDeltaTVal.BackgroundStyle.Class = ""
        Me.lblSMFluidDeltaTVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSMFluidDeltaTVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSMFluidDeltaTVal.Location = New System.Drawing.Point(81, 163)
        Me.lblSMFluidDeltaTVal.Name = "lblSMFluidDeltaTVal"
        Me.lblSMFluidDeltaTVal.PaddingLeft = 5
        Me.lblSMFluidDeltaTVal.Size = New System.Drawing.Size(95, 15)
        Me.lblSMFluidDeltaTVal.TabIndex = 7
        Me.lblSMFluidDeltaTVal.Text = "<FluidSettingVal>"
        Me.lblSMFluidDeltaTVal.WordWrap = True
        'lblSMTypeVal
        Me.lblSMTypeVal.AutoSize = True
        Me.lblSMTypeVal.BackgroundStyle.Class = ""
        Me.lblSMTypeVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSMTypeVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSMTypeVal.Location = New System.Drawing.Point(81, 3)
        Me.lblSMTypeVal.Name = "lblSMTypeVal"
        Me.lblSMTypeVal.PaddingLeft = 5
        Me.lblSMTypeVal.Size = New System.Drawing.Size(61, 15)
        Me.lblSMTypeVal.TabIndex = 1
        Me.lblSMTypeVal.Text = "<TypeVal>"
        Me.lblSMTypeVal.WordWrap = True
        'lblSMFluidTypeVal
        Me.lblSMFluidTypeVal.AutoSize = True
        Me.lblSMFluidTypeVal.BackgroundStyle.Class = ""
        Me.lblSMFluidTypeVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSMFluidTypeVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSMFluidTypeVal.Location = New System.Drawing.Point(81, 183)
        Me.lblSMFluidTypeVal.Name = "lblSMFluidTypeVal"
        Me.lblSMFluidTypeVal.PaddingLeft = 5
        Me.lblSMFluidTypeVal.Size = New System.Drawing.Size(95, 15)
        Me.lblSMFluidTypeVal.TabIndex = 20
        Me.lblSMFluidTypeVal.Text = "<FluidSettingVal>"
        'lblSMPanelType
        Me.lblSMPanelType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSMPanelType.AutoSize = True
        Me.lblSMPanelType.BackgroundStyle.Class = ""
        Me.lblSMPanelType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSMPanelType.Location = New System.Drawing.Point(14, 143)
        Me.lblSMPanelType.Name = "lblSMPanelType"
        Me.lblSMPanelType.Size = New System.Drawing.Size(61, 15)
        Me.lblSMPanelType.TabIndex = 19
        Me.lblSMPanelType.Text = "Panel Type:"
        Me.lblSMPanelType.TextAlignment = System.Drawing.StringAlignment.Far
        'lblSMPanelTypeVal
        Me.lblSMPanelTypeVal.AutoSize = True
        Me.lblSMPanelTypeVal.BackgroundStyle.Class = ""
        Me.lblSMPanelTypeVal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblSMPanelTypeVal.Location = New System.Drawing.Point(81, 143)
        Me.lblSMPanelTypeVal.Name = "lblSMPanelTypeVal"
        Me.lblSMPanelTypeVal.PaddingLeft = 5
        Me.lblSMPanelTypeVal.Size = New System.Drawing.Size(98, 15)
        Me.lblSMPanelTypeVal.TabIndex = 58
        Me.lblSMPanelTypeVal.Text = "<AboveGradeVal>"
        Me.lblSMPanelTypeVal.WordWrap = True
        'LabelDivider
        Me.LabelDivider.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelDivider.Location = New System.Drawing.Point(3, 514)
        Me.LabelDivider.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.LabelDivider.Name = "LabelDivider"
        Me.LabelDivider.Size = New System.Drawing.Size(434, 2)
        Me.LabelDivider.TabIndex = 57
        Me.LabelDivider.Text = "LabelLine"
        'ProjectSummaryControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageProjectSummary)
        Me.Name = "ProjectSummaryControl"
        Me.Size = New System.Drawing.Size(456, 569)
        Me.WizardPageProjectSummary.ResumeLayout(False)
        Me.WizardPageProjectSummary.PerformLayout()
        Me.TableLayoutPanelProjectSummary.ResumeLayout(False)
        Me.TableLayoutPanelProjectSummary.PerformLayout()
        Me.TableLayoutPanelSaveToTemplate.ResumeLayout(False)
        Me.RadiantSummaryTablePanel.ResumeLayout(False)
        Me.RadiantSummaryTablePanel.PerformLayout()
        Me.SnowMeltSummaryTablePanel.ResumeLayout(False)
        Me.SnowMeltSummaryTablePanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

  Friend WithEvents WizardPageProjectSummary As DevComponents.DotNetBar.WizardPage
  Friend WithEvents lblNewProjectSunmary As DevComponents.DotNetBar.LabelX
  Friend WithEvents SnowMeltSummaryTablePanel As LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
  Friend WithEvents lblSMUnit As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblSMType As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblSMUnitVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblSMFluidSettings As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblSMFluidDeltaTVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblSMTypeVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblSMFluidTypeVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblSMPanelType As DevComponents.DotNetBar.LabelX
  Friend WithEvents RadiantSummaryTablePanel As LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
  Friend WithEvents lblAboveGrade As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblUnits As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblType As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblUnitVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblHeatloss As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblHeatlossVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblFluidSettings As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblFluidDeltaTVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblTypeVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblAboveGradeVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblSlabBase As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblSlabBaseVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblLowerFloorplan As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblLowerFPVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblFloorplans As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblFloorplanVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblLocation As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblLocationVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents lblFluidTypeVal As DevComponents.DotNetBar.LabelX
  Friend WithEvents TableLayoutPanelProjectSummary As LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
  Friend WithEvents TableLayoutPanelLoad As TableLayoutPanel
    Friend WithEvents lblSMPanelTypeVal As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelSaveToTemplate As TableLayoutPanel
    Friend WithEvents ButtonSaveTemplate As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDivider As Label
End Class
End Namespace
