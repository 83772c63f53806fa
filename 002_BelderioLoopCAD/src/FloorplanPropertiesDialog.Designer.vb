<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FloorplanPropertiesDialog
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
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.ApplyCommandButton = New System.Windows.Forms.Button()
        Me.DialogHelpButton = New System.Windows.Forms.Button()
        Me.DialogCancelButton = New System.Windows.Forms.Button()
        Me.DialogOkButton = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.GeneralTabPage = New System.Windows.Forms.TabPage()
        Me.FloorplanSettingsControl1 = New FloorplanSettingsControl2()
        Me.HeatlossTabPage = New System.Windows.Forms.TabPage()
        Me.HeatlossSummaryControl1 = New HeatlossSummaryControl()
        Me.CSA2012HLTabPage = New System.Windows.Forms.TabPage()
        Me.CSA2012HeatLossWebBrowser = New System.Windows.Forms.WebBrowser()
        Me.CircuitSettingsTab = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.DefaultWallOffsetInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.DefaultCircuitPatternComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.CoolingSummaryTab = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.RCRoomVolumeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCInteriorRoomAreaLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCGrossRoomAreaLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCPanelBackLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCTotalCoolingLoadLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCRecoveredPanelLossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.NetCoolingLoadLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCSupplementalLoadLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCRoomLoadLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCPanelOutputLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCRoomVolumeMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCInteriorRoomAreaMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCGrossRoomAreaMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCRoomLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCPanelOutputMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCPanelOutputUnitMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCSupplementalLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCSupplementalUnitLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCPanelBackLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCPanelBackUnitLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCTotalCoolingLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCTotalCoolingUnitLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCRecoveredPanelLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCRecoveredPanelUnitLossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCNetCoolingLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCNetCoolingUnitLoadMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.RCLineLabelX = New DevComponents.DotNetBar.LabelX()
        Me.RCRoomLoadUnitMeasurelabel = New Belderio.UI.MeasureLabel()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.PanelEx2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.GeneralTabPage.SuspendLayout()
        Me.HeatlossTabPage.SuspendLayout()
        Me.CSA2012HLTabPage.SuspendLayout()
        Me.CircuitSettingsTab.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.CoolingSummaryTab.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx2
        '
        Me.PanelEx2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.CausesValidation = False
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.ApplyCommandButton)
        Me.PanelEx2.Controls.Add(Me.DialogHelpButton)
        Me.PanelEx2.Controls.Add(Me.DialogCancelButton)
        Me.PanelEx2.Controls.Add(Me.DialogOkButton)
        Me.PanelEx2.Location = New System.Drawing.Point(6, 508)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(683, 36)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.SystemColors.Control
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.SystemColors.Control
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.Color = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelEx2.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 2
        '
        'ApplyCommandButton
        '
        Me.ApplyCommandButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyCommandButton.Location = New System.Drawing.Point(421, 7)
        Me.ApplyCommandButton.Name = "ApplyCommandButton"
        Me.ApplyCommandButton.Size = New System.Drawing.Size(100, 23)
        Me.ApplyCommandButton.TabIndex = 14
        Me.ApplyCommandButton.Text = "Apply Changes"
        Me.ApplyCommandButton.UseVisualStyleBackColor = True
        '
        'DialogHelpButton
        '
        Me.DialogHelpButton.Location = New System.Drawing.Point(0, 7)
        Me.DialogHelpButton.Name = "DialogHelpButton"
        Me.DialogHelpButton.Size = New System.Drawing.Size(75, 23)
        Me.DialogHelpButton.TabIndex = 17
        Me.DialogHelpButton.Text = "Help"
        Me.DialogHelpButton.UseVisualStyleBackColor = True
        '
        'DialogCancelButton
        '
        Me.DialogCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DialogCancelButton.CausesValidation = False
        Me.DialogCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.DialogCancelButton.Location = New System.Drawing.Point(608, 7)
        Me.DialogCancelButton.Name = "DialogCancelButton"
        Me.DialogCancelButton.Size = New System.Drawing.Size(75, 23)
        Me.DialogCancelButton.TabIndex = 16
        Me.DialogCancelButton.Text = "Cancel"
        Me.DialogCancelButton.UseVisualStyleBackColor = True
        '
        'DialogOkButton
        '
        Me.DialogOkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DialogOkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.DialogOkButton.Location = New System.Drawing.Point(527, 7)
        Me.DialogOkButton.Name = "DialogOkButton"
        Me.DialogOkButton.Size = New System.Drawing.Size(75, 23)
        Me.DialogOkButton.TabIndex = 15
        Me.DialogOkButton.Text = "OK"
        Me.DialogOkButton.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.GeneralTabPage)
        Me.TabControl1.Controls.Add(Me.HeatlossTabPage)
        Me.TabControl1.Controls.Add(Me.CSA2012HLTabPage)
        Me.TabControl1.Controls.Add(Me.CircuitSettingsTab)
        Me.TabControl1.Controls.Add(Me.CoolingSummaryTab)
        Me.TabControl1.Location = New System.Drawing.Point(6, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(683, 496)
        Me.TabControl1.TabIndex = 3
        '
        'GeneralTabPage
        '
        Me.GeneralTabPage.Controls.Add(Me.FloorplanSettingsControl1)
        Me.GeneralTabPage.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTabPage.Name = "GeneralTabPage"
        Me.GeneralTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTabPage.Size = New System.Drawing.Size(675, 470)
        Me.GeneralTabPage.TabIndex = 0
        Me.GeneralTabPage.Text = "General"
        Me.GeneralTabPage.UseVisualStyleBackColor = True
        '
        'FloorplanSettingsControl1
        '
        Me.FloorplanSettingsControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FloorplanSettingsControl1.AutoSize = True
        Me.FloorplanSettingsControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FloorplanSettingsControl1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.FloorplanSettingsControl1.IsPropertyDialogMode = True
        Me.FloorplanSettingsControl1.Location = New System.Drawing.Point(0, 20)
        Me.FloorplanSettingsControl1.Margin = New System.Windows.Forms.Padding(18, 0, 0, 6)
        Me.FloorplanSettingsControl1.Name = "FloorplanSettingsControl1"
        Me.FloorplanSettingsControl1.Size = New System.Drawing.Size(669, 433)
        Me.FloorplanSettingsControl1.TabIndex = 5
        '
        'HeatlossTabPage
        '
        Me.HeatlossTabPage.AutoScroll = True
        Me.HeatlossTabPage.Controls.Add(Me.HeatlossSummaryControl1)
        Me.HeatlossTabPage.Location = New System.Drawing.Point(4, 22)
        Me.HeatlossTabPage.Name = "HeatlossTabPage"
        Me.HeatlossTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.HeatlossTabPage.Size = New System.Drawing.Size(675, 470)
        Me.HeatlossTabPage.TabIndex = 1
        Me.HeatlossTabPage.Text = "Load Summary"
        Me.HeatlossTabPage.UseVisualStyleBackColor = True
        '
        'HeatlossSummaryControl1
        '
        Me.HeatlossSummaryControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeatlossSummaryControl1.AutoScroll = True
        Me.HeatlossSummaryControl1.AutoSize = True
        Me.HeatlossSummaryControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeatlossSummaryControl1.Location = New System.Drawing.Point(0, 20)
        Me.HeatlossSummaryControl1.Mode = HeatlossSummaryControl.HLSummaryMode.FloorplanMode
        Me.HeatlossSummaryControl1.Name = "HeatlossSummaryControl1"
        Me.HeatlossSummaryControl1.ShowInteriorArea = True
        Me.HeatlossSummaryControl1.Size = New System.Drawing.Size(515, 497)
        Me.HeatlossSummaryControl1.TabIndex = 0
        '
        'CSA2012HLTabPage
        '
        Me.CSA2012HLTabPage.Controls.Add(Me.CSA2012HeatLossWebBrowser)
        Me.CSA2012HLTabPage.Location = New System.Drawing.Point(4, 22)
        Me.CSA2012HLTabPage.Name = "CSA2012HLTabPage"
        Me.CSA2012HLTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.CSA2012HLTabPage.Size = New System.Drawing.Size(675, 470)
        Me.CSA2012HLTabPage.TabIndex = 2
        Me.CSA2012HLTabPage.Text = "Load Summary"
        Me.CSA2012HLTabPage.UseVisualStyleBackColor = True
        '
        'CSA2012HeatLossWebBrowser
        '
        Me.CSA2012HeatLossWebBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CSA2012HeatLossWebBrowser.Location = New System.Drawing.Point(3, 3)
        Me.CSA2012HeatLossWebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.CSA2012HeatLossWebBrowser.Name = "CSA2012HeatLossWebBrowser"
        Me.CSA2012HeatLossWebBrowser.ScriptErrorsSuppressed = True
        Me.CSA2012HeatLossWebBrowser.Size = New System.Drawing.Size(669, 464)
        Me.CSA2012HeatLossWebBrowser.TabIndex = 0
        '
        'CircuitSettingsTab
        '
        Me.CircuitSettingsTab.Controls.Add(Me.TableLayoutPanel1)
        Me.CircuitSettingsTab.Location = New System.Drawing.Point(4, 22)
        Me.CircuitSettingsTab.Name = "CircuitSettingsTab"
        Me.CircuitSettingsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.CircuitSettingsTab.Size = New System.Drawing.Size(675, 470)
        Me.CircuitSettingsTab.TabIndex = 3
        Me.CircuitSettingsTab.Text = "Circuit Settings"
        Me.CircuitSettingsTab.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultWallOffsetInputBox, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.DefaultCircuitPatternComboBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX1, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(663, 277)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(23, 5)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(149, 15)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "Default Circuit Layout Pattern:"
        '
        'DefaultWallOffsetInputBox
        '
        Me.DefaultWallOffsetInputBox.AdditionalText = Nothing
        Me.DefaultWallOffsetInputBox.AllowEmpty = False
        Me.DefaultWallOffsetInputBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DefaultWallOffsetInputBox.AutoSize = True
        Me.DefaultWallOffsetInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DefaultWallOffsetInputBox.Location = New System.Drawing.Point(175, 29)
        Me.DefaultWallOffsetInputBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.DefaultWallOffsetInputBox.Name = "DefaultWallOffsetInputBox"
        Me.DefaultWallOffsetInputBox.ShowButton = False
        Me.DefaultWallOffsetInputBox.ShowUnits = True
        Me.DefaultWallOffsetInputBox.Size = New System.Drawing.Size(105, 20)
        Me.DefaultWallOffsetInputBox.TabIndex = 5
        Me.DefaultWallOffsetInputBox.Template = Nothing
        Me.DefaultWallOffsetInputBox.TextBoxWidth = 105
        Me.DefaultWallOffsetInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.DefaultWallOffsetInputBox.WatermarkEnabled = True
        Me.DefaultWallOffsetInputBox.WatermarkFont = Nothing
        Me.DefaultWallOffsetInputBox.WaterMarkText = ""
        '
        'DefaultCircuitPatternComboBox
        '
        Me.DefaultCircuitPatternComboBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DefaultCircuitPatternComboBox.DisplayMember = "Text"
        Me.DefaultCircuitPatternComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DefaultCircuitPatternComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DefaultCircuitPatternComboBox.FormattingEnabled = True
        Me.DefaultCircuitPatternComboBox.ItemHeight = 14
        Me.DefaultCircuitPatternComboBox.Location = New System.Drawing.Point(175, 3)
        Me.DefaultCircuitPatternComboBox.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.DefaultCircuitPatternComboBox.Name = "DefaultCircuitPatternComboBox"
        Me.DefaultCircuitPatternComboBox.Size = New System.Drawing.Size(208, 20)
        Me.DefaultCircuitPatternComboBox.TabIndex = 3
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(75, 31)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(97, 15)
        Me.LabelX1.TabIndex = 4
        Me.LabelX1.Text = "Default Wall Offset:"
        '
        'CoolingSummaryTab
        '
        Me.CoolingSummaryTab.Controls.Add(Me.TableLayoutPanel2)
        Me.CoolingSummaryTab.Location = New System.Drawing.Point(4, 22)
        Me.CoolingSummaryTab.Name = "CoolingSummaryTab"
        Me.CoolingSummaryTab.Padding = New System.Windows.Forms.Padding(3)
        Me.CoolingSummaryTab.Size = New System.Drawing.Size(675, 470)
        Me.CoolingSummaryTab.TabIndex = 4
        Me.CoolingSummaryTab.Text = "Radiant Cooling Summary"
        Me.CoolingSummaryTab.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 225.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.RCRoomVolumeLabelX, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.RCInteriorRoomAreaLabelX, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.RCGrossRoomAreaLabelX, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.RCPanelBackLossLabelX, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.RCTotalCoolingLoadLabelX, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.RCRecoveredPanelLossLabelX, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.NetCoolingLoadLabelX, 0, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.RCSupplementalLoadLabelX, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.RCRoomLoadLabelX, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.RCPanelOutputLabelX, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.RCRoomVolumeMeasureLabel, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.RCInteriorRoomAreaMeasureLabel, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.RCGrossRoomAreaMeasureLabel, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.RCRoomLoadMeasureLabel, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.RCPanelOutputMeasureLabel, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.RCPanelOutputUnitMeasureLabel, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.RCSupplementalLoadMeasureLabel, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.RCSupplementalUnitLoadMeasureLabel, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.RCPanelBackLossMeasureLabel, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.RCPanelBackUnitLossMeasureLabel, 2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.RCTotalCoolingLoadMeasureLabel, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.RCTotalCoolingUnitLoadMeasureLabel, 2, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.RCRecoveredPanelLossMeasureLabel, 1, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.RCRecoveredPanelUnitLossMeasureLabel, 2, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.RCNetCoolingLoadMeasureLabel, 1, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.RCNetCoolingUnitLoadMeasureLabel, 2, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.RCLineLabelX, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.RCRoomLoadUnitMeasurelabel, 2, 3)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(13, 20)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 11
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(647, 268)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'RCRoomVolumeLabelX
        '
        Me.RCRoomVolumeLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCRoomVolumeLabelX.AutoSize = True
        '
        '
        '
        Me.RCRoomVolumeLabelX.BackgroundStyle.Class = ""
        Me.RCRoomVolumeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCRoomVolumeLabelX.Location = New System.Drawing.Point(92, 3)
        Me.RCRoomVolumeLabelX.Name = "RCRoomVolumeLabelX"
        Me.RCRoomVolumeLabelX.Size = New System.Drawing.Size(116, 15)
        Me.RCRoomVolumeLabelX.TabIndex = 0
        Me.RCRoomVolumeLabelX.Text = "Cooling Room Volume:"
        Me.RCRoomVolumeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RCInteriorRoomAreaLabelX
        '
        Me.RCInteriorRoomAreaLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCInteriorRoomAreaLabelX.AutoSize = True
        '
        '
        '
        Me.RCInteriorRoomAreaLabelX.BackgroundStyle.Class = ""
        Me.RCInteriorRoomAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCInteriorRoomAreaLabelX.Location = New System.Drawing.Point(69, 26)
        Me.RCInteriorRoomAreaLabelX.Name = "RCInteriorRoomAreaLabelX"
        Me.RCInteriorRoomAreaLabelX.Size = New System.Drawing.Size(139, 15)
        Me.RCInteriorRoomAreaLabelX.TabIndex = 1
        Me.RCInteriorRoomAreaLabelX.Text = "Cooling Interior Room Area:"
        Me.RCInteriorRoomAreaLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RCGrossRoomAreaLabelX
        '
        Me.RCGrossRoomAreaLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCGrossRoomAreaLabelX.AutoSize = True
        '
        '
        '
        Me.RCGrossRoomAreaLabelX.BackgroundStyle.Class = ""
        Me.RCGrossRoomAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCGrossRoomAreaLabelX.Location = New System.Drawing.Point(74, 49)
        Me.RCGrossRoomAreaLabelX.Name = "RCGrossRoomAreaLabelX"
        Me.RCGrossRoomAreaLabelX.Size = New System.Drawing.Size(134, 15)
        Me.RCGrossRoomAreaLabelX.TabIndex = 2
        Me.RCGrossRoomAreaLabelX.Text = "Cooling Gross Room Area:"
        Me.RCGrossRoomAreaLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RCPanelBackLossLabelX
        '
        Me.RCPanelBackLossLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCPanelBackLossLabelX.AutoSize = True
        '
        '
        '
        Me.RCPanelBackLossLabelX.BackgroundStyle.Class = ""
        Me.RCPanelBackLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCPanelBackLossLabelX.Location = New System.Drawing.Point(121, 141)
        Me.RCPanelBackLossLabelX.Name = "RCPanelBackLossLabelX"
        Me.RCPanelBackLossLabelX.Size = New System.Drawing.Size(87, 15)
        Me.RCPanelBackLossLabelX.TabIndex = 4
        Me.RCPanelBackLossLabelX.Text = "Panel Back Loss:"
        Me.RCPanelBackLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RCTotalCoolingLoadLabelX
        '
        Me.RCTotalCoolingLoadLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCTotalCoolingLoadLabelX.AutoSize = True
        '
        '
        '
        Me.RCTotalCoolingLoadLabelX.BackgroundStyle.Class = ""
        Me.RCTotalCoolingLoadLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCTotalCoolingLoadLabelX.Location = New System.Drawing.Point(69, 175)
        Me.RCTotalCoolingLoadLabelX.Name = "RCTotalCoolingLoadLabelX"
        Me.RCTotalCoolingLoadLabelX.Size = New System.Drawing.Size(139, 15)
        Me.RCTotalCoolingLoadLabelX.TabIndex = 6
        Me.RCTotalCoolingLoadLabelX.Text = "Total Radiant Cooling Load:"
        Me.RCTotalCoolingLoadLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RCRecoveredPanelLossLabelX
        '
        Me.RCRecoveredPanelLossLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCRecoveredPanelLossLabelX.AutoSize = True
        '
        '
        '
        Me.RCRecoveredPanelLossLabelX.BackgroundStyle.Class = ""
        Me.RCRecoveredPanelLossLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCRecoveredPanelLossLabelX.Location = New System.Drawing.Point(52, 198)
        Me.RCRecoveredPanelLossLabelX.Name = "RCRecoveredPanelLossLabelX"
        Me.RCRecoveredPanelLossLabelX.Size = New System.Drawing.Size(156, 15)
        Me.RCRecoveredPanelLossLabelX.TabIndex = 7
        Me.RCRecoveredPanelLossLabelX.Text = "Recovered Cooling Panel Loss:"
        Me.RCRecoveredPanelLossLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'NetCoolingLoadLabelX
        '
        Me.NetCoolingLoadLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NetCoolingLoadLabelX.AutoSize = True
        '
        '
        '
        Me.NetCoolingLoadLabelX.BackgroundStyle.Class = ""
        Me.NetCoolingLoadLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NetCoolingLoadLabelX.Location = New System.Drawing.Point(77, 221)
        Me.NetCoolingLoadLabelX.Name = "NetCoolingLoadLabelX"
        Me.NetCoolingLoadLabelX.Size = New System.Drawing.Size(131, 15)
        Me.NetCoolingLoadLabelX.TabIndex = 8
        Me.NetCoolingLoadLabelX.Text = "Net Radiant Cooling Load:"
        Me.NetCoolingLoadLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RCSupplementalLoadLabelX
        '
        Me.RCSupplementalLoadLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCSupplementalLoadLabelX.AutoSize = True
        '
        '
        '
        Me.RCSupplementalLoadLabelX.BackgroundStyle.Class = ""
        Me.RCSupplementalLoadLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCSupplementalLoadLabelX.Location = New System.Drawing.Point(108, 118)
        Me.RCSupplementalLoadLabelX.Name = "RCSupplementalLoadLabelX"
        Me.RCSupplementalLoadLabelX.Size = New System.Drawing.Size(100, 15)
        Me.RCSupplementalLoadLabelX.TabIndex = 9
        Me.RCSupplementalLoadLabelX.Text = "Supplemental Load:"
        Me.RCSupplementalLoadLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RCRoomLoadLabelX
        '
        Me.RCRoomLoadLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCRoomLoadLabelX.AutoSize = True
        '
        '
        '
        Me.RCRoomLoadLabelX.BackgroundStyle.Class = ""
        Me.RCRoomLoadLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCRoomLoadLabelX.Location = New System.Drawing.Point(146, 72)
        Me.RCRoomLoadLabelX.Name = "RCRoomLoadLabelX"
        Me.RCRoomLoadLabelX.Size = New System.Drawing.Size(62, 15)
        Me.RCRoomLoadLabelX.TabIndex = 3
        Me.RCRoomLoadLabelX.Text = "Room Load:"
        Me.RCRoomLoadLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RCPanelOutputLabelX
        '
        Me.RCPanelOutputLabelX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RCPanelOutputLabelX.AutoSize = True
        '
        '
        '
        Me.RCPanelOutputLabelX.BackgroundStyle.Class = ""
        Me.RCPanelOutputLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RCPanelOutputLabelX.Location = New System.Drawing.Point(138, 95)
        Me.RCPanelOutputLabelX.Name = "RCPanelOutputLabelX"
        Me.RCPanelOutputLabelX.Size = New System.Drawing.Size(70, 15)
        Me.RCPanelOutputLabelX.TabIndex = 10
        Me.RCPanelOutputLabelX.Text = "Panel Output:"
        Me.RCPanelOutputLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'RCRoomVolumeMeasureLabel
        '
        Me.RCRoomVolumeMeasureLabel.AutoSize = True
        Me.RCRoomVolumeMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCRoomVolumeMeasureLabel.Location = New System.Drawing.Point(211, 0)
        Me.RCRoomVolumeMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCRoomVolumeMeasureLabel.Name = "RCRoomVolumeMeasureLabel"
        Me.RCRoomVolumeMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCRoomVolumeMeasureLabel.TabIndex = 11
        '
        'RCInteriorRoomAreaMeasureLabel
        '
        Me.RCInteriorRoomAreaMeasureLabel.AutoSize = True
        Me.RCInteriorRoomAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCInteriorRoomAreaMeasureLabel.Location = New System.Drawing.Point(211, 23)
        Me.RCInteriorRoomAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCInteriorRoomAreaMeasureLabel.Name = "RCInteriorRoomAreaMeasureLabel"
        Me.RCInteriorRoomAreaMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCInteriorRoomAreaMeasureLabel.TabIndex = 12
        '
        'RCGrossRoomAreaMeasureLabel
        '
        Me.RCGrossRoomAreaMeasureLabel.AutoSize = True
        Me.RCGrossRoomAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCGrossRoomAreaMeasureLabel.Location = New System.Drawing.Point(211, 46)
        Me.RCGrossRoomAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCGrossRoomAreaMeasureLabel.Name = "RCGrossRoomAreaMeasureLabel"
        Me.RCGrossRoomAreaMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCGrossRoomAreaMeasureLabel.TabIndex = 13
        '
        'RCRoomLoadMeasureLabel
        '
        Me.RCRoomLoadMeasureLabel.AutoSize = True
        Me.RCRoomLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCRoomLoadMeasureLabel.Location = New System.Drawing.Point(211, 69)
        Me.RCRoomLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCRoomLoadMeasureLabel.Name = "RCRoomLoadMeasureLabel"
        Me.RCRoomLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCRoomLoadMeasureLabel.TabIndex = 14
        '
        'RCPanelOutputMeasureLabel
        '
        Me.RCPanelOutputMeasureLabel.AutoSize = True
        Me.RCPanelOutputMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCPanelOutputMeasureLabel.Location = New System.Drawing.Point(211, 92)
        Me.RCPanelOutputMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCPanelOutputMeasureLabel.Name = "RCPanelOutputMeasureLabel"
        Me.RCPanelOutputMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCPanelOutputMeasureLabel.TabIndex = 15
        '
        'RCPanelOutputUnitMeasureLabel
        '
        Me.RCPanelOutputUnitMeasureLabel.AutoSize = True
        Me.RCPanelOutputUnitMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCPanelOutputUnitMeasureLabel.Location = New System.Drawing.Point(422, 92)
        Me.RCPanelOutputUnitMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCPanelOutputUnitMeasureLabel.Name = "RCPanelOutputUnitMeasureLabel"
        Me.RCPanelOutputUnitMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCPanelOutputUnitMeasureLabel.TabIndex = 16
        '
        'RCSupplementalLoadMeasureLabel
        '
        Me.RCSupplementalLoadMeasureLabel.AutoSize = True
        Me.RCSupplementalLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCSupplementalLoadMeasureLabel.Location = New System.Drawing.Point(211, 115)
        Me.RCSupplementalLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCSupplementalLoadMeasureLabel.Name = "RCSupplementalLoadMeasureLabel"
        Me.RCSupplementalLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCSupplementalLoadMeasureLabel.TabIndex = 17
        '
        'RCSupplementalUnitLoadMeasureLabel
        '
        Me.RCSupplementalUnitLoadMeasureLabel.AutoSize = True
        Me.RCSupplementalUnitLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCSupplementalUnitLoadMeasureLabel.Location = New System.Drawing.Point(422, 115)
        Me.RCSupplementalUnitLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCSupplementalUnitLoadMeasureLabel.Name = "RCSupplementalUnitLoadMeasureLabel"
        Me.RCSupplementalUnitLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCSupplementalUnitLoadMeasureLabel.TabIndex = 18
        '
        'RCPanelBackLossMeasureLabel
        '
        Me.RCPanelBackLossMeasureLabel.AutoSize = True
        Me.RCPanelBackLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCPanelBackLossMeasureLabel.Location = New System.Drawing.Point(211, 138)
        Me.RCPanelBackLossMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCPanelBackLossMeasureLabel.Name = "RCPanelBackLossMeasureLabel"
        Me.RCPanelBackLossMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCPanelBackLossMeasureLabel.TabIndex = 19
        '
        'RCPanelBackUnitLossMeasureLabel
        '
        Me.RCPanelBackUnitLossMeasureLabel.AutoSize = True
        Me.RCPanelBackUnitLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCPanelBackUnitLossMeasureLabel.Location = New System.Drawing.Point(422, 138)
        Me.RCPanelBackUnitLossMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCPanelBackUnitLossMeasureLabel.Name = "RCPanelBackUnitLossMeasureLabel"
        Me.RCPanelBackUnitLossMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCPanelBackUnitLossMeasureLabel.TabIndex = 20
        '
        'RCTotalCoolingLoadMeasureLabel
        '
        Me.RCTotalCoolingLoadMeasureLabel.AutoSize = True
        Me.RCTotalCoolingLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCTotalCoolingLoadMeasureLabel.Location = New System.Drawing.Point(211, 172)
        Me.RCTotalCoolingLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCTotalCoolingLoadMeasureLabel.Name = "RCTotalCoolingLoadMeasureLabel"
        Me.RCTotalCoolingLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCTotalCoolingLoadMeasureLabel.TabIndex = 21
        '
        'RCTotalCoolingUnitLoadMeasureLabel
        '
        Me.RCTotalCoolingUnitLoadMeasureLabel.AutoSize = True
        Me.RCTotalCoolingUnitLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCTotalCoolingUnitLoadMeasureLabel.Location = New System.Drawing.Point(422, 172)
        Me.RCTotalCoolingUnitLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCTotalCoolingUnitLoadMeasureLabel.Name = "RCTotalCoolingUnitLoadMeasureLabel"
        Me.RCTotalCoolingUnitLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCTotalCoolingUnitLoadMeasureLabel.TabIndex = 22
        '
        'RCRecoveredPanelLossMeasureLabel
        '
        Me.RCRecoveredPanelLossMeasureLabel.AutoSize = True
        Me.RCRecoveredPanelLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCRecoveredPanelLossMeasureLabel.Location = New System.Drawing.Point(211, 195)
        Me.RCRecoveredPanelLossMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCRecoveredPanelLossMeasureLabel.Name = "RCRecoveredPanelLossMeasureLabel"
        Me.RCRecoveredPanelLossMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCRecoveredPanelLossMeasureLabel.TabIndex = 23
        '
        'RCRecoveredPanelUnitLossMeasureLabel
        '
        Me.RCRecoveredPanelUnitLossMeasureLabel.AutoSize = True
        Me.RCRecoveredPanelUnitLossMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCRecoveredPanelUnitLossMeasureLabel.Location = New System.Drawing.Point(422, 195)
        Me.RCRecoveredPanelUnitLossMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCRecoveredPanelUnitLossMeasureLabel.Name = "RCRecoveredPanelUnitLossMeasureLabel"
        Me.RCRecoveredPanelUnitLossMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCRecoveredPanelUnitLossMeasureLabel.TabIndex = 24
        '
        'RCNetCoolingLoadMeasureLabel
        '
        Me.RCNetCoolingLoadMeasureLabel.AutoSize = True
        Me.RCNetCoolingLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCNetCoolingLoadMeasureLabel.Location = New System.Drawing.Point(211, 218)
        Me.RCNetCoolingLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCNetCoolingLoadMeasureLabel.Name = "RCNetCoolingLoadMeasureLabel"
        Me.RCNetCoolingLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCNetCoolingLoadMeasureLabel.TabIndex = 25
        '
        'RCNetCoolingUnitLoadMeasureLabel
        '
        Me.RCNetCoolingUnitLoadMeasureLabel.AutoSize = True
        Me.RCNetCoolingUnitLoadMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCNetCoolingUnitLoadMeasureLabel.Location = New System.Drawing.Point(422, 218)
        Me.RCNetCoolingUnitLoadMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCNetCoolingUnitLoadMeasureLabel.Name = "RCNetCoolingUnitLoadMeasureLabel"
        Me.RCNetCoolingUnitLoadMeasureLabel.Size = New System.Drawing.Size(200, 23)
        Me.RCNetCoolingUnitLoadMeasureLabel.TabIndex = 26
        '
        'RCLineLabelX
        '
        Me.RCLineLabelX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.RCLineLabelX.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RCLineLabelX.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.RCLineLabelX.BackgroundStyle.BorderBottomWidth = 1
        Me.RCLineLabelX.BackgroundStyle.Class = ""
        Me.RCLineLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TableLayoutPanel2.SetColumnSpan(Me.RCLineLabelX, 3)
        Me.RCLineLabelX.Location = New System.Drawing.Point(3, 164)
        Me.RCLineLabelX.Name = "RCLineLabelX"
        Me.RCLineLabelX.Size = New System.Drawing.Size(641, 5)
        Me.RCLineLabelX.TabIndex = 47
        '
        'RCRoomLoadUnitMeasurelabel
        '
        Me.RCRoomLoadUnitMeasurelabel.AutoSize = True
        Me.RCRoomLoadUnitMeasurelabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RCRoomLoadUnitMeasurelabel.Location = New System.Drawing.Point(422, 69)
        Me.RCRoomLoadUnitMeasurelabel.Margin = New System.Windows.Forms.Padding(0)
        Me.RCRoomLoadUnitMeasurelabel.Name = "RCRoomLoadUnitMeasurelabel"
        Me.RCRoomLoadUnitMeasurelabel.Size = New System.Drawing.Size(200, 23)
        Me.RCRoomLoadUnitMeasurelabel.TabIndex = 16
        '
        'FloorplanPropertiesDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.CancelButton = Me.DialogCancelButton
        Me.ClientSize = New System.Drawing.Size(695, 543)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.PanelEx2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "RadiantHeating/Project_Settings_RH.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FloorplanPropertiesDialog"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Floorplan Properties"
        Me.PanelEx2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.GeneralTabPage.ResumeLayout(False)
        Me.GeneralTabPage.PerformLayout()
        Me.HeatlossTabPage.ResumeLayout(False)
        Me.HeatlossTabPage.PerformLayout()
        Me.CSA2012HLTabPage.ResumeLayout(False)
        Me.CircuitSettingsTab.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.CoolingSummaryTab.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents DialogHelpButton As System.Windows.Forms.Button
    Friend WithEvents DialogCancelButton As System.Windows.Forms.Button
    Friend WithEvents DialogOkButton As System.Windows.Forms.Button
    Friend WithEvents ApplyCommandButton As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTabPage As System.Windows.Forms.TabPage
    Friend WithEvents FloorplanSettingsControl1 As FloorplanSettingsControl2
    Friend WithEvents HeatlossTabPage As System.Windows.Forms.TabPage
    Friend WithEvents HeatlossSummaryControl1 As HeatlossSummaryControl
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents CSA2012HLTabPage As System.Windows.Forms.TabPage
    Friend WithEvents CSA2012HeatLossWebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents CircuitSettingsTab As System.Windows.Forms.TabPage
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DefaultCircuitPatternComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents DefaultWallOffsetInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CoolingSummaryTab As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RCRoomVolumeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCInteriorRoomAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCGrossRoomAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCPanelBackLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCTotalCoolingLoadLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCRecoveredPanelLossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents NetCoolingLoadLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCSupplementalLoadLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCRoomLoadLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCPanelOutputLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCRoomVolumeMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCInteriorRoomAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCGrossRoomAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCRoomLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCPanelOutputMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCPanelOutputUnitMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCSupplementalLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCSupplementalUnitLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCPanelBackLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCPanelBackUnitLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCTotalCoolingLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCTotalCoolingUnitLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCRecoveredPanelLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCRecoveredPanelUnitLossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCNetCoolingLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCNetCoolingUnitLoadMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents RCLineLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents RCRoomLoadUnitMeasurelabel As Belderio.UI.MeasureLabel
End Class
