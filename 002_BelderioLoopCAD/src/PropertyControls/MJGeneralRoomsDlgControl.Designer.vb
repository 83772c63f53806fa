Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJGeneralRoomsDlgControl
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
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.NameTextBoxX = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.NameLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GrossAreaMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.GrossAreaLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.InteriorAreaMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.HeatingLabelX = New DevComponents.DotNetBar.LabelX()
        Me.HeatingZonePanel = New System.Windows.Forms.Panel()
        Me.HeatingZoneComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.HeatingZoneLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.HeatingTypeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.HeatingTypeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SecondaryHeatingPanel = New System.Windows.Forms.Panel()
        Me.SecondaryHeatingTypeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.SecondaryHeatingTypeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.HeatingTempPanel = New System.Windows.Forms.Panel()
        Me.HeatingTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.ComboBoxEx3 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.HeatingTempLabelX = New DevComponents.DotNetBar.LabelX()
        Me.UnHeatedTempPanel = New System.Windows.Forms.Panel()
        Me.HeatingCustomizeLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.UnHeatedMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.ComboBoxEx1 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.UnitLoadPanel = New System.Windows.Forms.Panel()
        Me.HeatingUnitLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.HeatingUnitLoadLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.CoolingLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.IsCooledCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CoolingZonePanel = New System.Windows.Forms.Panel()
        Me.CoolingZoneComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.CoolingZoneLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingTempPanel = New System.Windows.Forms.Panel()
        Me.CoolingTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.ComboBoxEx6 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.CoolingTempLabelX = New DevComponents.DotNetBar.LabelX()
        Me.UnCooledDesignTempPanel = New System.Windows.Forms.Panel()
        Me.CoolingCustomizeLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.UnCooledDesignTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.ComboBoxEx2 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.UnCooledDesignTempLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingSensibleLoadPanel = New System.Windows.Forms.Panel()
        Me.SensibleLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.SensibleLabelX = New DevComponents.DotNetBar.LabelX()
        Me.CoolingLatentLoadPanel = New System.Windows.Forms.Panel()
        Me.LatentLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.LatentLoadLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.HeatingZonePanel.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SecondaryHeatingPanel.SuspendLayout()
        Me.HeatingTempPanel.SuspendLayout()
        Me.UnHeatedTempPanel.SuspendLayout()
        Me.UnitLoadPanel.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.CoolingZonePanel.SuspendLayout()
        Me.CoolingTempPanel.SuspendLayout()
        Me.UnCooledDesignTempPanel.SuspendLayout()
        Me.CoolingSensibleLoadPanel.SuspendLayout()
        Me.CoolingLatentLoadPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel4)
        Me.FlowLayoutPanel1.Controls.Add(Me.HeatingZonePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel6)
        Me.FlowLayoutPanel1.Controls.Add(Me.SecondaryHeatingPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.HeatingTempPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.UnHeatedTempPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.UnitLoadPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel10)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel15)
        Me.FlowLayoutPanel1.Controls.Add(Me.CoolingZonePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.CoolingTempPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.UnCooledDesignTempPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.CoolingSensibleLoadPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.CoolingLatentLoadPanel)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(554, 442)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.NameTextBoxX)
        Me.Panel1.Controls.Add(Me.NameLabelX)
        Me.Panel1.Location = New System.Drawing.Point(3, 1)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(548, 24)
        Me.Panel1.TabIndex = 0
        '
        'NameTextBoxX
        '
        Me.NameTextBoxX.Border.Class = "TextBoxBorder"
        Me.NameTextBoxX.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NameTextBoxX.Location = New System.Drawing.Point(147, 2)
        Me.NameTextBoxX.Name = "NameTextBoxX"
        Me.NameTextBoxX.Size = New System.Drawing.Size(334, 20)
        Me.NameTextBoxX.TabIndex = 1
        '
        'NameLabelX
        '
        Me.NameLabelX.AutoSize = True
        '
        '
        '
        Me.NameLabelX.BackgroundStyle.Class = ""
        Me.NameLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NameLabelX.Location = New System.Drawing.Point(108, 5)
        Me.NameLabelX.Name = "NameLabelX"
        Me.NameLabelX.Size = New System.Drawing.Size(35, 15)
        Me.NameLabelX.TabIndex = 0
        Me.NameLabelX.Text = "Name:"
        Me.NameLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GrossAreaMeasureLabel)
        Me.Panel2.Controls.Add(Me.GrossAreaLabelX)
        Me.Panel2.Location = New System.Drawing.Point(3, 27)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(548, 24)
        Me.Panel2.TabIndex = 0
        '
        'GrossAreaMeasureLabel
        '
        Me.GrossAreaMeasureLabel.AutoSize = True
        Me.GrossAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GrossAreaMeasureLabel.Location = New System.Drawing.Point(147, 1)
        Me.GrossAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.GrossAreaMeasureLabel.Name = "GrossAreaMeasureLabel"
        Me.GrossAreaMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.GrossAreaMeasureLabel.TabIndex = 1
        '
        'GrossAreaLabelX
        '
        Me.GrossAreaLabelX.AutoSize = True
        '
        '
        '
        Me.GrossAreaLabelX.BackgroundStyle.Class = ""
        Me.GrossAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GrossAreaLabelX.Location = New System.Drawing.Point(82, 5)
        Me.GrossAreaLabelX.Name = "GrossAreaLabelX"
        Me.GrossAreaLabelX.Size = New System.Drawing.Size(61, 15)
        Me.GrossAreaLabelX.TabIndex = 0
        Me.GrossAreaLabelX.Text = "Gross Area:"
        Me.GrossAreaLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.InteriorAreaMeasureLabel)
        Me.Panel3.Controls.Add(Me.LabelX2)
        Me.Panel3.Location = New System.Drawing.Point(3, 53)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(548, 24)
        Me.Panel3.TabIndex = 0
        '
        'InteriorAreaMeasureLabel
        '
        Me.InteriorAreaMeasureLabel.AutoSize = True
        Me.InteriorAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InteriorAreaMeasureLabel.Location = New System.Drawing.Point(147, 1)
        Me.InteriorAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.InteriorAreaMeasureLabel.Name = "InteriorAreaMeasureLabel"
        Me.InteriorAreaMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.InteriorAreaMeasureLabel.TabIndex = 1
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(77, 5)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(66, 15)
        Me.LabelX2.TabIndex = 0
        Me.LabelX2.Text = "Interior Area:"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.HeatingLabelX)
        Me.Panel4.Location = New System.Drawing.Point(3, 79)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(548, 24)
        Me.Panel4.TabIndex = 0
        '
        'HeatingLabelX
        '
        Me.HeatingLabelX.AutoSize = True
        '
        '
        '
        Me.HeatingLabelX.BackgroundStyle.Class = ""
        Me.HeatingLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeatingLabelX.Location = New System.Drawing.Point(4, 3)
        Me.HeatingLabelX.Name = "HeatingLabelX"
        Me.HeatingLabelX.Size = New System.Drawing.Size(49, 18)
        Me.HeatingLabelX.TabIndex = 0
        Me.HeatingLabelX.Text = "Heating"
        '
        'HeatingZonePanel
        '
        Me.HeatingZonePanel.Controls.Add(Me.HeatingZoneComboBoxEx)
        Me.HeatingZonePanel.Controls.Add(Me.HeatingZoneLabelX)
        Me.HeatingZonePanel.Location = New System.Drawing.Point(3, 105)
        Me.HeatingZonePanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.HeatingZonePanel.Name = "HeatingZonePanel"
        Me.HeatingZonePanel.Size = New System.Drawing.Size(548, 24)
        Me.HeatingZonePanel.TabIndex = 0
        '
        'HeatingZoneComboBoxEx
        '
        Me.HeatingZoneComboBoxEx.DisplayMember = "Text"
        Me.HeatingZoneComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.HeatingZoneComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HeatingZoneComboBoxEx.FormattingEnabled = True
        Me.HeatingZoneComboBoxEx.ItemHeight = 14
        Me.HeatingZoneComboBoxEx.Location = New System.Drawing.Point(147, 2)
        Me.HeatingZoneComboBoxEx.Name = "HeatingZoneComboBoxEx"
        Me.HeatingZoneComboBoxEx.Size = New System.Drawing.Size(299, 20)
        Me.HeatingZoneComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.HeatingZoneComboBoxEx.TabIndex = 1
        '
        'HeatingZoneLabelX
        '
        Me.HeatingZoneLabelX.AutoSize = True
        '
        '
        '
        Me.HeatingZoneLabelX.BackgroundStyle.Class = ""
        Me.HeatingZoneLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingZoneLabelX.Location = New System.Drawing.Point(71, 5)
        Me.HeatingZoneLabelX.Name = "HeatingZoneLabelX"
        Me.HeatingZoneLabelX.Size = New System.Drawing.Size(72, 15)
        Me.HeatingZoneLabelX.TabIndex = 0
        Me.HeatingZoneLabelX.Text = "Heating Zone:"
        Me.HeatingZoneLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.HeatingTypeComboBoxEx)
        Me.Panel6.Controls.Add(Me.HeatingTypeLabelX)
        Me.Panel6.Location = New System.Drawing.Point(3, 131)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(548, 24)
        Me.Panel6.TabIndex = 0
        '
        'HeatingTypeComboBoxEx
        '
        Me.HeatingTypeComboBoxEx.DisplayMember = "Text"
        Me.HeatingTypeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.HeatingTypeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HeatingTypeComboBoxEx.FormattingEnabled = True
        Me.HeatingTypeComboBoxEx.ItemHeight = 14
        Me.HeatingTypeComboBoxEx.Location = New System.Drawing.Point(147, 2)
        Me.HeatingTypeComboBoxEx.Name = "HeatingTypeComboBoxEx"
        Me.HeatingTypeComboBoxEx.Size = New System.Drawing.Size(299, 20)
        Me.HeatingTypeComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.HeatingTypeComboBoxEx.TabIndex = 1
        '
        'HeatingTypeLabelX
        '
        Me.HeatingTypeLabelX.AutoSize = True
        '
        '
        '
        Me.HeatingTypeLabelX.BackgroundStyle.Class = ""
        Me.HeatingTypeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingTypeLabelX.Location = New System.Drawing.Point(72, 5)
        Me.HeatingTypeLabelX.Name = "HeatingTypeLabelX"
        Me.HeatingTypeLabelX.Size = New System.Drawing.Size(71, 15)
        Me.HeatingTypeLabelX.TabIndex = 0
        Me.HeatingTypeLabelX.Text = "Heating Type:"
        Me.HeatingTypeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'SecondaryHeatingPanel
        '
        Me.SecondaryHeatingPanel.Controls.Add(Me.SecondaryHeatingTypeComboBoxEx)
        Me.SecondaryHeatingPanel.Controls.Add(Me.SecondaryHeatingTypeLabelX)
        Me.SecondaryHeatingPanel.Location = New System.Drawing.Point(3, 157)
        Me.SecondaryHeatingPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SecondaryHeatingPanel.Name = "SecondaryHeatingPanel"
        Me.SecondaryHeatingPanel.Size = New System.Drawing.Size(548, 24)
        Me.SecondaryHeatingPanel.TabIndex = 0
        '
        'SecondaryHeatingTypeComboBoxEx
        '
        Me.SecondaryHeatingTypeComboBoxEx.DisplayMember = "Text"
        Me.SecondaryHeatingTypeComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SecondaryHeatingTypeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecondaryHeatingTypeComboBoxEx.FormattingEnabled = True
        Me.SecondaryHeatingTypeComboBoxEx.ItemHeight = 14
        Me.SecondaryHeatingTypeComboBoxEx.Location = New System.Drawing.Point(147, 2)
        Me.SecondaryHeatingTypeComboBoxEx.Name = "SecondaryHeatingTypeComboBoxEx"
        Me.SecondaryHeatingTypeComboBoxEx.Size = New System.Drawing.Size(299, 20)
        Me.SecondaryHeatingTypeComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SecondaryHeatingTypeComboBoxEx.TabIndex = 1
        '
        'SecondaryHeatingTypeLabelX
        '
        Me.SecondaryHeatingTypeLabelX.AutoSize = True
        '
        '
        '
        Me.SecondaryHeatingTypeLabelX.BackgroundStyle.Class = ""
        Me.SecondaryHeatingTypeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SecondaryHeatingTypeLabelX.Location = New System.Drawing.Point(17, 5)
        Me.SecondaryHeatingTypeLabelX.Name = "SecondaryHeatingTypeLabelX"
        Me.SecondaryHeatingTypeLabelX.Size = New System.Drawing.Size(126, 15)
        Me.SecondaryHeatingTypeLabelX.TabIndex = 0
        Me.SecondaryHeatingTypeLabelX.Text = "Secondary Heating Type:"
        Me.SecondaryHeatingTypeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'HeatingTempPanel
        '
        Me.HeatingTempPanel.Controls.Add(Me.HeatingTempMeasureInputTextBox)
        Me.HeatingTempPanel.Controls.Add(Me.ComboBoxEx3)
        Me.HeatingTempPanel.Controls.Add(Me.HeatingTempLabelX)
        Me.HeatingTempPanel.Location = New System.Drawing.Point(3, 183)
        Me.HeatingTempPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.HeatingTempPanel.Name = "HeatingTempPanel"
        Me.HeatingTempPanel.Size = New System.Drawing.Size(548, 24)
        Me.HeatingTempPanel.TabIndex = 0
        '
        'HeatingTempMeasureInputTextBox
        '
        Me.HeatingTempMeasureInputTextBox.AdditionalText = Nothing
        Me.HeatingTempMeasureInputTextBox.AllowEmpty = True
        Me.HeatingTempMeasureInputTextBox.AutoSize = True
        Me.HeatingTempMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatingTempMeasureInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.HeatingTempMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HeatingTempMeasureInputTextBox.Name = "HeatingTempMeasureInputTextBox"
        Me.HeatingTempMeasureInputTextBox.ShowButton = False
        Me.HeatingTempMeasureInputTextBox.ShowUnits = True
        Me.HeatingTempMeasureInputTextBox.Size = New System.Drawing.Size(146, 22)
        Me.HeatingTempMeasureInputTextBox.TabIndex = 2
        Me.HeatingTempMeasureInputTextBox.Template = Nothing
        Me.HeatingTempMeasureInputTextBox.TextBoxWidth = 105
        Me.HeatingTempMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.HeatingTempMeasureInputTextBox.WatermarkEnabled = True
        Me.HeatingTempMeasureInputTextBox.WatermarkFont = Nothing
        Me.HeatingTempMeasureInputTextBox.WaterMarkText = ""
        '
        'ComboBoxEx3
        '
        Me.ComboBoxEx3.DisplayMember = "Text"
        Me.ComboBoxEx3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx3.FormattingEnabled = True
        Me.ComboBoxEx3.ItemHeight = 14
        Me.ComboBoxEx3.Location = New System.Drawing.Point(216, -30)
        Me.ComboBoxEx3.Name = "ComboBoxEx3"
        Me.ComboBoxEx3.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxEx3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx3.TabIndex = 1
        '
        'HeatingTempLabelX
        '
        Me.HeatingTempLabelX.AutoSize = True
        '
        '
        '
        Me.HeatingTempLabelX.BackgroundStyle.Class = ""
        Me.HeatingTempLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingTempLabelX.Location = New System.Drawing.Point(28, 5)
        Me.HeatingTempLabelX.Name = "HeatingTempLabelX"
        Me.HeatingTempLabelX.Size = New System.Drawing.Size(115, 15)
        Me.HeatingTempLabelX.TabIndex = 0
        Me.HeatingTempLabelX.Text = "Heating Design Temp.:"
        Me.HeatingTempLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'UnHeatedTempPanel
        '
        Me.UnHeatedTempPanel.Controls.Add(Me.HeatingCustomizeLinkLabel)
        Me.UnHeatedTempPanel.Controls.Add(Me.UnHeatedMeasureInputTextBox)
        Me.UnHeatedTempPanel.Controls.Add(Me.ComboBoxEx1)
        Me.UnHeatedTempPanel.Controls.Add(Me.LabelX1)
        Me.UnHeatedTempPanel.Location = New System.Drawing.Point(3, 209)
        Me.UnHeatedTempPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.UnHeatedTempPanel.Name = "UnHeatedTempPanel"
        Me.UnHeatedTempPanel.Size = New System.Drawing.Size(548, 24)
        Me.UnHeatedTempPanel.TabIndex = 0
        '
        'HeatingCustomizeLinkLabel
        '
        Me.HeatingCustomizeLinkLabel.AutoSize = True
        Me.HeatingCustomizeLinkLabel.Location = New System.Drawing.Point(297, 5)
        Me.HeatingCustomizeLinkLabel.Name = "HeatingCustomizeLinkLabel"
        Me.HeatingCustomizeLinkLabel.Size = New System.Drawing.Size(64, 13)
        Me.HeatingCustomizeLinkLabel.TabIndex = 3
        Me.HeatingCustomizeLinkLabel.TabStop = True
        Me.HeatingCustomizeLinkLabel.Text = "Customize..."
        '
        'UnHeatedMeasureInputTextBox
        '
        Me.UnHeatedMeasureInputTextBox.AdditionalText = Nothing
        Me.UnHeatedMeasureInputTextBox.AllowEmpty = True
        Me.UnHeatedMeasureInputTextBox.AutoSize = True
        Me.UnHeatedMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UnHeatedMeasureInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.UnHeatedMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.UnHeatedMeasureInputTextBox.Name = "UnHeatedMeasureInputTextBox"
        Me.UnHeatedMeasureInputTextBox.ShowButton = False
        Me.UnHeatedMeasureInputTextBox.ShowUnits = True
        Me.UnHeatedMeasureInputTextBox.Size = New System.Drawing.Size(146, 22)
        Me.UnHeatedMeasureInputTextBox.TabIndex = 2
        Me.UnHeatedMeasureInputTextBox.Template = Nothing
        Me.UnHeatedMeasureInputTextBox.TextBoxWidth = 105
        Me.UnHeatedMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.UnHeatedMeasureInputTextBox.WatermarkEnabled = True
        Me.UnHeatedMeasureInputTextBox.WatermarkFont = Nothing
        Me.UnHeatedMeasureInputTextBox.WaterMarkText = ""
        '
        'ComboBoxEx1
        '
        Me.ComboBoxEx1.DisplayMember = "Text"
        Me.ComboBoxEx1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx1.FormattingEnabled = True
        Me.ComboBoxEx1.ItemHeight = 14
        Me.ComboBoxEx1.Location = New System.Drawing.Point(216, -30)
        Me.ComboBoxEx1.Name = "ComboBoxEx1"
        Me.ComboBoxEx1.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxEx1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx1.TabIndex = 1
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(28, 5)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(115, 15)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Heating Design Temp.:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'UnitLoadPanel
        '
        Me.UnitLoadPanel.Controls.Add(Me.HeatingUnitLoadMeasureLabel)
        Me.UnitLoadPanel.Controls.Add(Me.HeatingUnitLoadLabelX)
        Me.UnitLoadPanel.Location = New System.Drawing.Point(3, 235)
        Me.UnitLoadPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.UnitLoadPanel.Name = "UnitLoadPanel"
        Me.UnitLoadPanel.Size = New System.Drawing.Size(548, 24)
        Me.UnitLoadPanel.TabIndex = 0
        '
        'HeatingUnitLoadMeasureLabel
        '
        Me.HeatingUnitLoadMeasureLabel.AutoSize = True
        Me.HeatingUnitLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatingUnitLoadMeasureLabel.Location = New System.Drawing.Point(147, 1)
        Me.HeatingUnitLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeatingUnitLoadMeasureLabel.Name = "HeatingUnitLoadMeasureLabel"
        Me.HeatingUnitLoadMeasureLabel.Size = New System.Drawing.Size(146, 23)
        Me.HeatingUnitLoadMeasureLabel.TabIndex = 2
        '
        'HeatingUnitLoadLabelX
        '
        Me.HeatingUnitLoadLabelX.AutoSize = True
        '
        '
        '
        Me.HeatingUnitLoadLabelX.BackgroundStyle.Class = ""
        Me.HeatingUnitLoadLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingUnitLoadLabelX.Location = New System.Drawing.Point(90, 5)
        Me.HeatingUnitLoadLabelX.Name = "HeatingUnitLoadLabelX"
        Me.HeatingUnitLoadLabelX.Size = New System.Drawing.Size(53, 15)
        Me.HeatingUnitLoadLabelX.TabIndex = 0
        Me.HeatingUnitLoadLabelX.Text = "Unit Load:"
        Me.HeatingUnitLoadLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.CoolingLabelX)
        Me.Panel10.Location = New System.Drawing.Point(3, 261)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(548, 24)
        Me.Panel10.TabIndex = 0
        '
        'CoolingLabelX
        '
        Me.CoolingLabelX.AutoSize = True
        '
        '
        '
        Me.CoolingLabelX.BackgroundStyle.Class = ""
        Me.CoolingLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingLabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoolingLabelX.Location = New System.Drawing.Point(4, 3)
        Me.CoolingLabelX.Name = "CoolingLabelX"
        Me.CoolingLabelX.Size = New System.Drawing.Size(48, 18)
        Me.CoolingLabelX.TabIndex = 0
        Me.CoolingLabelX.Text = "Cooling"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.IsCooledCheckBoxX)
        Me.Panel15.Location = New System.Drawing.Point(3, 287)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(548, 24)
        Me.Panel15.TabIndex = 0
        '
        'IsCooledCheckBoxX
        '
        '
        '
        '
        Me.IsCooledCheckBoxX.BackgroundStyle.Class = ""
        Me.IsCooledCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IsCooledCheckBoxX.Location = New System.Drawing.Point(46, 1)
        Me.IsCooledCheckBoxX.Name = "IsCooledCheckBoxX"
        Me.IsCooledCheckBoxX.Size = New System.Drawing.Size(100, 23)
        Me.IsCooledCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.IsCooledCheckBoxX.TabIndex = 0
        Me.IsCooledCheckBoxX.Text = "Has cooling"
        '
        'CoolingZonePanel
        '
        Me.CoolingZonePanel.Controls.Add(Me.CoolingZoneComboBoxEx)
        Me.CoolingZonePanel.Controls.Add(Me.CoolingZoneLabelX)
        Me.CoolingZonePanel.Location = New System.Drawing.Point(3, 313)
        Me.CoolingZonePanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CoolingZonePanel.Name = "CoolingZonePanel"
        Me.CoolingZonePanel.Size = New System.Drawing.Size(548, 24)
        Me.CoolingZonePanel.TabIndex = 0
        '
        'CoolingZoneComboBoxEx
        '
        Me.CoolingZoneComboBoxEx.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CoolingZoneComboBoxEx.ItemHeight = 14
        Me.CoolingZoneComboBoxEx.Location = New System.Drawing.Point(147, 2)
        Me.CoolingZoneComboBoxEx.Name = "CoolingZoneComboBoxEx"
        Me.CoolingZoneComboBoxEx.Size = New System.Drawing.Size(299, 20)
        Me.CoolingZoneComboBoxEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CoolingZoneComboBoxEx.TabIndex = 1
        '
        'CoolingZoneLabelX
        '
        Me.CoolingZoneLabelX.AutoSize = True
        '
        '
        '
        Me.CoolingZoneLabelX.BackgroundStyle.Class = ""
        Me.CoolingZoneLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingZoneLabelX.Location = New System.Drawing.Point(72, 5)
        Me.CoolingZoneLabelX.Name = "CoolingZoneLabelX"
        Me.CoolingZoneLabelX.Size = New System.Drawing.Size(71, 15)
        Me.CoolingZoneLabelX.TabIndex = 0
        Me.CoolingZoneLabelX.Text = "Cooling Zone:"
        Me.CoolingZoneLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoolingTempPanel
        '
        Me.CoolingTempPanel.Controls.Add(Me.CoolingTempMeasureInputTextBox)
        Me.CoolingTempPanel.Controls.Add(Me.ComboBoxEx6)
        Me.CoolingTempPanel.Controls.Add(Me.CoolingTempLabelX)
        Me.CoolingTempPanel.Location = New System.Drawing.Point(3, 339)
        Me.CoolingTempPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CoolingTempPanel.Name = "CoolingTempPanel"
        Me.CoolingTempPanel.Size = New System.Drawing.Size(548, 24)
        Me.CoolingTempPanel.TabIndex = 0
        '
        'CoolingTempMeasureInputTextBox
        '
        Me.CoolingTempMeasureInputTextBox.AdditionalText = Nothing
        Me.CoolingTempMeasureInputTextBox.AllowEmpty = True
        Me.CoolingTempMeasureInputTextBox.AutoSize = True
        Me.CoolingTempMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoolingTempMeasureInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.CoolingTempMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CoolingTempMeasureInputTextBox.Name = "CoolingTempMeasureInputTextBox"
        Me.CoolingTempMeasureInputTextBox.ShowButton = False
        Me.CoolingTempMeasureInputTextBox.ShowUnits = True
        Me.CoolingTempMeasureInputTextBox.Size = New System.Drawing.Size(146, 22)
        Me.CoolingTempMeasureInputTextBox.TabIndex = 2
        Me.CoolingTempMeasureInputTextBox.Template = Nothing
        Me.CoolingTempMeasureInputTextBox.TextBoxWidth = 105
        Me.CoolingTempMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.CoolingTempMeasureInputTextBox.WatermarkEnabled = True
        Me.CoolingTempMeasureInputTextBox.WatermarkFont = Nothing
        Me.CoolingTempMeasureInputTextBox.WaterMarkText = ""
        '
        'ComboBoxEx6
        '
        Me.ComboBoxEx6.DisplayMember = "Text"
        Me.ComboBoxEx6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx6.FormattingEnabled = True
        Me.ComboBoxEx6.ItemHeight = 14
        Me.ComboBoxEx6.Location = New System.Drawing.Point(216, -30)
        Me.ComboBoxEx6.Name = "ComboBoxEx6"
        Me.ComboBoxEx6.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxEx6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx6.TabIndex = 1
        '
        'CoolingTempLabelX
        '
        Me.CoolingTempLabelX.AutoSize = True
        '
        '
        '
        Me.CoolingTempLabelX.BackgroundStyle.Class = ""
        Me.CoolingTempLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingTempLabelX.Location = New System.Drawing.Point(29, 5)
        Me.CoolingTempLabelX.Name = "CoolingTempLabelX"
        Me.CoolingTempLabelX.Size = New System.Drawing.Size(114, 15)
        Me.CoolingTempLabelX.TabIndex = 0
        Me.CoolingTempLabelX.Text = "Cooling Design Temp.:"
        Me.CoolingTempLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'UnCooledDesignTempPanel
        '
        Me.UnCooledDesignTempPanel.Controls.Add(Me.CoolingCustomizeLinkLabel)
        Me.UnCooledDesignTempPanel.Controls.Add(Me.UnCooledDesignTempMeasureInputTextBox)
        Me.UnCooledDesignTempPanel.Controls.Add(Me.ComboBoxEx2)
        Me.UnCooledDesignTempPanel.Controls.Add(Me.UnCooledDesignTempLabelX)
        Me.UnCooledDesignTempPanel.Location = New System.Drawing.Point(3, 365)
        Me.UnCooledDesignTempPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.UnCooledDesignTempPanel.Name = "UnCooledDesignTempPanel"
        Me.UnCooledDesignTempPanel.Size = New System.Drawing.Size(548, 24)
        Me.UnCooledDesignTempPanel.TabIndex = 0
        '
        'CoolingCustomizeLinkLabel
        '
        Me.CoolingCustomizeLinkLabel.AutoSize = True
        Me.CoolingCustomizeLinkLabel.Location = New System.Drawing.Point(297, 5)
        Me.CoolingCustomizeLinkLabel.Name = "CoolingCustomizeLinkLabel"
        Me.CoolingCustomizeLinkLabel.Size = New System.Drawing.Size(64, 13)
        Me.CoolingCustomizeLinkLabel.TabIndex = 4
        Me.CoolingCustomizeLinkLabel.TabStop = True
        Me.CoolingCustomizeLinkLabel.Text = "Customize..."
        '
        'UnCooledDesignTempMeasureInputTextBox
        '
        Me.UnCooledDesignTempMeasureInputTextBox.AdditionalText = Nothing
        Me.UnCooledDesignTempMeasureInputTextBox.AllowEmpty = True
        Me.UnCooledDesignTempMeasureInputTextBox.AutoSize = True
        Me.UnCooledDesignTempMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UnCooledDesignTempMeasureInputTextBox.Location = New System.Drawing.Point(147, 1)
        Me.UnCooledDesignTempMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.UnCooledDesignTempMeasureInputTextBox.Name = "UnCooledDesignTempMeasureInputTextBox"
        Me.UnCooledDesignTempMeasureInputTextBox.ShowButton = False
        Me.UnCooledDesignTempMeasureInputTextBox.ShowUnits = True
        Me.UnCooledDesignTempMeasureInputTextBox.Size = New System.Drawing.Size(146, 22)
        Me.UnCooledDesignTempMeasureInputTextBox.TabIndex = 2
        Me.UnCooledDesignTempMeasureInputTextBox.Template = Nothing
        Me.UnCooledDesignTempMeasureInputTextBox.TextBoxWidth = 105
        Me.UnCooledDesignTempMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.UnCooledDesignTempMeasureInputTextBox.WatermarkEnabled = True
        Me.UnCooledDesignTempMeasureInputTextBox.WatermarkFont = Nothing
        Me.UnCooledDesignTempMeasureInputTextBox.WaterMarkText = ""
        '
        'ComboBoxEx2
        '
        Me.ComboBoxEx2.DisplayMember = "Text"
        Me.ComboBoxEx2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx2.FormattingEnabled = True
        Me.ComboBoxEx2.ItemHeight = 14
        Me.ComboBoxEx2.Location = New System.Drawing.Point(216, -30)
        Me.ComboBoxEx2.Name = "ComboBoxEx2"
        Me.ComboBoxEx2.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxEx2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx2.TabIndex = 1
        '
        'UnCooledDesignTempLabelX
        '
        Me.UnCooledDesignTempLabelX.AutoSize = True
        '
        '
        '
        Me.UnCooledDesignTempLabelX.BackgroundStyle.Class = ""
        Me.UnCooledDesignTempLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnCooledDesignTempLabelX.Location = New System.Drawing.Point(29, 5)
        Me.UnCooledDesignTempLabelX.Name = "UnCooledDesignTempLabelX"
        Me.UnCooledDesignTempLabelX.Size = New System.Drawing.Size(114, 15)
        Me.UnCooledDesignTempLabelX.TabIndex = 0
        Me.UnCooledDesignTempLabelX.Text = "Cooling Design Temp.:"
        Me.UnCooledDesignTempLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoolingSensibleLoadPanel
        '
        Me.CoolingSensibleLoadPanel.Controls.Add(Me.SensibleLoadMeasureLabel)
        Me.CoolingSensibleLoadPanel.Controls.Add(Me.SensibleLabelX)
        Me.CoolingSensibleLoadPanel.Location = New System.Drawing.Point(3, 391)
        Me.CoolingSensibleLoadPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CoolingSensibleLoadPanel.Name = "CoolingSensibleLoadPanel"
        Me.CoolingSensibleLoadPanel.Size = New System.Drawing.Size(548, 24)
        Me.CoolingSensibleLoadPanel.TabIndex = 0
        '
        'SensibleLoadMeasureLabel
        '
        Me.SensibleLoadMeasureLabel.AutoSize = True
        Me.SensibleLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SensibleLoadMeasureLabel.Location = New System.Drawing.Point(147, 1)
        Me.SensibleLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.SensibleLoadMeasureLabel.Name = "SensibleLoadMeasureLabel"
        Me.SensibleLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.SensibleLoadMeasureLabel.TabIndex = 1
        '
        'SensibleLabelX
        '
        Me.SensibleLabelX.AutoSize = True
        '
        '
        '
        Me.SensibleLabelX.BackgroundStyle.Class = ""
        Me.SensibleLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SensibleLabelX.Location = New System.Drawing.Point(68, 5)
        Me.SensibleLabelX.Name = "SensibleLabelX"
        Me.SensibleLabelX.Size = New System.Drawing.Size(75, 15)
        Me.SensibleLabelX.TabIndex = 0
        Me.SensibleLabelX.Text = "Sensible Load:"
        Me.SensibleLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CoolingLatentLoadPanel
        '
        Me.CoolingLatentLoadPanel.Controls.Add(Me.LatentLoadMeasureLabel)
        Me.CoolingLatentLoadPanel.Controls.Add(Me.LatentLoadLabelX)
        Me.CoolingLatentLoadPanel.Location = New System.Drawing.Point(3, 417)
        Me.CoolingLatentLoadPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CoolingLatentLoadPanel.Name = "CoolingLatentLoadPanel"
        Me.CoolingLatentLoadPanel.Size = New System.Drawing.Size(548, 24)
        Me.CoolingLatentLoadPanel.TabIndex = 0
        '
        'LatentLoadMeasureLabel
        '
        Me.LatentLoadMeasureLabel.AutoSize = True
        Me.LatentLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LatentLoadMeasureLabel.Location = New System.Drawing.Point(147, 1)
        Me.LatentLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.LatentLoadMeasureLabel.Name = "LatentLoadMeasureLabel"
        Me.LatentLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.LatentLoadMeasureLabel.TabIndex = 1
        '
        'LatentLoadLabelX
        '
        Me.LatentLoadLabelX.AutoSize = True
        '
        '
        '
        Me.LatentLoadLabelX.BackgroundStyle.Class = ""
        Me.LatentLoadLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LatentLoadLabelX.Location = New System.Drawing.Point(79, 5)
        Me.LatentLoadLabelX.Name = "LatentLoadLabelX"
        Me.LatentLoadLabelX.Size = New System.Drawing.Size(64, 15)
        Me.LatentLoadLabelX.TabIndex = 0
        Me.LatentLoadLabelX.Text = "Latent Load:"
        Me.LatentLoadLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'MJGeneralRoomsDlgControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "MJGeneralRoomsDlgControl"
        Me.Size = New System.Drawing.Size(564, 451)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.HeatingZonePanel.ResumeLayout(False)
        Me.HeatingZonePanel.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.SecondaryHeatingPanel.ResumeLayout(False)
        Me.SecondaryHeatingPanel.PerformLayout()
        Me.HeatingTempPanel.ResumeLayout(False)
        Me.HeatingTempPanel.PerformLayout()
        Me.UnHeatedTempPanel.ResumeLayout(False)
        Me.UnHeatedTempPanel.PerformLayout()
        Me.UnitLoadPanel.ResumeLayout(False)
        Me.UnitLoadPanel.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.CoolingZonePanel.ResumeLayout(False)
        Me.CoolingZonePanel.PerformLayout()
        Me.CoolingTempPanel.ResumeLayout(False)
        Me.CoolingTempPanel.PerformLayout()
        Me.UnCooledDesignTempPanel.ResumeLayout(False)
        Me.UnCooledDesignTempPanel.PerformLayout()
        Me.CoolingSensibleLoadPanel.ResumeLayout(False)
        Me.CoolingSensibleLoadPanel.PerformLayout()
        Me.CoolingLatentLoadPanel.ResumeLayout(False)
        Me.CoolingLatentLoadPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents NameLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents NameTextBoxX As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents GrossAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GrossAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents InteriorAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents HeatingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeatingZonePanel As System.Windows.Forms.Panel
    Friend WithEvents HeatingZoneComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents HeatingZoneLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents HeatingTypeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents HeatingTypeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SecondaryHeatingPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondaryHeatingTypeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents SecondaryHeatingTypeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeatingTempPanel As System.Windows.Forms.Panel
    Friend WithEvents HeatingTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents ComboBoxEx3 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents HeatingTempLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents UnitLoadPanel As System.Windows.Forms.Panel
    Friend WithEvents HeatingUnitLoadLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents CoolingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingZonePanel As System.Windows.Forms.Panel
    Friend WithEvents CoolingZoneComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents CoolingZoneLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingTempPanel As System.Windows.Forms.Panel
    Friend WithEvents CoolingTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents ComboBoxEx6 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents CoolingTempLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingSensibleLoadPanel As System.Windows.Forms.Panel
    Friend WithEvents SensibleLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents SensibleLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoolingLatentLoadPanel As System.Windows.Forms.Panel
    Friend WithEvents LatentLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents LatentLoadLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents IsCooledCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents UnHeatedTempPanel As System.Windows.Forms.Panel
    Friend WithEvents UnHeatedMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents ComboBoxEx1 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents UnCooledDesignTempPanel As System.Windows.Forms.Panel
    Friend WithEvents UnCooledDesignTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents ComboBoxEx2 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents UnCooledDesignTempLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeatingUnitLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents HeatingCustomizeLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents CoolingCustomizeLinkLabel As System.Windows.Forms.LinkLabel
End Class
End Namespace
