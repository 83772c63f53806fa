Imports Belderio.CAD.Document.Building
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Belderio.Heatloss.UI
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units
Imports Belderio.HeatLoss.ASHRAE
Imports Belderio.UI
Imports Belderio.EnumHelper
Imports Belderio.LoopCAD.Configuration
Imports Belderio.Quotation
Imports Belderio.LoopCAD.CustomControls
Imports Belderio.CAD.Application

Namespace PropertyControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DesignConditionsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardPageDesignConditions = New DevComponents.DotNetBar.WizardPage()
        Me.TableLayoutPanelDesignConditions = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.ComboBoxBuildingOrientation = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.LabelBuildingOrientation = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxWaterTable = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelWaterTable = New DevComponents.DotNetBar.LabelX()
        Me.LabelBuildingOccupantsHeader = New DevComponents.DotNetBar.LabelX()
        Me.LabelBuildingOccupants = New DevComponents.DotNetBar.LabelX()
        Me.LabelOutdoorDesignConditionsHeader = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxDesignLocation = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelDesignLocation = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelMeanSoilTemp = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelPermafrostNote = New DevComponents.DotNetBar.LabelX()
        Me.LabelSoilTempNote = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxMeanSoilTemp = New Belderio.UI.MeasureInputTextBox()
        Me.LabelDesignTempDiffHeating = New Belderio.UI.MeasureLabel()
        Me.LabelSoilConductivity = New DevComponents.DotNetBar.LabelX()
        Me.LabelMeanSoilTemp = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelSoilConductivity = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.ComboBoxSoilConductivity = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelSoilPermafrostWarning = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelIndoorHumidityHeating = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelHeatingHumidityPercentage = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxIndoorHumidityHeating = New DevComponents.Editors.IntegerInput()
        Me.TextBoxRoomTempBasementCooling = New Belderio.UI.MeasureInputTextBox()
        Me.TextBoxRoomTempAboveGradeCooling = New Belderio.UI.MeasureInputTextBox()
        Me.LabelCoolingHeader = New DevComponents.DotNetBar.LabelX()
        Me.LabelRoomTempAboveGrade = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxRoomTempAboveGradeHeating = New Belderio.UI.MeasureInputTextBox()
        Me.LabelRoomTempBasement = New DevComponents.DotNetBar.LabelX()
        Me.LabelIndoorHumidity = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxRoomTempBasementHeating = New Belderio.UI.MeasureInputTextBox()
        Me.TableLayoutPanelIndoorHumidityCooling = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.LabelCoolingHumidityPercentage = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxIndoorHumidityCooling = New DevComponents.Editors.IntegerInput()
        Me.LabelHeatingHeader = New DevComponents.DotNetBar.LabelX()
        Me.LabelDesignTempDiff = New DevComponents.DotNetBar.LabelX()
        Me.LabelDesignTempDiffCooling = New Belderio.UI.MeasureLabel()
        Me.LabelMoistureDiffHeating = New DevComponents.DotNetBar.LabelX()
        Me.LabelMoistureDiffCooling = New DevComponents.DotNetBar.LabelX()
        Me.LabelMoistureDiff = New DevComponents.DotNetBar.LabelX()
        Me.LabelIndoorDesignConditionsHeader = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanelBuildingOccupants = New Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel()
        Me.IntegerInputBuildingOccupants = New DevComponents.Editors.IntegerInput()
        Me.PictureBoxBuildingOccupants = New System.Windows.Forms.PictureBox()
        Me.MeasureLabelDewPoint = New Belderio.UI.MeasureLabel()
        Me.LabelDewPoint = New DevComponents.DotNetBar.LabelX()
        Me.ToolTipCSABuildingLoads = New System.Windows.Forms.ToolTip(Me.components)
        Me.LabelNumberOccupants = New DevComponents.DotNetBar.LabelX()
        Me.LabelNumberOccupantsNote = New DevComponents.DotNetBar.LabelX()
        Me.WizardPageDesignConditions.SuspendLayout()
        Me.TableLayoutPanelDesignConditions.SuspendLayout()
        Me.TableLayoutPanelMeanSoilTemp.SuspendLayout()
        Me.TableLayoutPanelSoilConductivity.SuspendLayout()
        Me.TableLayoutPanelIndoorHumidityHeating.SuspendLayout()
        CType(Me.TextBoxIndoorHumidityHeating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelIndoorHumidityCooling.SuspendLayout()
        CType(Me.TextBoxIndoorHumidityCooling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelBuildingOccupants.SuspendLayout()
        CType(Me.IntegerInputBuildingOccupants, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxBuildingOccupants, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardPageDesignConditions
        '
        Me.WizardPageDesignConditions.AntiAlias = False
        Me.WizardPageDesignConditions.AutoSize = True
        Me.WizardPageDesignConditions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WizardPageDesignConditions.Controls.Add(Me.TableLayoutPanelDesignConditions)
        Me.WizardPageDesignConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPageDesignConditions.Location = New System.Drawing.Point(0, 0)
        Me.WizardPageDesignConditions.Name = "WizardPageDesignConditions"
        Me.WizardPageDesignConditions.PageDescription = "Select the design location and specify the indoor design conditions."
        Me.WizardPageDesignConditions.PageTitle = "Design Conditions"
        Me.WizardPageDesignConditions.Size = New System.Drawing.Size(612, 485)
        '
        '
        '
        Me.WizardPageDesignConditions.Style.Class = ""
        Me.WizardPageDesignConditions.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageDesignConditions.StyleMouseDown.Class = ""
        Me.WizardPageDesignConditions.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.WizardPageDesignConditions.StyleMouseOver.Class = ""
        Me.WizardPageDesignConditions.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardPageDesignConditions.TabIndex = 12
        '
        'TableLayoutPanelDesignConditions
        '
        Me.TableLayoutPanelDesignConditions.AutoSize = True
        Me.TableLayoutPanelDesignConditions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelDesignConditions.ColumnCount = 3
        Me.TableLayoutPanelDesignConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDesignConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDesignConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.ComboBoxBuildingOrientation, 1, 15)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelBuildingOrientation, 0, 15)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.ComboBoxWaterTable, 1, 4)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelWaterTable, 0, 4)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelBuildingOccupantsHeader, 0, 13)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelBuildingOccupants, 0, 14)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelOutdoorDesignConditionsHeader, 0, 0)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TextBoxDesignLocation, 1, 1)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelDesignLocation, 0, 1)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TableLayoutPanelMeanSoilTemp, 1, 2)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelDesignTempDiffHeating, 1, 10)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelSoilConductivity, 0, 3)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelMeanSoilTemp, 0, 2)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TableLayoutPanelSoilConductivity, 1, 3)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TableLayoutPanelIndoorHumidityHeating, 1, 9)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TextBoxRoomTempBasementCooling, 2, 8)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TextBoxRoomTempAboveGradeCooling, 2, 7)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelCoolingHeader, 2, 6)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelRoomTempAboveGrade, 0, 7)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TextBoxRoomTempAboveGradeHeating, 1, 7)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelRoomTempBasement, 0, 8)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelIndoorHumidity, 0, 9)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TextBoxRoomTempBasementHeating, 1, 8)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TableLayoutPanelIndoorHumidityCooling, 2, 9)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelHeatingHeader, 1, 6)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelDesignTempDiff, 0, 10)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelDesignTempDiffCooling, 2, 10)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelMoistureDiffHeating, 1, 11)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelMoistureDiffCooling, 2, 11)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelMoistureDiff, 0, 11)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelIndoorDesignConditionsHeader, 0, 5)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.TableLayoutPanelBuildingOccupants, 1, 14)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.MeasureLabelDewPoint, 2, 12)
        Me.TableLayoutPanelDesignConditions.Controls.Add(Me.LabelDewPoint, 0, 12)
        Me.TableLayoutPanelDesignConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelDesignConditions.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelDesignConditions.Name = "TableLayoutPanelDesignConditions"
        Me.TableLayoutPanelDesignConditions.RowCount = 16
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelDesignConditions.Size = New System.Drawing.Size(612, 485)
        Me.TableLayoutPanelDesignConditions.TabIndex = 0
        '
        'ComboBoxBuildingOrientation
        '
        Me.TableLayoutPanelDesignConditions.SetColumnSpan(Me.ComboBoxBuildingOrientation, 2)
        Me.ComboBoxBuildingOrientation.DisplayMember = "Text"
        Me.ComboBoxBuildingOrientation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxBuildingOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxBuildingOrientation.FormattingEnabled = True
        Me.ComboBoxBuildingOrientation.ItemHeight = 14
        Me.ComboBoxBuildingOrientation.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.ComboBoxBuildingOrientation.Location = New System.Drawing.Point(208, 462)
        Me.ComboBoxBuildingOrientation.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.ComboBoxBuildingOrientation.Name = "ComboBoxBuildingOrientation"
        Me.ComboBoxBuildingOrientation.Size = New System.Drawing.Size(282, 20)
        Me.ComboBoxBuildingOrientation.TabIndex = 16
        '
        'ComboItem1
        '
        Me.ComboItem1.Text = "User specified by North Indicator"
        '
        'ComboItem2
        '
        Me.ComboItem2.Text = "Auto-Rotate for maximum cooling load"
        '
        'LabelBuildingOrientation
        '
        Me.LabelBuildingOrientation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelBuildingOrientation.AutoSize = True
        '
        '
        '
        Me.LabelBuildingOrientation.BackgroundStyle.Class = ""
        Me.LabelBuildingOrientation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelBuildingOrientation.Location = New System.Drawing.Point(93, 465)
        Me.LabelBuildingOrientation.Margin = New System.Windows.Forms.Padding(3, 4, 10, 3)
        Me.LabelBuildingOrientation.Name = "LabelBuildingOrientation"
        Me.LabelBuildingOrientation.Size = New System.Drawing.Size(102, 15)
        Me.LabelBuildingOrientation.TabIndex = 191
        Me.LabelBuildingOrientation.Text = "Building Orientation:"
        '
        'ComboBoxWaterTable
        '
        Me.TableLayoutPanelDesignConditions.SetColumnSpan(Me.ComboBoxWaterTable, 2)
        Me.ComboBoxWaterTable.DisplayMember = "Text"
        Me.ComboBoxWaterTable.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxWaterTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWaterTable.FormattingEnabled = True
        Me.ComboBoxWaterTable.ItemHeight = 14
        Me.ComboBoxWaterTable.Location = New System.Drawing.Point(208, 143)
        Me.ComboBoxWaterTable.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.ComboBoxWaterTable.Name = "ComboBoxWaterTable"
        Me.ComboBoxWaterTable.Size = New System.Drawing.Size(282, 20)
        Me.ComboBoxWaterTable.TabIndex = 5
        '
        'LabelWaterTable
        '
        Me.LabelWaterTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelWaterTable.AutoSize = True
        '
        '
        '
        Me.LabelWaterTable.BackgroundStyle.Class = ""
        Me.LabelWaterTable.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelWaterTable.Location = New System.Drawing.Point(130, 145)
        Me.LabelWaterTable.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelWaterTable.Name = "LabelWaterTable"
        Me.LabelWaterTable.Size = New System.Drawing.Size(65, 15)
        Me.LabelWaterTable.TabIndex = 186
        Me.LabelWaterTable.Text = "Water Table:"
        Me.LabelWaterTable.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelBuildingOccupantsHeader
        '
        Me.LabelBuildingOccupantsHeader.AutoSize = True
        '
        '
        '
        Me.LabelBuildingOccupantsHeader.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.LabelBuildingOccupantsHeader.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.LabelBuildingOccupantsHeader.BackgroundStyle.Class = ""
        Me.LabelBuildingOccupantsHeader.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelDesignConditions.SetColumnSpan(Me.LabelBuildingOccupantsHeader, 3)
        Me.LabelBuildingOccupantsHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelBuildingOccupantsHeader.Location = New System.Drawing.Point(3, 381)
        Me.LabelBuildingOccupantsHeader.Margin = New System.Windows.Forms.Padding(3, 15, 3, 10)
        Me.LabelBuildingOccupantsHeader.Name = "LabelBuildingOccupantsHeader"
        Me.LabelBuildingOccupantsHeader.Size = New System.Drawing.Size(109, 21)
        Me.LabelBuildingOccupantsHeader.TabIndex = 125
        Me.LabelBuildingOccupantsHeader.Text = "Other Settings"
        '
        'LabelBuildingOccupants
        '
        Me.LabelBuildingOccupants.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelBuildingOccupants.AutoSize = True
        '
        '
        '
        Me.LabelBuildingOccupants.BackgroundStyle.Class = ""
        Me.LabelBuildingOccupants.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelBuildingOccupants.Location = New System.Drawing.Point(95, 416)
        Me.LabelBuildingOccupants.Margin = New System.Windows.Forms.Padding(3, 4, 10, 3)
        Me.LabelBuildingOccupants.Name = "LabelBuildingOccupants"
        Me.LabelBuildingOccupants.Size = New System.Drawing.Size(100, 15)
        Me.LabelBuildingOccupants.TabIndex = 183
        Me.LabelBuildingOccupants.Text = "Building Occupants:"
        '
        'LabelOutdoorDesignConditionsHeader
        '
        Me.LabelOutdoorDesignConditionsHeader.AutoSize = True
        '
        '
        '
        Me.LabelOutdoorDesignConditionsHeader.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.LabelOutdoorDesignConditionsHeader.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.LabelOutdoorDesignConditionsHeader.BackgroundStyle.Class = ""
        Me.LabelOutdoorDesignConditionsHeader.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelDesignConditions.SetColumnSpan(Me.LabelOutdoorDesignConditionsHeader, 3)
        Me.LabelOutdoorDesignConditionsHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOutdoorDesignConditionsHeader.Location = New System.Drawing.Point(3, 3)
        Me.LabelOutdoorDesignConditionsHeader.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.LabelOutdoorDesignConditionsHeader.Name = "LabelOutdoorDesignConditionsHeader"
        Me.LabelOutdoorDesignConditionsHeader.Size = New System.Drawing.Size(202, 21)
        Me.LabelOutdoorDesignConditionsHeader.TabIndex = 124
        Me.LabelOutdoorDesignConditionsHeader.Text = "Outdoor Design Conditions"
        '
        'TextBoxDesignLocation
        '
        Me.TextBoxDesignLocation.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.TextBoxDesignLocation.Border.Class = "TextBoxBorder"
        Me.TextBoxDesignLocation.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxDesignLocation.ButtonCustom.Visible = True
        Me.TableLayoutPanelDesignConditions.SetColumnSpan(Me.TextBoxDesignLocation, 2)
        Me.TextBoxDesignLocation.Location = New System.Drawing.Point(208, 35)
        Me.TextBoxDesignLocation.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.TextBoxDesignLocation.Name = "TextBoxDesignLocation"
        Me.TextBoxDesignLocation.ReadOnly = True
        Me.TextBoxDesignLocation.Size = New System.Drawing.Size(282, 20)
        Me.TextBoxDesignLocation.TabIndex = 1
        Me.TextBoxDesignLocation.WatermarkText = "Select Design Climate Data"
        '
        'LabelDesignLocation
        '
        Me.LabelDesignLocation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDesignLocation.AutoSize = True
        '
        '
        '
        Me.LabelDesignLocation.BackgroundStyle.Class = ""
        Me.LabelDesignLocation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDesignLocation.Location = New System.Drawing.Point(111, 37)
        Me.LabelDesignLocation.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelDesignLocation.Name = "LabelDesignLocation"
        Me.LabelDesignLocation.Size = New System.Drawing.Size(84, 15)
        Me.LabelDesignLocation.TabIndex = 123
        Me.LabelDesignLocation.Text = "Design Location:"
        Me.LabelDesignLocation.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TableLayoutPanelMeanSoilTemp
        '
        Me.TableLayoutPanelMeanSoilTemp.AutoSize = True
        Me.TableLayoutPanelMeanSoilTemp.ColumnCount = 3
        Me.TableLayoutPanelDesignConditions.SetColumnSpan(Me.TableLayoutPanelMeanSoilTemp, 2)
        Me.TableLayoutPanelMeanSoilTemp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelMeanSoilTemp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelMeanSoilTemp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelMeanSoilTemp.Controls.Add(Me.LabelPermafrostNote, 1, 0)
        Me.TableLayoutPanelMeanSoilTemp.Controls.Add(Me.LabelSoilTempNote, 2, 0)
        Me.TableLayoutPanelMeanSoilTemp.Controls.Add(Me.TextBoxMeanSoilTemp, 0, 0)
        Me.TableLayoutPanelMeanSoilTemp.Location = New System.Drawing.Point(205, 58)
        Me.TableLayoutPanelMeanSoilTemp.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelMeanSoilTemp.Name = "TableLayoutPanelMeanSoilTemp"
        Me.TableLayoutPanelMeanSoilTemp.RowCount = 1
        Me.TableLayoutPanelMeanSoilTemp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMeanSoilTemp.Size = New System.Drawing.Size(407, 24)
        Me.TableLayoutPanelMeanSoilTemp.TabIndex = 2
        '
        'LabelPermafrostNote
        '
        Me.LabelPermafrostNote.AutoSize = True
        '
        '
        '
        Me.LabelPermafrostNote.BackgroundStyle.Class = ""
        Me.LabelPermafrostNote.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelPermafrostNote.Location = New System.Drawing.Point(94, 3)
        Me.LabelPermafrostNote.Name = "LabelPermafrostNote"
        Me.LabelPermafrostNote.Size = New System.Drawing.Size(61, 15)
        Me.LabelPermafrostNote.TabIndex = 132
        Me.LabelPermafrostNote.Text = "Permafrost*"
        '
        'LabelSoilTempNote
        '
        Me.LabelSoilTempNote.AutoSize = True
        '
        '
        '
        Me.LabelSoilTempNote.BackgroundStyle.Class = ""
        Me.LabelSoilTempNote.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSoilTempNote.Location = New System.Drawing.Point(161, 3)
        Me.LabelSoilTempNote.Name = "LabelSoilTempNote"
        Me.LabelSoilTempNote.Size = New System.Drawing.Size(243, 15)
        Me.LabelSoilTempNote.TabIndex = 133
        Me.LabelSoilTempNote.Text = "Enter local soil temperature data where available."
        '
        'TextBoxMeanSoilTemp
        '
        Me.TextBoxMeanSoilTemp.AdditionalText = Nothing
        Me.TextBoxMeanSoilTemp.AllowEmpty = False
        Me.TextBoxMeanSoilTemp.AutoSize = True
        Me.TextBoxMeanSoilTemp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TextBoxMeanSoilTemp.Location = New System.Drawing.Point(3, 1)
        Me.TextBoxMeanSoilTemp.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.TextBoxMeanSoilTemp.Name = "TextBoxMeanSoilTemp"
        Me.TextBoxMeanSoilTemp.ShowButton = False
        Me.TextBoxMeanSoilTemp.ShowUnits = True
        Me.TextBoxMeanSoilTemp.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxMeanSoilTemp.TabIndex = 2
        Me.TextBoxMeanSoilTemp.Template = Nothing
        Me.TextBoxMeanSoilTemp.TextBoxWidth = 85
        Me.TextBoxMeanSoilTemp.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.TextBoxMeanSoilTemp.WatermarkEnabled = True
        Me.TextBoxMeanSoilTemp.WatermarkFont = Nothing
        Me.TextBoxMeanSoilTemp.WaterMarkText = ""
        '
        'LabelDesignTempDiffHeating
        '
        Me.LabelDesignTempDiffHeating.AutoSize = True
        Me.LabelDesignTempDiffHeating.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LabelDesignTempDiffHeating.Location = New System.Drawing.Point(211, 306)
        Me.LabelDesignTempDiffHeating.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.LabelDesignTempDiffHeating.Name = "LabelDesignTempDiffHeating"
        Me.LabelDesignTempDiffHeating.Size = New System.Drawing.Size(103, 15)
        Me.LabelDesignTempDiffHeating.TabIndex = 179
        Me.LabelDesignTempDiffHeating.TabStop = False
        '
        'LabelSoilConductivity
        '
        Me.LabelSoilConductivity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSoilConductivity.AutoSize = True
        '
        '
        '
        Me.LabelSoilConductivity.BackgroundStyle.Class = ""
        Me.LabelSoilConductivity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSoilConductivity.Location = New System.Drawing.Point(108, 85)
        Me.LabelSoilConductivity.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelSoilConductivity.Name = "LabelSoilConductivity"
        Me.LabelSoilConductivity.Size = New System.Drawing.Size(87, 15)
        Me.LabelSoilConductivity.TabIndex = 127
        Me.LabelSoilConductivity.Text = "Soil Conductivity:"
        Me.LabelSoilConductivity.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelMeanSoilTemp
        '
        Me.LabelMeanSoilTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMeanSoilTemp.AutoSize = True
        '
        '
        '
        Me.LabelMeanSoilTemp.BackgroundStyle.Class = ""
        Me.LabelMeanSoilTemp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMeanSoilTemp.Location = New System.Drawing.Point(75, 61)
        Me.LabelMeanSoilTemp.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelMeanSoilTemp.Name = "LabelMeanSoilTemp"
        Me.LabelMeanSoilTemp.Size = New System.Drawing.Size(120, 15)
        Me.LabelMeanSoilTemp.TabIndex = 125
        Me.LabelMeanSoilTemp.Text = "Mean Soil Temperature:"
        Me.LabelMeanSoilTemp.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TableLayoutPanelSoilConductivity
        '
        Me.TableLayoutPanelSoilConductivity.AutoSize = True
        Me.TableLayoutPanelSoilConductivity.ColumnCount = 1
        Me.TableLayoutPanelDesignConditions.SetColumnSpan(Me.TableLayoutPanelSoilConductivity, 2)
        Me.TableLayoutPanelSoilConductivity.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelSoilConductivity.Controls.Add(Me.ComboBoxSoilConductivity, 0, 0)
        Me.TableLayoutPanelSoilConductivity.Controls.Add(Me.LabelSoilPermafrostWarning, 0, 1)
        Me.TableLayoutPanelSoilConductivity.Location = New System.Drawing.Point(205, 82)
        Me.TableLayoutPanelSoilConductivity.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelSoilConductivity.Name = "TableLayoutPanelSoilConductivity"
        Me.TableLayoutPanelSoilConductivity.RowCount = 2
        Me.TableLayoutPanelSoilConductivity.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSoilConductivity.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelSoilConductivity.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelSoilConductivity.Size = New System.Drawing.Size(311, 60)
        Me.TableLayoutPanelSoilConductivity.TabIndex = 3
        '
        'ComboBoxSoilConductivity
        '
        Me.ComboBoxSoilConductivity.DisplayMember = "Text"
        Me.ComboBoxSoilConductivity.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxSoilConductivity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSoilConductivity.FormattingEnabled = True
        Me.ComboBoxSoilConductivity.ItemHeight = 14
        Me.ComboBoxSoilConductivity.Location = New System.Drawing.Point(3, 1)
        Me.ComboBoxSoilConductivity.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.ComboBoxSoilConductivity.Name = "ComboBoxSoilConductivity"
        Me.ComboBoxSoilConductivity.Size = New System.Drawing.Size(282, 20)
        Me.ComboBoxSoilConductivity.TabIndex = 4
        '
        'LabelSoilPermafrostWarning
        '
        Me.LabelSoilPermafrostWarning.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.LabelSoilPermafrostWarning.BackgroundStyle.Class = ""
        Me.LabelSoilPermafrostWarning.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSoilPermafrostWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSoilPermafrostWarning.ForeColor = System.Drawing.Color.Red
        Me.LabelSoilPermafrostWarning.Location = New System.Drawing.Point(3, 27)
        Me.LabelSoilPermafrostWarning.Name = "LabelSoilPermafrostWarning"
        Me.LabelSoilPermafrostWarning.Size = New System.Drawing.Size(305, 30)
        Me.LabelSoilPermafrostWarning.TabIndex = 131
        Me.LabelSoilPermafrostWarning.Text = "*For permafrost applications special design considerations are required for baseme" &
    "nt or on grade construction."
        Me.LabelSoilPermafrostWarning.Visible = False
        Me.LabelSoilPermafrostWarning.WordWrap = True
        '
        'TableLayoutPanelIndoorHumidityHeating
        '
        Me.TableLayoutPanelIndoorHumidityHeating.AutoSize = True
        Me.TableLayoutPanelIndoorHumidityHeating.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelIndoorHumidityHeating.ColumnCount = 2
        Me.TableLayoutPanelIndoorHumidityHeating.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelIndoorHumidityHeating.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelIndoorHumidityHeating.Controls.Add(Me.LabelHeatingHumidityPercentage, 1, 0)
        Me.TableLayoutPanelIndoorHumidityHeating.Controls.Add(Me.TextBoxIndoorHumidityHeating, 0, 0)
        Me.TableLayoutPanelIndoorHumidityHeating.Location = New System.Drawing.Point(205, 279)
        Me.TableLayoutPanelIndoorHumidityHeating.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelIndoorHumidityHeating.Name = "TableLayoutPanelIndoorHumidityHeating"
        Me.TableLayoutPanelIndoorHumidityHeating.RowCount = 1
        Me.TableLayoutPanelIndoorHumidityHeating.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelIndoorHumidityHeating.Size = New System.Drawing.Size(109, 24)
        Me.TableLayoutPanelIndoorHumidityHeating.TabIndex = 10
        '
        'LabelHeatingHumidityPercentage
        '
        Me.LabelHeatingHumidityPercentage.AutoSize = True
        '
        '
        '
        Me.LabelHeatingHumidityPercentage.BackgroundStyle.Class = ""
        Me.LabelHeatingHumidityPercentage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelHeatingHumidityPercentage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHeatingHumidityPercentage.Location = New System.Drawing.Point(94, 3)
        Me.LabelHeatingHumidityPercentage.Name = "LabelHeatingHumidityPercentage"
        Me.LabelHeatingHumidityPercentage.Size = New System.Drawing.Size(12, 15)
        Me.LabelHeatingHumidityPercentage.TabIndex = 179
        Me.LabelHeatingHumidityPercentage.Text = "%"
        '
        'TextBoxIndoorHumidityHeating
        '
        '
        '
        '
        Me.TextBoxIndoorHumidityHeating.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.TextBoxIndoorHumidityHeating.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxIndoorHumidityHeating.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Left
        Me.TextBoxIndoorHumidityHeating.Location = New System.Drawing.Point(3, 1)
        Me.TextBoxIndoorHumidityHeating.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.TextBoxIndoorHumidityHeating.MaxValue = 80
        Me.TextBoxIndoorHumidityHeating.MinValue = 20
        Me.TextBoxIndoorHumidityHeating.Name = "TextBoxIndoorHumidityHeating"
        Me.TextBoxIndoorHumidityHeating.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxIndoorHumidityHeating.TabIndex = 11
        Me.TextBoxIndoorHumidityHeating.Value = 20
        '
        'TextBoxRoomTempBasementCooling
        '
        Me.TextBoxRoomTempBasementCooling.AdditionalText = Nothing
        Me.TextBoxRoomTempBasementCooling.AllowEmpty = False
        Me.TextBoxRoomTempBasementCooling.AutoSize = True
        Me.TextBoxRoomTempBasementCooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TextBoxRoomTempBasementCooling.Location = New System.Drawing.Point(343, 256)
        Me.TextBoxRoomTempBasementCooling.Margin = New System.Windows.Forms.Padding(3, 1, 15, 3)
        Me.TextBoxRoomTempBasementCooling.Name = "TextBoxRoomTempBasementCooling"
        Me.TextBoxRoomTempBasementCooling.ShowButton = False
        Me.TextBoxRoomTempBasementCooling.ShowUnits = True
        Me.TextBoxRoomTempBasementCooling.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxRoomTempBasementCooling.TabIndex = 9
        Me.TextBoxRoomTempBasementCooling.Template = Nothing
        Me.TextBoxRoomTempBasementCooling.TextBoxWidth = 85
        Me.TextBoxRoomTempBasementCooling.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.TextBoxRoomTempBasementCooling.WatermarkEnabled = True
        Me.TextBoxRoomTempBasementCooling.WatermarkFont = Nothing
        Me.TextBoxRoomTempBasementCooling.WaterMarkText = ""
        '
        'TextBoxRoomTempAboveGradeCooling
        '
        Me.TextBoxRoomTempAboveGradeCooling.AdditionalText = Nothing
        Me.TextBoxRoomTempAboveGradeCooling.AllowEmpty = False
        Me.TextBoxRoomTempAboveGradeCooling.AutoSize = True
        Me.TextBoxRoomTempAboveGradeCooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TextBoxRoomTempAboveGradeCooling.Location = New System.Drawing.Point(343, 232)
        Me.TextBoxRoomTempAboveGradeCooling.Margin = New System.Windows.Forms.Padding(3, 1, 15, 3)
        Me.TextBoxRoomTempAboveGradeCooling.Name = "TextBoxRoomTempAboveGradeCooling"
        Me.TextBoxRoomTempAboveGradeCooling.ShowButton = False
        Me.TextBoxRoomTempAboveGradeCooling.ShowUnits = True
        Me.TextBoxRoomTempAboveGradeCooling.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxRoomTempAboveGradeCooling.TabIndex = 7
        Me.TextBoxRoomTempAboveGradeCooling.Template = Nothing
        Me.TextBoxRoomTempAboveGradeCooling.TextBoxWidth = 85
        Me.TextBoxRoomTempAboveGradeCooling.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.TextBoxRoomTempAboveGradeCooling.WatermarkEnabled = True
        Me.TextBoxRoomTempAboveGradeCooling.WatermarkFont = Nothing
        Me.TextBoxRoomTempAboveGradeCooling.WaterMarkText = ""
        '
        'LabelCoolingHeader
        '
        Me.LabelCoolingHeader.AutoSize = True
        '
        '
        '
        Me.LabelCoolingHeader.BackgroundStyle.Class = ""
        Me.LabelCoolingHeader.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelCoolingHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCoolingHeader.Location = New System.Drawing.Point(368, 215)
        Me.LabelCoolingHeader.Margin = New System.Windows.Forms.Padding(28, 3, 3, 3)
        Me.LabelCoolingHeader.Name = "LabelCoolingHeader"
        Me.LabelCoolingHeader.Size = New System.Drawing.Size(33, 13)
        Me.LabelCoolingHeader.TabIndex = 175
        Me.LabelCoolingHeader.Text = "Cooling"
        Me.LabelCoolingHeader.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelRoomTempAboveGrade
        '
        Me.LabelRoomTempAboveGrade.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelRoomTempAboveGrade.AutoSize = True
        '
        '
        '
        Me.LabelRoomTempAboveGrade.BackgroundStyle.Class = ""
        Me.LabelRoomTempAboveGrade.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelRoomTempAboveGrade.Location = New System.Drawing.Point(20, 234)
        Me.LabelRoomTempAboveGrade.Margin = New System.Windows.Forms.Padding(20, 3, 10, 3)
        Me.LabelRoomTempAboveGrade.Name = "LabelRoomTempAboveGrade"
        Me.LabelRoomTempAboveGrade.Size = New System.Drawing.Size(175, 15)
        Me.LabelRoomTempAboveGrade.TabIndex = 121
        Me.LabelRoomTempAboveGrade.Text = "Room Temperature - Above Grade:"
        Me.LabelRoomTempAboveGrade.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TextBoxRoomTempAboveGradeHeating
        '
        Me.TextBoxRoomTempAboveGradeHeating.AdditionalText = Nothing
        Me.TextBoxRoomTempAboveGradeHeating.AllowEmpty = False
        Me.TextBoxRoomTempAboveGradeHeating.AutoSize = True
        Me.TextBoxRoomTempAboveGradeHeating.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TextBoxRoomTempAboveGradeHeating.Location = New System.Drawing.Point(208, 232)
        Me.TextBoxRoomTempAboveGradeHeating.Margin = New System.Windows.Forms.Padding(3, 1, 15, 3)
        Me.TextBoxRoomTempAboveGradeHeating.Name = "TextBoxRoomTempAboveGradeHeating"
        Me.TextBoxRoomTempAboveGradeHeating.ShowButton = False
        Me.TextBoxRoomTempAboveGradeHeating.ShowUnits = True
        Me.TextBoxRoomTempAboveGradeHeating.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxRoomTempAboveGradeHeating.TabIndex = 6
        Me.TextBoxRoomTempAboveGradeHeating.Template = Nothing
        Me.TextBoxRoomTempAboveGradeHeating.TextBoxWidth = 85
        Me.TextBoxRoomTempAboveGradeHeating.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.TextBoxRoomTempAboveGradeHeating.WatermarkEnabled = True
        Me.TextBoxRoomTempAboveGradeHeating.WatermarkFont = Nothing
        Me.TextBoxRoomTempAboveGradeHeating.WaterMarkText = ""
        '
        'LabelRoomTempBasement
        '
        Me.LabelRoomTempBasement.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelRoomTempBasement.AutoSize = True
        '
        '
        '
        Me.LabelRoomTempBasement.BackgroundStyle.Class = ""
        Me.LabelRoomTempBasement.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelRoomTempBasement.Location = New System.Drawing.Point(35, 258)
        Me.LabelRoomTempBasement.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelRoomTempBasement.Name = "LabelRoomTempBasement"
        Me.LabelRoomTempBasement.Size = New System.Drawing.Size(160, 15)
        Me.LabelRoomTempBasement.TabIndex = 123
        Me.LabelRoomTempBasement.Text = "Room Temperature - Basement:"
        Me.LabelRoomTempBasement.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelIndoorHumidity
        '
        Me.LabelIndoorHumidity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelIndoorHumidity.AutoSize = True
        '
        '
        '
        Me.LabelIndoorHumidity.BackgroundStyle.Class = ""
        Me.LabelIndoorHumidity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelIndoorHumidity.Location = New System.Drawing.Point(112, 282)
        Me.LabelIndoorHumidity.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelIndoorHumidity.Name = "LabelIndoorHumidity"
        Me.LabelIndoorHumidity.Size = New System.Drawing.Size(83, 15)
        Me.LabelIndoorHumidity.TabIndex = 122
        Me.LabelIndoorHumidity.Text = "Indoor Humidity:"
        Me.LabelIndoorHumidity.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TextBoxRoomTempBasementHeating
        '
        Me.TextBoxRoomTempBasementHeating.AdditionalText = Nothing
        Me.TextBoxRoomTempBasementHeating.AllowEmpty = False
        Me.TextBoxRoomTempBasementHeating.AutoSize = True
        Me.TextBoxRoomTempBasementHeating.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TextBoxRoomTempBasementHeating.Location = New System.Drawing.Point(208, 256)
        Me.TextBoxRoomTempBasementHeating.Margin = New System.Windows.Forms.Padding(3, 1, 15, 3)
        Me.TextBoxRoomTempBasementHeating.Name = "TextBoxRoomTempBasementHeating"
        Me.TextBoxRoomTempBasementHeating.ShowButton = False
        Me.TextBoxRoomTempBasementHeating.ShowUnits = True
        Me.TextBoxRoomTempBasementHeating.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxRoomTempBasementHeating.TabIndex = 8
        Me.TextBoxRoomTempBasementHeating.Template = Nothing
        Me.TextBoxRoomTempBasementHeating.TextBoxWidth = 85
        Me.TextBoxRoomTempBasementHeating.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.TextBoxRoomTempBasementHeating.WatermarkEnabled = True
        Me.TextBoxRoomTempBasementHeating.WatermarkFont = Nothing
        Me.TextBoxRoomTempBasementHeating.WaterMarkText = ""
        '
        'TableLayoutPanelIndoorHumidityCooling
        '
        Me.TableLayoutPanelIndoorHumidityCooling.AutoSize = True
        Me.TableLayoutPanelIndoorHumidityCooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelIndoorHumidityCooling.ColumnCount = 2
        Me.TableLayoutPanelIndoorHumidityCooling.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelIndoorHumidityCooling.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelIndoorHumidityCooling.Controls.Add(Me.LabelCoolingHumidityPercentage, 1, 0)
        Me.TableLayoutPanelIndoorHumidityCooling.Controls.Add(Me.TextBoxIndoorHumidityCooling, 0, 0)
        Me.TableLayoutPanelIndoorHumidityCooling.Location = New System.Drawing.Point(340, 279)
        Me.TableLayoutPanelIndoorHumidityCooling.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelIndoorHumidityCooling.Name = "TableLayoutPanelIndoorHumidityCooling"
        Me.TableLayoutPanelIndoorHumidityCooling.RowCount = 1
        Me.TableLayoutPanelIndoorHumidityCooling.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelIndoorHumidityCooling.Size = New System.Drawing.Size(109, 24)
        Me.TableLayoutPanelIndoorHumidityCooling.TabIndex = 12
        '
        'LabelCoolingHumidityPercentage
        '
        Me.LabelCoolingHumidityPercentage.AutoSize = True
        '
        '
        '
        Me.LabelCoolingHumidityPercentage.BackgroundStyle.Class = ""
        Me.LabelCoolingHumidityPercentage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelCoolingHumidityPercentage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCoolingHumidityPercentage.Location = New System.Drawing.Point(94, 3)
        Me.LabelCoolingHumidityPercentage.Name = "LabelCoolingHumidityPercentage"
        Me.LabelCoolingHumidityPercentage.Size = New System.Drawing.Size(12, 15)
        Me.LabelCoolingHumidityPercentage.TabIndex = 179
        Me.LabelCoolingHumidityPercentage.Text = "%"
        '
        'TextBoxIndoorHumidityCooling
        '
        '
        '
        '
        Me.TextBoxIndoorHumidityCooling.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.TextBoxIndoorHumidityCooling.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxIndoorHumidityCooling.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Left
        Me.TextBoxIndoorHumidityCooling.Location = New System.Drawing.Point(3, 1)
        Me.TextBoxIndoorHumidityCooling.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.TextBoxIndoorHumidityCooling.MaxValue = 80
        Me.TextBoxIndoorHumidityCooling.MinValue = 30
        Me.TextBoxIndoorHumidityCooling.Name = "TextBoxIndoorHumidityCooling"
        Me.TextBoxIndoorHumidityCooling.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxIndoorHumidityCooling.TabIndex = 13
        Me.TextBoxIndoorHumidityCooling.Value = 30
        '
        'LabelHeatingHeader
        '
        Me.LabelHeatingHeader.AutoSize = True
        '
        '
        '
        Me.LabelHeatingHeader.BackgroundStyle.Class = ""
        Me.LabelHeatingHeader.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelHeatingHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHeatingHeader.Location = New System.Drawing.Point(233, 215)
        Me.LabelHeatingHeader.Margin = New System.Windows.Forms.Padding(28, 3, 3, 3)
        Me.LabelHeatingHeader.Name = "LabelHeatingHeader"
        Me.LabelHeatingHeader.Size = New System.Drawing.Size(34, 13)
        Me.LabelHeatingHeader.TabIndex = 177
        Me.LabelHeatingHeader.Text = "Heating"
        Me.LabelHeatingHeader.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelDesignTempDiff
        '
        Me.LabelDesignTempDiff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDesignTempDiff.AutoSize = True
        '
        '
        '
        Me.LabelDesignTempDiff.BackgroundStyle.Class = ""
        Me.LabelDesignTempDiff.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDesignTempDiff.Location = New System.Drawing.Point(105, 306)
        Me.LabelDesignTempDiff.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelDesignTempDiff.Name = "LabelDesignTempDiff"
        Me.LabelDesignTempDiff.Size = New System.Drawing.Size(90, 15)
        Me.LabelDesignTempDiff.TabIndex = 180
        Me.LabelDesignTempDiff.Text = "Design Temp Diff:"
        '
        'LabelDesignTempDiffCooling
        '
        Me.LabelDesignTempDiffCooling.AutoSize = True
        Me.LabelDesignTempDiffCooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LabelDesignTempDiffCooling.Location = New System.Drawing.Point(346, 306)
        Me.LabelDesignTempDiffCooling.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.LabelDesignTempDiffCooling.Name = "LabelDesignTempDiffCooling"
        Me.LabelDesignTempDiffCooling.Size = New System.Drawing.Size(103, 15)
        Me.LabelDesignTempDiffCooling.TabIndex = 181
        Me.LabelDesignTempDiffCooling.TabStop = False
        '
        'LabelMoistureDiffHeating
        '
        Me.LabelMoistureDiffHeating.AutoSize = True
        '
        '
        '
        Me.LabelMoistureDiffHeating.BackgroundStyle.Class = ""
        Me.LabelMoistureDiffHeating.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMoistureDiffHeating.Location = New System.Drawing.Point(211, 327)
        Me.LabelMoistureDiffHeating.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.LabelMoistureDiffHeating.Name = "LabelMoistureDiffHeating"
        Me.LabelMoistureDiffHeating.Size = New System.Drawing.Size(126, 15)
        Me.LabelMoistureDiffHeating.TabIndex = 183
        Me.LabelMoistureDiffHeating.Text = "LabelMoistureDiffHeating"
        '
        'LabelMoistureDiffCooling
        '
        Me.LabelMoistureDiffCooling.AutoSize = True
        '
        '
        '
        Me.LabelMoistureDiffCooling.BackgroundStyle.Class = ""
        Me.LabelMoistureDiffCooling.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMoistureDiffCooling.Location = New System.Drawing.Point(346, 327)
        Me.LabelMoistureDiffCooling.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.LabelMoistureDiffCooling.Name = "LabelMoistureDiffCooling"
        Me.LabelMoistureDiffCooling.Size = New System.Drawing.Size(126, 15)
        Me.LabelMoistureDiffCooling.TabIndex = 184
        Me.LabelMoistureDiffCooling.Text = "LabelMoistureDiffCooling"
        '
        'LabelMoistureDiff
        '
        Me.LabelMoistureDiff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMoistureDiff.AutoSize = True
        '
        '
        '
        Me.LabelMoistureDiff.BackgroundStyle.Class = ""
        Me.LabelMoistureDiff.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelMoistureDiff.Location = New System.Drawing.Point(128, 327)
        Me.LabelMoistureDiff.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelMoistureDiff.Name = "LabelMoistureDiff"
        Me.LabelMoistureDiff.Size = New System.Drawing.Size(67, 15)
        Me.LabelMoistureDiff.TabIndex = 182
        Me.LabelMoistureDiff.Text = "Moisture Diff:"
        '
        'LabelIndoorDesignConditionsHeader
        '
        Me.LabelIndoorDesignConditionsHeader.AutoSize = True
        '
        '
        '
        Me.LabelIndoorDesignConditionsHeader.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.LabelIndoorDesignConditionsHeader.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.LabelIndoorDesignConditionsHeader.BackgroundStyle.Class = ""
        Me.LabelIndoorDesignConditionsHeader.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanelDesignConditions.SetColumnSpan(Me.LabelIndoorDesignConditionsHeader, 3)
        Me.LabelIndoorDesignConditionsHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelIndoorDesignConditionsHeader.Location = New System.Drawing.Point(3, 181)
        Me.LabelIndoorDesignConditionsHeader.Margin = New System.Windows.Forms.Padding(3, 15, 3, 10)
        Me.LabelIndoorDesignConditionsHeader.Name = "LabelIndoorDesignConditionsHeader"
        Me.LabelIndoorDesignConditionsHeader.Size = New System.Drawing.Size(189, 21)
        Me.LabelIndoorDesignConditionsHeader.TabIndex = 124
        Me.LabelIndoorDesignConditionsHeader.Text = "Indoor Design Conditions"
        '
        'TableLayoutPanelBuildingOccupants
        '
        Me.TableLayoutPanelBuildingOccupants.AutoSize = True
        Me.TableLayoutPanelBuildingOccupants.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelBuildingOccupants.ColumnCount = 2
        Me.TableLayoutPanelDesignConditions.SetColumnSpan(Me.TableLayoutPanelBuildingOccupants, 2)
        Me.TableLayoutPanelBuildingOccupants.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelBuildingOccupants.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelBuildingOccupants.Controls.Add(Me.LabelNumberOccupantsNote, 1, 1)
        Me.TableLayoutPanelBuildingOccupants.Controls.Add(Me.LabelNumberOccupants, 0, 1)
        Me.TableLayoutPanelBuildingOccupants.Controls.Add(Me.IntegerInputBuildingOccupants, 0, 0)
        Me.TableLayoutPanelBuildingOccupants.Controls.Add(Me.PictureBoxBuildingOccupants, 1, 0)
        Me.TableLayoutPanelBuildingOccupants.Location = New System.Drawing.Point(205, 412)
        Me.TableLayoutPanelBuildingOccupants.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelBuildingOccupants.Name = "TableLayoutPanelBuildingOccupants"
        Me.TableLayoutPanelBuildingOccupants.RowCount = 2
        Me.TableLayoutPanelBuildingOccupants.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelBuildingOccupants.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelBuildingOccupants.Size = New System.Drawing.Size(343, 49)
        Me.TableLayoutPanelBuildingOccupants.TabIndex = 14
        '
        'IntegerInputBuildingOccupants
        '
        '
        '
        '
        Me.IntegerInputBuildingOccupants.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.IntegerInputBuildingOccupants.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.IntegerInputBuildingOccupants.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.IntegerInputBuildingOccupants.Location = New System.Drawing.Point(3, 3)
        Me.IntegerInputBuildingOccupants.MaxValue = 200
        Me.IntegerInputBuildingOccupants.MinValue = 0
        Me.IntegerInputBuildingOccupants.Name = "IntegerInputBuildingOccupants"
        Me.IntegerInputBuildingOccupants.ShowUpDown = True
        Me.IntegerInputBuildingOccupants.Size = New System.Drawing.Size(85, 20)
        Me.IntegerInputBuildingOccupants.TabIndex = 15
        Me.IntegerInputBuildingOccupants.Value = 3
        '
        'PictureBoxBuildingOccupants
        '
        Me.PictureBoxBuildingOccupants.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxBuildingOccupants.Image = My.Resources.Resources.information
        Me.PictureBoxBuildingOccupants.Location = New System.Drawing.Point(152, 3)
        Me.PictureBoxBuildingOccupants.Name = "PictureBoxBuildingOccupants"
        Me.PictureBoxBuildingOccupants.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxBuildingOccupants.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxBuildingOccupants.TabIndex = 189
        Me.PictureBoxBuildingOccupants.TabStop = False
        '
        'MeasureLabelDewPoint
        '
        Me.MeasureLabelDewPoint.AutoSize = True
        Me.MeasureLabelDewPoint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MeasureLabelDewPoint.Location = New System.Drawing.Point(346, 348)
        Me.MeasureLabelDewPoint.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.MeasureLabelDewPoint.Name = "MeasureLabelDewPoint"
        Me.MeasureLabelDewPoint.Size = New System.Drawing.Size(103, 15)
        Me.MeasureLabelDewPoint.TabIndex = 195
        Me.MeasureLabelDewPoint.TabStop = False
        '
        'LabelDewPoint
        '
        Me.LabelDewPoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDewPoint.AutoSize = True
        '
        '
        '
        Me.LabelDewPoint.BackgroundStyle.Class = ""
        Me.LabelDewPoint.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelDewPoint.Location = New System.Drawing.Point(139, 348)
        Me.LabelDewPoint.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.LabelDewPoint.Name = "LabelDewPoint"
        Me.LabelDewPoint.Size = New System.Drawing.Size(56, 15)
        Me.LabelDewPoint.TabIndex = 196
        Me.LabelDewPoint.Text = "Dew Point:"
        Me.LabelDewPoint.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ToolTipCSABuildingLoads
        '
        Me.ToolTipCSABuildingLoads.AutomaticDelay = 50
        Me.ToolTipCSABuildingLoads.AutoPopDelay = 10000
        Me.ToolTipCSABuildingLoads.InitialDelay = 50
        Me.ToolTipCSABuildingLoads.ReshowDelay = 10
        '
        'LabelNumberOccupants
        '
        Me.LabelNumberOccupants.AutoSize = True
        '
        '
        '
        Me.LabelNumberOccupants.BackgroundStyle.Class = ""
        Me.LabelNumberOccupants.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelNumberOccupants.Location = New System.Drawing.Point(3, 29)
        Me.LabelNumberOccupants.Margin = New System.Windows.Forms.Padding(3, 3, 25, 3)
        Me.LabelNumberOccupants.Name = "LabelNumberOccupants"
        Me.LabelNumberOccupants.PaddingTop = 2
        Me.LabelNumberOccupants.Size = New System.Drawing.Size(121, 17)
        Me.LabelNumberOccupants.TabIndex = 190
        Me.LabelNumberOccupants.Text = "LabelNumberOccupants"
        '
        'LabelNumberOccupantsNote
        '
        Me.LabelNumberOccupantsNote.AutoSize = True
        '
        '
        '
        Me.LabelNumberOccupantsNote.BackgroundStyle.Class = ""
        Me.LabelNumberOccupantsNote.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelNumberOccupantsNote.Location = New System.Drawing.Point(152, 29)
        Me.LabelNumberOccupantsNote.Name = "LabelNumberOccupantsNote"
        Me.LabelNumberOccupantsNote.PaddingTop = 2
        Me.LabelNumberOccupantsNote.Size = New System.Drawing.Size(188, 17)
        Me.LabelNumberOccupantsNote.TabIndex = 191
        Me.LabelNumberOccupantsNote.Text = "*Use Internal Loads to edit occupants."
        '
        'DesignConditionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.WizardPageDesignConditions)
        Me.Name = "DesignConditionsControl"
        Me.Size = New System.Drawing.Size(612, 485)
        Me.WizardPageDesignConditions.ResumeLayout(False)
        Me.WizardPageDesignConditions.PerformLayout()
        Me.TableLayoutPanelDesignConditions.ResumeLayout(False)
        Me.TableLayoutPanelDesignConditions.PerformLayout()
        Me.TableLayoutPanelMeanSoilTemp.ResumeLayout(False)
        Me.TableLayoutPanelMeanSoilTemp.PerformLayout()
        Me.TableLayoutPanelSoilConductivity.ResumeLayout(False)
        Me.TableLayoutPanelIndoorHumidityHeating.ResumeLayout(False)
        Me.TableLayoutPanelIndoorHumidityHeating.PerformLayout()
        CType(Me.TextBoxIndoorHumidityHeating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelIndoorHumidityCooling.ResumeLayout(False)
        Me.TableLayoutPanelIndoorHumidityCooling.PerformLayout()
        CType(Me.TextBoxIndoorHumidityCooling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelBuildingOccupants.ResumeLayout(False)
        Me.TableLayoutPanelBuildingOccupants.PerformLayout()
        CType(Me.IntegerInputBuildingOccupants, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxBuildingOccupants, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents WizardPageDesignConditions As DevComponents.DotNetBar.WizardPage
    Friend WithEvents TableLayoutPanelDesignConditions As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents LabelOutdoorDesignConditionsHeader As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxDesignLocation As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelDesignLocation As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelMeanSoilTemp As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents LabelPermafrostNote As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelSoilTempNote As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxMeanSoilTemp As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelSoilConductivity As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelMeanSoilTemp As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelSoilConductivity As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents ComboBoxSoilConductivity As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelSoilPermafrostWarning As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelIndoorHumidityHeating As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents LabelHeatingHumidityPercentage As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxIndoorHumidityHeating As DevComponents.Editors.IntegerInput
    Friend WithEvents TextBoxRoomTempBasementCooling As Belderio.UI.MeasureInputTextBox
    Friend WithEvents TextBoxRoomTempAboveGradeCooling As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelCoolingHeader As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelIndoorDesignConditionsHeader As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelRoomTempAboveGrade As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxRoomTempAboveGradeHeating As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelRoomTempBasement As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelIndoorHumidity As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxRoomTempBasementHeating As Belderio.UI.MeasureInputTextBox
    Friend WithEvents TableLayoutPanelIndoorHumidityCooling As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents LabelCoolingHumidityPercentage As DevComponents.DotNetBar.LabelX
    Friend WithEvents TextBoxIndoorHumidityCooling As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelHeatingHeader As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxWaterTable As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelWaterTable As DevComponents.DotNetBar.LabelX
    Friend WithEvents ToolTipCSABuildingLoads As System.Windows.Forms.ToolTip
    Friend WithEvents LabelBuildingOccupantsHeader As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDesignTempDiffHeating As UI.MeasureLabel
    Friend WithEvents LabelDesignTempDiff As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelDesignTempDiffCooling As UI.MeasureLabel
    Friend WithEvents LabelMoistureDiffHeating As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelMoistureDiffCooling As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelMoistureDiff As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelBuildingOccupants As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanelBuildingOccupants As Belderio.LoopCAD.CustomControls.DoubleBufferedTableLayoutPanel
    Friend WithEvents IntegerInputBuildingOccupants As DevComponents.Editors.IntegerInput
    Friend WithEvents PictureBoxBuildingOccupants As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBoxBuildingOrientation As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelBuildingOrientation As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents MeasureLabelDewPoint As UI.MeasureLabel
    Friend WithEvents LabelDewPoint As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelNumberOccupants As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelNumberOccupantsNote As DevComponents.DotNetBar.LabelX

End Class
End Namespace
