Namespace DuctSystems
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DuctSystemDisplayControl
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
        Me.MainTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FloorPlanTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ScenarioLabelValue = New DevComponents.DotNetBar.LabelX()
        Me.FloorplanLabel = New DevComponents.DotNetBar.LabelX()
        Me.FlooplanValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.RoundedFloorPlanAreaLabel = New DevComponents.DotNetBar.LabelX()
        Me.ScenarioLabel = New DevComponents.DotNetBar.LabelX()
        Me.RoundedFloorplanAreaValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.DuctLocationPercentageGroupBox = New System.Windows.Forms.GroupBox()
        Me.PercentLocationTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ConditionedSpaceLabel = New DevComponents.DotNetBar.LabelX()
        Me.SupplyPercentageLabel = New DevComponents.DotNetBar.LabelX()
        Me.ReturnPercentageLabel = New DevComponents.DotNetBar.LabelX()
        Me.AtticPercentageLabel = New DevComponents.DotNetBar.LabelX()
        Me.OpenCrawlspaceLabel = New DevComponents.DotNetBar.LabelX()
        Me.ClosedCrawlspaceLabel = New DevComponents.DotNetBar.LabelX()
        Me.BasementCrawlspaceLabel = New DevComponents.DotNetBar.LabelX()
        Me.SupplyUnderSlabLabel = New DevComponents.DotNetBar.LabelX()
        Me.AtticPercentageSupplyValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.AtticPercentageReturnValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.OpenCrawlspaceSupplyValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.OpenCrawlspaceReturnValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.ClosedCrawlspaceSupplyValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.ClosedCrawlspaceReturnValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.BasementCrawlspaceSupplyValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.BasementCrawlspaceReturnValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.SupplyUnderSlabSupplyValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.SupplyUnderSlabReturnValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.ConditionedSpaceSupplyValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.ConditionedSpaceReturnValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.EditDuctSystemLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.DeleteDuctSystemLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.DuctSystemNameLabel = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.SeasonalResultsPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DuctSystemAreaSupplyLabel = New DevComponents.DotNetBar.LabelX()
        Me.DuctSystemAreaReturnLabel = New DevComponents.DotNetBar.LabelX()
        Me.HeatingFactorLabel = New DevComponents.DotNetBar.LabelX()
        Me.HeatingFactorValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.UserSuppliedDuctSupplyLabel = New DevComponents.DotNetBar.LabelX()
        Me.DuctSystemAreaSupplyValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.UserSuppliedDuctReturnLabel = New DevComponents.DotNetBar.LabelX()
        Me.DuctSystemAreaReturnValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.LatentFactorLabel = New DevComponents.DotNetBar.LabelX()
        Me.CoolingFactorLabel = New DevComponents.DotNetBar.LabelX()
        Me.CoolingFactorValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.LatentFactorValueLabel = New DevComponents.DotNetBar.LabelX()
        Me.NonCalcsWarningPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.WarningImage = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.NoForcedAirWarning = New System.Windows.Forms.TableLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.AutoCalcWarningPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LinkLabelUpdate = New System.Windows.Forms.LinkLabel()
        Me.ToolTipRiserDrops = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainTableLayoutPanel.SuspendLayout()
        Me.FloorPlanTableLayoutPanel.SuspendLayout()
        Me.DuctLocationPercentageGroupBox.SuspendLayout()
        Me.PercentLocationTableLayoutPanel.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.SeasonalResultsPanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.NonCalcsWarningPanel.SuspendLayout()
        CType(Me.WarningImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.NoForcedAirWarning.SuspendLayout()
        Me.AutoCalcWarningPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTableLayoutPanel
        '
        Me.MainTableLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MainTableLayoutPanel.ColumnCount = 2
        Me.MainTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainTableLayoutPanel.Controls.Add(Me.FloorPlanTableLayoutPanel, 0, 2)
        Me.MainTableLayoutPanel.Controls.Add(Me.DuctLocationPercentageGroupBox, 0, 4)
        Me.MainTableLayoutPanel.Controls.Add(Me.TableLayoutPanel3, 1, 1)
        Me.MainTableLayoutPanel.Controls.Add(Me.DuctSystemNameLabel, 0, 0)
        Me.MainTableLayoutPanel.Controls.Add(Me.TableLayoutPanel5, 1, 4)
        Me.MainTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainTableLayoutPanel.Name = "MainTableLayoutPanel"
        Me.MainTableLayoutPanel.RowCount = 5
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainTableLayoutPanel.Size = New System.Drawing.Size(890, 412)
        Me.MainTableLayoutPanel.TabIndex = 0
        '
        'FloorPlanTableLayoutPanel
        '
        Me.FloorPlanTableLayoutPanel.AutoSize = True
        Me.FloorPlanTableLayoutPanel.ColumnCount = 2
        Me.FloorPlanTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FloorPlanTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FloorPlanTableLayoutPanel.Controls.Add(Me.ScenarioLabelValue, 1, 1)
        Me.FloorPlanTableLayoutPanel.Controls.Add(Me.FloorplanLabel, 0, 0)
        Me.FloorPlanTableLayoutPanel.Controls.Add(Me.FlooplanValueLabel, 1, 0)
        Me.FloorPlanTableLayoutPanel.Controls.Add(Me.RoundedFloorPlanAreaLabel, 0, 2)
        Me.FloorPlanTableLayoutPanel.Controls.Add(Me.ScenarioLabel, 0, 1)
        Me.FloorPlanTableLayoutPanel.Controls.Add(Me.RoundedFloorplanAreaValueLabel, 1, 2)
        Me.FloorPlanTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FloorPlanTableLayoutPanel.Location = New System.Drawing.Point(0, 42)
        Me.FloorPlanTableLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.FloorPlanTableLayoutPanel.Name = "FloorPlanTableLayoutPanel"
        Me.FloorPlanTableLayoutPanel.RowCount = 3
        Me.FloorPlanTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FloorPlanTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FloorPlanTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FloorPlanTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FloorPlanTableLayoutPanel.Size = New System.Drawing.Size(445, 63)
        Me.FloorPlanTableLayoutPanel.TabIndex = 1
        '
        'ScenarioLabelValue
        '
        Me.ScenarioLabelValue.AutoSize = True
        '
        '
        '
        Me.ScenarioLabelValue.BackgroundStyle.Class = ""
        Me.ScenarioLabelValue.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ScenarioLabelValue.Location = New System.Drawing.Point(225, 24)
        Me.ScenarioLabelValue.Name = "ScenarioLabelValue"
        Me.ScenarioLabelValue.Size = New System.Drawing.Size(101, 15)
        Me.ScenarioLabelValue.TabIndex = 5
        Me.ScenarioLabelValue.Text = "ScenarioLabelValue"
        '
        'FloorplanLabel
        '
        Me.FloorplanLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FloorplanLabel.AutoSize = True
        '
        '
        '
        Me.FloorplanLabel.BackgroundStyle.Class = ""
        Me.FloorplanLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FloorplanLabel.Location = New System.Drawing.Point(144, 3)
        Me.FloorplanLabel.Name = "FloorplanLabel"
        Me.FloorplanLabel.Size = New System.Drawing.Size(75, 15)
        Me.FloorplanLabel.TabIndex = 0
        Me.FloorplanLabel.Text = "FloorplanLabel"
        '
        'FlooplanValueLabel
        '
        Me.FlooplanValueLabel.AutoSize = True
        '
        '
        '
        Me.FlooplanValueLabel.BackgroundStyle.Class = ""
        Me.FlooplanValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FlooplanValueLabel.Location = New System.Drawing.Point(225, 3)
        Me.FlooplanValueLabel.Name = "FlooplanValueLabel"
        Me.FlooplanValueLabel.Size = New System.Drawing.Size(100, 15)
        Me.FlooplanValueLabel.TabIndex = 2
        Me.FlooplanValueLabel.Text = "FlooplanValueLabel"
        '
        'RoundedFloorPlanAreaLabel
        '
        Me.RoundedFloorPlanAreaLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RoundedFloorPlanAreaLabel.AutoSize = True
        '
        '
        '
        Me.RoundedFloorPlanAreaLabel.BackgroundStyle.Class = ""
        Me.RoundedFloorPlanAreaLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RoundedFloorPlanAreaLabel.Location = New System.Drawing.Point(74, 45)
        Me.RoundedFloorPlanAreaLabel.Name = "RoundedFloorPlanAreaLabel"
        Me.RoundedFloorPlanAreaLabel.Size = New System.Drawing.Size(145, 15)
        Me.RoundedFloorPlanAreaLabel.TabIndex = 1
        Me.RoundedFloorPlanAreaLabel.Text = "RoundedFloorPlanAreaLabel"
        '
        'ScenarioLabel
        '
        Me.ScenarioLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScenarioLabel.AutoSize = True
        '
        '
        '
        Me.ScenarioLabel.BackgroundStyle.Class = ""
        Me.ScenarioLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ScenarioLabel.Location = New System.Drawing.Point(146, 24)
        Me.ScenarioLabel.Name = "ScenarioLabel"
        Me.ScenarioLabel.Size = New System.Drawing.Size(73, 15)
        Me.ScenarioLabel.TabIndex = 4
        Me.ScenarioLabel.Text = "ScenarioLabel"
        '
        'RoundedFloorplanAreaValueLabel
        '
        Me.RoundedFloorplanAreaValueLabel.AutoSize = True
        '
        '
        '
        Me.RoundedFloorplanAreaValueLabel.BackgroundStyle.Class = ""
        Me.RoundedFloorplanAreaValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RoundedFloorplanAreaValueLabel.Location = New System.Drawing.Point(225, 45)
        Me.RoundedFloorplanAreaValueLabel.Name = "RoundedFloorplanAreaValueLabel"
        Me.RoundedFloorplanAreaValueLabel.Size = New System.Drawing.Size(172, 15)
        Me.RoundedFloorplanAreaValueLabel.TabIndex = 3
        Me.RoundedFloorplanAreaValueLabel.Text = "RoundedFloorplanAreaValueLabel"
        '
        'DuctLocationPercentageGroupBox
        '
        Me.DuctLocationPercentageGroupBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DuctLocationPercentageGroupBox.AutoSize = True
        Me.DuctLocationPercentageGroupBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DuctLocationPercentageGroupBox.Controls.Add(Me.PercentLocationTableLayoutPanel)
        Me.DuctLocationPercentageGroupBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.DuctLocationPercentageGroupBox.Location = New System.Drawing.Point(25, 110)
        Me.DuctLocationPercentageGroupBox.Margin = New System.Windows.Forms.Padding(25, 5, 25, 5)
        Me.DuctLocationPercentageGroupBox.MinimumSize = New System.Drawing.Size(325, 0)
        Me.DuctLocationPercentageGroupBox.Name = "DuctLocationPercentageGroupBox"
        Me.DuctLocationPercentageGroupBox.Padding = New System.Windows.Forms.Padding(10, 3, 10, 0)
        Me.DuctLocationPercentageGroupBox.Size = New System.Drawing.Size(395, 176)
        Me.DuctLocationPercentageGroupBox.TabIndex = 2
        Me.DuctLocationPercentageGroupBox.TabStop = False
        Me.DuctLocationPercentageGroupBox.Text = "DuctLocationPercentageGroupBox"
        '
        'PercentLocationTableLayoutPanel
        '
        Me.PercentLocationTableLayoutPanel.AutoSize = True
        Me.PercentLocationTableLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PercentLocationTableLayoutPanel.ColumnCount = 3
        Me.PercentLocationTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PercentLocationTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PercentLocationTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.ConditionedSpaceLabel, 0, 6)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.SupplyPercentageLabel, 1, 0)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.ReturnPercentageLabel, 2, 0)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.AtticPercentageLabel, 0, 1)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.OpenCrawlspaceLabel, 0, 2)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.ClosedCrawlspaceLabel, 0, 3)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.BasementCrawlspaceLabel, 0, 4)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.SupplyUnderSlabLabel, 0, 5)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.AtticPercentageSupplyValueLabel, 1, 1)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.AtticPercentageReturnValueLabel, 2, 1)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.OpenCrawlspaceSupplyValueLabel, 1, 2)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.OpenCrawlspaceReturnValueLabel, 2, 2)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.ClosedCrawlspaceSupplyValueLabel, 1, 3)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.ClosedCrawlspaceReturnValueLabel, 2, 3)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.BasementCrawlspaceSupplyValueLabel, 1, 4)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.BasementCrawlspaceReturnValueLabel, 2, 4)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.SupplyUnderSlabSupplyValueLabel, 1, 5)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.SupplyUnderSlabReturnValueLabel, 2, 5)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.ConditionedSpaceSupplyValueLabel, 1, 6)
        Me.PercentLocationTableLayoutPanel.Controls.Add(Me.ConditionedSpaceReturnValueLabel, 2, 6)
        Me.PercentLocationTableLayoutPanel.Location = New System.Drawing.Point(10, 16)
        Me.PercentLocationTableLayoutPanel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.PercentLocationTableLayoutPanel.Name = "PercentLocationTableLayoutPanel"
        Me.PercentLocationTableLayoutPanel.RowCount = 7
        Me.PercentLocationTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PercentLocationTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PercentLocationTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PercentLocationTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PercentLocationTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PercentLocationTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PercentLocationTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PercentLocationTableLayoutPanel.Size = New System.Drawing.Size(551, 147)
        Me.PercentLocationTableLayoutPanel.TabIndex = 0
        '
        'ConditionedSpaceLabel
        '
        Me.ConditionedSpaceLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConditionedSpaceLabel.AutoSize = True
        '
        '
        '
        Me.ConditionedSpaceLabel.BackgroundStyle.Class = ""
        Me.ConditionedSpaceLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ConditionedSpaceLabel.Location = New System.Drawing.Point(20, 129)
        Me.ConditionedSpaceLabel.Name = "ConditionedSpaceLabel"
        Me.ConditionedSpaceLabel.Size = New System.Drawing.Size(120, 15)
        Me.ConditionedSpaceLabel.TabIndex = 9
        Me.ConditionedSpaceLabel.Text = "ConditionedSpaceLabel"
        '
        'SupplyPercentageLabel
        '
        Me.SupplyPercentageLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.SupplyPercentageLabel.AutoSize = True
        '
        '
        '
        Me.SupplyPercentageLabel.BackgroundStyle.Class = ""
        Me.SupplyPercentageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SupplyPercentageLabel.Location = New System.Drawing.Point(185, 3)
        Me.SupplyPercentageLabel.Name = "SupplyPercentageLabel"
        Me.SupplyPercentageLabel.Size = New System.Drawing.Size(119, 15)
        Me.SupplyPercentageLabel.TabIndex = 2
        Me.SupplyPercentageLabel.Text = "SupplyPercentageLabel"
        '
        'ReturnPercentageLabel
        '
        Me.ReturnPercentageLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ReturnPercentageLabel.AutoSize = True
        '
        '
        '
        Me.ReturnPercentageLabel.BackgroundStyle.Class = ""
        Me.ReturnPercentageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ReturnPercentageLabel.Location = New System.Drawing.Point(389, 3)
        Me.ReturnPercentageLabel.Name = "ReturnPercentageLabel"
        Me.ReturnPercentageLabel.Size = New System.Drawing.Size(119, 15)
        Me.ReturnPercentageLabel.TabIndex = 3
        Me.ReturnPercentageLabel.Text = "ReturnPercentageLabel"
        '
        'AtticPercentageLabel
        '
        Me.AtticPercentageLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AtticPercentageLabel.AutoSize = True
        '
        '
        '
        Me.AtticPercentageLabel.BackgroundStyle.Class = ""
        Me.AtticPercentageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AtticPercentageLabel.Location = New System.Drawing.Point(33, 24)
        Me.AtticPercentageLabel.Name = "AtticPercentageLabel"
        Me.AtticPercentageLabel.Size = New System.Drawing.Size(107, 15)
        Me.AtticPercentageLabel.TabIndex = 4
        Me.AtticPercentageLabel.Text = "AtticPercentageLabel"
        '
        'OpenCrawlspaceLabel
        '
        Me.OpenCrawlspaceLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OpenCrawlspaceLabel.AutoSize = True
        '
        '
        '
        Me.OpenCrawlspaceLabel.BackgroundStyle.Class = ""
        Me.OpenCrawlspaceLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OpenCrawlspaceLabel.Location = New System.Drawing.Point(26, 45)
        Me.OpenCrawlspaceLabel.Name = "OpenCrawlspaceLabel"
        Me.OpenCrawlspaceLabel.Size = New System.Drawing.Size(114, 15)
        Me.OpenCrawlspaceLabel.TabIndex = 5
        Me.OpenCrawlspaceLabel.Text = "OpenCrawlspaceLabel"
        '
        'ClosedCrawlspaceLabel
        '
        Me.ClosedCrawlspaceLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClosedCrawlspaceLabel.AutoSize = True
        '
        '
        '
        Me.ClosedCrawlspaceLabel.BackgroundStyle.Class = ""
        Me.ClosedCrawlspaceLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ClosedCrawlspaceLabel.Location = New System.Drawing.Point(19, 66)
        Me.ClosedCrawlspaceLabel.Name = "ClosedCrawlspaceLabel"
        Me.ClosedCrawlspaceLabel.Size = New System.Drawing.Size(121, 15)
        Me.ClosedCrawlspaceLabel.TabIndex = 6
        Me.ClosedCrawlspaceLabel.Text = "ClosedCrawlspaceLabel"
        '
        'BasementCrawlspaceLabel
        '
        Me.BasementCrawlspaceLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BasementCrawlspaceLabel.AutoSize = True
        '
        '
        '
        Me.BasementCrawlspaceLabel.BackgroundStyle.Class = ""
        Me.BasementCrawlspaceLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementCrawlspaceLabel.Location = New System.Drawing.Point(3, 87)
        Me.BasementCrawlspaceLabel.Name = "BasementCrawlspaceLabel"
        Me.BasementCrawlspaceLabel.Size = New System.Drawing.Size(137, 15)
        Me.BasementCrawlspaceLabel.TabIndex = 7
        Me.BasementCrawlspaceLabel.Text = "BasementCrawlspaceLabel"
        '
        'SupplyUnderSlabLabel
        '
        Me.SupplyUnderSlabLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SupplyUnderSlabLabel.AutoSize = True
        '
        '
        '
        Me.SupplyUnderSlabLabel.BackgroundStyle.Class = ""
        Me.SupplyUnderSlabLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SupplyUnderSlabLabel.Location = New System.Drawing.Point(25, 108)
        Me.SupplyUnderSlabLabel.Name = "SupplyUnderSlabLabel"
        Me.SupplyUnderSlabLabel.Size = New System.Drawing.Size(115, 15)
        Me.SupplyUnderSlabLabel.TabIndex = 8
        Me.SupplyUnderSlabLabel.Text = "SupplyUnderSlabLabel"
        '
        'AtticPercentageSupplyValueLabel
        '
        Me.AtticPercentageSupplyValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.AtticPercentageSupplyValueLabel.AutoSize = True
        '
        '
        '
        Me.AtticPercentageSupplyValueLabel.BackgroundStyle.Class = ""
        Me.AtticPercentageSupplyValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AtticPercentageSupplyValueLabel.Location = New System.Drawing.Point(160, 24)
        Me.AtticPercentageSupplyValueLabel.Name = "AtticPercentageSupplyValueLabel"
        Me.AtticPercentageSupplyValueLabel.Size = New System.Drawing.Size(169, 15)
        Me.AtticPercentageSupplyValueLabel.TabIndex = 10
        Me.AtticPercentageSupplyValueLabel.Text = "AtticPercentageSupplyValueLabel"
        '
        'AtticPercentageReturnValueLabel
        '
        Me.AtticPercentageReturnValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.AtticPercentageReturnValueLabel.AutoSize = True
        '
        '
        '
        Me.AtticPercentageReturnValueLabel.BackgroundStyle.Class = ""
        Me.AtticPercentageReturnValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AtticPercentageReturnValueLabel.Location = New System.Drawing.Point(365, 24)
        Me.AtticPercentageReturnValueLabel.Name = "AtticPercentageReturnValueLabel"
        Me.AtticPercentageReturnValueLabel.Size = New System.Drawing.Size(168, 15)
        Me.AtticPercentageReturnValueLabel.TabIndex = 11
        Me.AtticPercentageReturnValueLabel.Text = "AtticPercentageReturnValueLabel"
        '
        'OpenCrawlspaceSupplyValueLabel
        '
        Me.OpenCrawlspaceSupplyValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.OpenCrawlspaceSupplyValueLabel.AutoSize = True
        '
        '
        '
        Me.OpenCrawlspaceSupplyValueLabel.BackgroundStyle.Class = ""
        Me.OpenCrawlspaceSupplyValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OpenCrawlspaceSupplyValueLabel.Location = New System.Drawing.Point(157, 45)
        Me.OpenCrawlspaceSupplyValueLabel.Name = "OpenCrawlspaceSupplyValueLabel"
        Me.OpenCrawlspaceSupplyValueLabel.Size = New System.Drawing.Size(176, 15)
        Me.OpenCrawlspaceSupplyValueLabel.TabIndex = 12
        Me.OpenCrawlspaceSupplyValueLabel.Text = "OpenCrawlspaceSupplyValueLabel"
        '
        'OpenCrawlspaceReturnValueLabel
        '
        Me.OpenCrawlspaceReturnValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.OpenCrawlspaceReturnValueLabel.AutoSize = True
        '
        '
        '
        Me.OpenCrawlspaceReturnValueLabel.BackgroundStyle.Class = ""
        Me.OpenCrawlspaceReturnValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OpenCrawlspaceReturnValueLabel.Location = New System.Drawing.Point(361, 45)
        Me.OpenCrawlspaceReturnValueLabel.Name = "OpenCrawlspaceReturnValueLabel"
        Me.OpenCrawlspaceReturnValueLabel.Size = New System.Drawing.Size(175, 15)
        Me.OpenCrawlspaceReturnValueLabel.TabIndex = 13
        Me.OpenCrawlspaceReturnValueLabel.Text = "OpenCrawlspaceReturnValueLabel"
        '
        'ClosedCrawlspaceSupplyValueLabel
        '
        Me.ClosedCrawlspaceSupplyValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ClosedCrawlspaceSupplyValueLabel.AutoSize = True
        '
        '
        '
        Me.ClosedCrawlspaceSupplyValueLabel.BackgroundStyle.Class = ""
        Me.ClosedCrawlspaceSupplyValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ClosedCrawlspaceSupplyValueLabel.Location = New System.Drawing.Point(153, 66)
        Me.ClosedCrawlspaceSupplyValueLabel.Name = "ClosedCrawlspaceSupplyValueLabel"
        Me.ClosedCrawlspaceSupplyValueLabel.Size = New System.Drawing.Size(183, 15)
        Me.ClosedCrawlspaceSupplyValueLabel.TabIndex = 14
        Me.ClosedCrawlspaceSupplyValueLabel.Text = "ClosedCrawlspaceSupplyValueLabel"
        '
        'ClosedCrawlspaceReturnValueLabel
        '
        Me.ClosedCrawlspaceReturnValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ClosedCrawlspaceReturnValueLabel.AutoSize = True
        '
        '
        '
        Me.ClosedCrawlspaceReturnValueLabel.BackgroundStyle.Class = ""
        Me.ClosedCrawlspaceReturnValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ClosedCrawlspaceReturnValueLabel.Location = New System.Drawing.Point(357, 66)
        Me.ClosedCrawlspaceReturnValueLabel.Name = "ClosedCrawlspaceReturnValueLabel"
        Me.ClosedCrawlspaceReturnValueLabel.Size = New System.Drawing.Size(183, 15)
        Me.ClosedCrawlspaceReturnValueLabel.TabIndex = 15
        Me.ClosedCrawlspaceReturnValueLabel.Text = "ClosedCrawlspaceReturnValueLabel"
        '
        'BasementCrawlspaceSupplyValueLabel
        '
        Me.BasementCrawlspaceSupplyValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BasementCrawlspaceSupplyValueLabel.AutoSize = True
        '
        '
        '
        Me.BasementCrawlspaceSupplyValueLabel.BackgroundStyle.Class = ""
        Me.BasementCrawlspaceSupplyValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementCrawlspaceSupplyValueLabel.Location = New System.Drawing.Point(146, 87)
        Me.BasementCrawlspaceSupplyValueLabel.Name = "BasementCrawlspaceSupplyValueLabel"
        Me.BasementCrawlspaceSupplyValueLabel.Size = New System.Drawing.Size(198, 15)
        Me.BasementCrawlspaceSupplyValueLabel.TabIndex = 16
        Me.BasementCrawlspaceSupplyValueLabel.Text = "BasementCrawlspaceSupplyValueLabel"
        '
        'BasementCrawlspaceReturnValueLabel
        '
        Me.BasementCrawlspaceReturnValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BasementCrawlspaceReturnValueLabel.AutoSize = True
        '
        '
        '
        Me.BasementCrawlspaceReturnValueLabel.BackgroundStyle.Class = ""
        Me.BasementCrawlspaceReturnValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementCrawlspaceReturnValueLabel.Location = New System.Drawing.Point(350, 87)
        Me.BasementCrawlspaceReturnValueLabel.Name = "BasementCrawlspaceReturnValueLabel"
        Me.BasementCrawlspaceReturnValueLabel.Size = New System.Drawing.Size(198, 15)
        Me.BasementCrawlspaceReturnValueLabel.TabIndex = 17
        Me.BasementCrawlspaceReturnValueLabel.Text = "BasementCrawlspaceReturnValueLabel"
        '
        'SupplyUnderSlabSupplyValueLabel
        '
        Me.SupplyUnderSlabSupplyValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.SupplyUnderSlabSupplyValueLabel.AutoSize = True
        '
        '
        '
        Me.SupplyUnderSlabSupplyValueLabel.BackgroundStyle.Class = ""
        Me.SupplyUnderSlabSupplyValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SupplyUnderSlabSupplyValueLabel.Location = New System.Drawing.Point(156, 108)
        Me.SupplyUnderSlabSupplyValueLabel.Name = "SupplyUnderSlabSupplyValueLabel"
        Me.SupplyUnderSlabSupplyValueLabel.Size = New System.Drawing.Size(177, 15)
        Me.SupplyUnderSlabSupplyValueLabel.TabIndex = 18
        Me.SupplyUnderSlabSupplyValueLabel.Text = "SupplyUnderSlabSupplyValueLabel"
        '
        'SupplyUnderSlabReturnValueLabel
        '
        Me.SupplyUnderSlabReturnValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.SupplyUnderSlabReturnValueLabel.AutoSize = True
        '
        '
        '
        Me.SupplyUnderSlabReturnValueLabel.BackgroundStyle.Class = ""
        Me.SupplyUnderSlabReturnValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SupplyUnderSlabReturnValueLabel.Location = New System.Drawing.Point(361, 108)
        Me.SupplyUnderSlabReturnValueLabel.Name = "SupplyUnderSlabReturnValueLabel"
        Me.SupplyUnderSlabReturnValueLabel.Size = New System.Drawing.Size(176, 15)
        Me.SupplyUnderSlabReturnValueLabel.TabIndex = 19
        Me.SupplyUnderSlabReturnValueLabel.Text = "SupplyUnderSlabReturnValueLabel"
        '
        'ConditionedSpaceSupplyValueLabel
        '
        Me.ConditionedSpaceSupplyValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ConditionedSpaceSupplyValueLabel.AutoSize = True
        '
        '
        '
        Me.ConditionedSpaceSupplyValueLabel.BackgroundStyle.Class = ""
        Me.ConditionedSpaceSupplyValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ConditionedSpaceSupplyValueLabel.Location = New System.Drawing.Point(154, 129)
        Me.ConditionedSpaceSupplyValueLabel.Name = "ConditionedSpaceSupplyValueLabel"
        Me.ConditionedSpaceSupplyValueLabel.Size = New System.Drawing.Size(181, 15)
        Me.ConditionedSpaceSupplyValueLabel.TabIndex = 20
        Me.ConditionedSpaceSupplyValueLabel.Text = "ConditionedSpaceSupplyValueLabel"
        '
        'ConditionedSpaceReturnValueLabel
        '
        Me.ConditionedSpaceReturnValueLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ConditionedSpaceReturnValueLabel.AutoSize = True
        '
        '
        '
        Me.ConditionedSpaceReturnValueLabel.BackgroundStyle.Class = ""
        Me.ConditionedSpaceReturnValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ConditionedSpaceReturnValueLabel.Location = New System.Drawing.Point(358, 129)
        Me.ConditionedSpaceReturnValueLabel.Name = "ConditionedSpaceReturnValueLabel"
        Me.ConditionedSpaceReturnValueLabel.Size = New System.Drawing.Size(181, 15)
        Me.ConditionedSpaceReturnValueLabel.TabIndex = 21
        Me.ConditionedSpaceReturnValueLabel.Text = "ConditionedSpaceReturnValueLabel"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.EditDuctSystemLinkLabel, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.DeleteDuctSystemLinkLabel, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(807, 29)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(83, 13)
        Me.TableLayoutPanel3.TabIndex = 5
        '
        'EditDuctSystemLinkLabel
        '
        Me.EditDuctSystemLinkLabel.AutoSize = True
        Me.EditDuctSystemLinkLabel.Location = New System.Drawing.Point(5, 0)
        Me.EditDuctSystemLinkLabel.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.EditDuctSystemLinkLabel.Name = "EditDuctSystemLinkLabel"
        Me.EditDuctSystemLinkLabel.Size = New System.Drawing.Size(25, 13)
        Me.EditDuctSystemLinkLabel.TabIndex = 1
        Me.EditDuctSystemLinkLabel.TabStop = True
        Me.EditDuctSystemLinkLabel.Text = "Edit"
        '
        'DeleteDuctSystemLinkLabel
        '
        Me.DeleteDuctSystemLinkLabel.AutoSize = True
        Me.DeleteDuctSystemLinkLabel.Location = New System.Drawing.Point(40, 0)
        Me.DeleteDuctSystemLinkLabel.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.DeleteDuctSystemLinkLabel.Name = "DeleteDuctSystemLinkLabel"
        Me.DeleteDuctSystemLinkLabel.Size = New System.Drawing.Size(38, 13)
        Me.DeleteDuctSystemLinkLabel.TabIndex = 0
        Me.DeleteDuctSystemLinkLabel.TabStop = True
        Me.DeleteDuctSystemLinkLabel.Text = "Delete"
        '
        'DuctSystemNameLabel
        '
        Me.DuctSystemNameLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.DuctSystemNameLabel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DuctSystemNameLabel.BackgroundStyle.BorderBottomColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.DuctSystemNameLabel.BackgroundStyle.BorderBottomWidth = 2
        Me.DuctSystemNameLabel.BackgroundStyle.Class = ""
        Me.DuctSystemNameLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MainTableLayoutPanel.SetColumnSpan(Me.DuctSystemNameLabel, 2)
        Me.DuctSystemNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuctSystemNameLabel.Location = New System.Drawing.Point(3, 3)
        Me.DuctSystemNameLabel.Name = "DuctSystemNameLabel"
        Me.DuctSystemNameLabel.Size = New System.Drawing.Size(884, 23)
        Me.DuctSystemNameLabel.TabIndex = 20
        Me.DuctSystemNameLabel.Text = "DuctSystemNameLabel"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.SeasonalResultsPanel, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.NonCalcsWarningPanel, 0, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(448, 108)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(439, 301)
        Me.TableLayoutPanel5.TabIndex = 21
        '
        'SeasonalResultsPanel
        '
        Me.SeasonalResultsPanel.AutoSize = True
        Me.SeasonalResultsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SeasonalResultsPanel.ColumnCount = 2
        Me.SeasonalResultsPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SeasonalResultsPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SeasonalResultsPanel.Controls.Add(Me.DuctSystemAreaSupplyLabel, 0, 0)
        Me.SeasonalResultsPanel.Controls.Add(Me.DuctSystemAreaReturnLabel, 0, 1)
        Me.SeasonalResultsPanel.Controls.Add(Me.HeatingFactorLabel, 0, 2)
        Me.SeasonalResultsPanel.Controls.Add(Me.HeatingFactorValueLabel, 1, 2)
        Me.SeasonalResultsPanel.Controls.Add(Me.TableLayoutPanel1, 1, 0)
        Me.SeasonalResultsPanel.Controls.Add(Me.TableLayoutPanel4, 1, 1)
        Me.SeasonalResultsPanel.Controls.Add(Me.LatentFactorLabel, 0, 4)
        Me.SeasonalResultsPanel.Controls.Add(Me.CoolingFactorLabel, 0, 3)
        Me.SeasonalResultsPanel.Controls.Add(Me.CoolingFactorValueLabel, 1, 3)
        Me.SeasonalResultsPanel.Controls.Add(Me.LatentFactorValueLabel, 1, 4)
        Me.SeasonalResultsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SeasonalResultsPanel.Location = New System.Drawing.Point(0, 0)
        Me.SeasonalResultsPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SeasonalResultsPanel.Name = "SeasonalResultsPanel"
        Me.SeasonalResultsPanel.RowCount = 5
        Me.SeasonalResultsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SeasonalResultsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SeasonalResultsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SeasonalResultsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SeasonalResultsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SeasonalResultsPanel.Size = New System.Drawing.Size(439, 105)
        Me.SeasonalResultsPanel.TabIndex = 3
        '
        'DuctSystemAreaSupplyLabel
        '
        Me.DuctSystemAreaSupplyLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DuctSystemAreaSupplyLabel.AutoSize = True
        '
        '
        '
        Me.DuctSystemAreaSupplyLabel.BackgroundStyle.Class = ""
        Me.DuctSystemAreaSupplyLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DuctSystemAreaSupplyLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DuctSystemAreaSupplyLabel.Location = New System.Drawing.Point(70, 3)
        Me.DuctSystemAreaSupplyLabel.Name = "DuctSystemAreaSupplyLabel"
        Me.DuctSystemAreaSupplyLabel.Size = New System.Drawing.Size(146, 15)
        Me.DuctSystemAreaSupplyLabel.TabIndex = 3
        Me.DuctSystemAreaSupplyLabel.Text = "DuctSystemAreaSupplyLabel"
        '
        'DuctSystemAreaReturnLabel
        '
        Me.DuctSystemAreaReturnLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DuctSystemAreaReturnLabel.AutoSize = True
        '
        '
        '
        Me.DuctSystemAreaReturnLabel.BackgroundStyle.Class = ""
        Me.DuctSystemAreaReturnLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DuctSystemAreaReturnLabel.Location = New System.Drawing.Point(71, 24)
        Me.DuctSystemAreaReturnLabel.Name = "DuctSystemAreaReturnLabel"
        Me.DuctSystemAreaReturnLabel.Size = New System.Drawing.Size(145, 15)
        Me.DuctSystemAreaReturnLabel.TabIndex = 4
        Me.DuctSystemAreaReturnLabel.Text = "DuctSystemAreaReturnLabel"
        '
        'HeatingFactorLabel
        '
        Me.HeatingFactorLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeatingFactorLabel.AutoSize = True
        '
        '
        '
        Me.HeatingFactorLabel.BackgroundStyle.Class = ""
        Me.HeatingFactorLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingFactorLabel.Location = New System.Drawing.Point(117, 45)
        Me.HeatingFactorLabel.Name = "HeatingFactorLabel"
        Me.HeatingFactorLabel.Size = New System.Drawing.Size(99, 15)
        Me.HeatingFactorLabel.TabIndex = 5
        Me.HeatingFactorLabel.Text = "HeatingFactorLabel"
        '
        'HeatingFactorValueLabel
        '
        Me.HeatingFactorValueLabel.AutoSize = True
        '
        '
        '
        Me.HeatingFactorValueLabel.BackgroundStyle.Class = ""
        Me.HeatingFactorValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HeatingFactorValueLabel.Location = New System.Drawing.Point(222, 45)
        Me.HeatingFactorValueLabel.Name = "HeatingFactorValueLabel"
        Me.HeatingFactorValueLabel.Size = New System.Drawing.Size(127, 15)
        Me.HeatingFactorValueLabel.TabIndex = 13
        Me.HeatingFactorValueLabel.Text = "HeatingFactorValueLabel"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.UserSuppliedDuctSupplyLabel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DuctSystemAreaSupplyValueLabel, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(219, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(204, 21)
        Me.TableLayoutPanel1.TabIndex = 21
        '
        'UserSuppliedDuctSupplyLabel
        '
        Me.UserSuppliedDuctSupplyLabel.AutoSize = True
        '
        '
        '
        Me.UserSuppliedDuctSupplyLabel.BackgroundStyle.Class = ""
        Me.UserSuppliedDuctSupplyLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UserSuppliedDuctSupplyLabel.Location = New System.Drawing.Point(49, 3)
        Me.UserSuppliedDuctSupplyLabel.Name = "UserSuppliedDuctSupplyLabel"
        Me.UserSuppliedDuctSupplyLabel.Size = New System.Drawing.Size(152, 15)
        Me.UserSuppliedDuctSupplyLabel.TabIndex = 12
        Me.UserSuppliedDuctSupplyLabel.Text = "UserSuppliedDuctSupplyLabel"
        '
        'DuctSystemAreaSupplyValueLabel
        '
        '
        '
        '
        Me.DuctSystemAreaSupplyValueLabel.BackgroundStyle.Class = ""
        Me.DuctSystemAreaSupplyValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DuctSystemAreaSupplyValueLabel.Location = New System.Drawing.Point(3, 3)
        Me.DuctSystemAreaSupplyValueLabel.Name = "DuctSystemAreaSupplyValueLabel"
        Me.DuctSystemAreaSupplyValueLabel.Size = New System.Drawing.Size(40, 15)
        Me.DuctSystemAreaSupplyValueLabel.TabIndex = 11
        Me.DuctSystemAreaSupplyValueLabel.Text = "DuctSystemAreaSupplyValueLabel"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.UserSuppliedDuctReturnLabel, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.DuctSystemAreaReturnValueLabel, 0, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(219, 21)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(203, 21)
        Me.TableLayoutPanel4.TabIndex = 21
        '
        'UserSuppliedDuctReturnLabel
        '
        Me.UserSuppliedDuctReturnLabel.AutoSize = True
        '
        '
        '
        Me.UserSuppliedDuctReturnLabel.BackgroundStyle.Class = ""
        Me.UserSuppliedDuctReturnLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UserSuppliedDuctReturnLabel.Location = New System.Drawing.Point(49, 3)
        Me.UserSuppliedDuctReturnLabel.Name = "UserSuppliedDuctReturnLabel"
        Me.UserSuppliedDuctReturnLabel.Size = New System.Drawing.Size(151, 15)
        Me.UserSuppliedDuctReturnLabel.TabIndex = 13
        Me.UserSuppliedDuctReturnLabel.Text = "UserSuppliedDuctReturnLabel"
        '
        'DuctSystemAreaReturnValueLabel
        '
        '
        '
        '
        Me.DuctSystemAreaReturnValueLabel.BackgroundStyle.Class = ""
        Me.DuctSystemAreaReturnValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DuctSystemAreaReturnValueLabel.Location = New System.Drawing.Point(3, 3)
        Me.DuctSystemAreaReturnValueLabel.Name = "DuctSystemAreaReturnValueLabel"
        Me.DuctSystemAreaReturnValueLabel.Size = New System.Drawing.Size(40, 15)
        Me.DuctSystemAreaReturnValueLabel.TabIndex = 12
        Me.DuctSystemAreaReturnValueLabel.Text = "DuctSystemAreaReturnValueLabel"
        '
        'LatentFactorLabel
        '
        Me.LatentFactorLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LatentFactorLabel.AutoSize = True
        '
        '
        '
        Me.LatentFactorLabel.BackgroundStyle.Class = ""
        Me.LatentFactorLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LatentFactorLabel.Location = New System.Drawing.Point(125, 87)
        Me.LatentFactorLabel.Name = "LatentFactorLabel"
        Me.LatentFactorLabel.Size = New System.Drawing.Size(91, 15)
        Me.LatentFactorLabel.TabIndex = 6
        Me.LatentFactorLabel.Text = "LatentFactorLabel"
        '
        'CoolingFactorLabel
        '
        Me.CoolingFactorLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CoolingFactorLabel.AutoSize = True
        '
        '
        '
        Me.CoolingFactorLabel.BackgroundStyle.Class = ""
        Me.CoolingFactorLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingFactorLabel.Location = New System.Drawing.Point(118, 66)
        Me.CoolingFactorLabel.Name = "CoolingFactorLabel"
        Me.CoolingFactorLabel.Size = New System.Drawing.Size(98, 15)
        Me.CoolingFactorLabel.TabIndex = 7
        Me.CoolingFactorLabel.Text = "CoolingFactorLabel"
        '
        'CoolingFactorValueLabel
        '
        Me.CoolingFactorValueLabel.AutoSize = True
        '
        '
        '
        Me.CoolingFactorValueLabel.BackgroundStyle.Class = ""
        Me.CoolingFactorValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoolingFactorValueLabel.Location = New System.Drawing.Point(222, 66)
        Me.CoolingFactorValueLabel.Name = "CoolingFactorValueLabel"
        Me.CoolingFactorValueLabel.Size = New System.Drawing.Size(126, 15)
        Me.CoolingFactorValueLabel.TabIndex = 15
        Me.CoolingFactorValueLabel.Text = "CoolingFactorValueLabel"
        '
        'LatentFactorValueLabel
        '
        Me.LatentFactorValueLabel.AutoSize = True
        '
        '
        '
        Me.LatentFactorValueLabel.BackgroundStyle.Class = ""
        Me.LatentFactorValueLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LatentFactorValueLabel.Location = New System.Drawing.Point(222, 87)
        Me.LatentFactorValueLabel.Name = "LatentFactorValueLabel"
        Me.LatentFactorValueLabel.Size = New System.Drawing.Size(119, 15)
        Me.LatentFactorValueLabel.TabIndex = 14
        Me.LatentFactorValueLabel.Text = "LatentFactorValueLabel"
        '
        'NonCalcsWarningPanel
        '
        Me.NonCalcsWarningPanel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.NonCalcsWarningPanel.AutoSize = True
        Me.NonCalcsWarningPanel.ColumnCount = 2
        Me.NonCalcsWarningPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.NonCalcsWarningPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.NonCalcsWarningPanel.Controls.Add(Me.WarningImage, 0, 0)
        Me.NonCalcsWarningPanel.Controls.Add(Me.TableLayoutPanel6, 1, 0)
        Me.NonCalcsWarningPanel.Location = New System.Drawing.Point(63, 105)
        Me.NonCalcsWarningPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.NonCalcsWarningPanel.Name = "NonCalcsWarningPanel"
        Me.NonCalcsWarningPanel.RowCount = 1
        Me.NonCalcsWarningPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.NonCalcsWarningPanel.Size = New System.Drawing.Size(312, 82)
        Me.NonCalcsWarningPanel.TabIndex = 4
        '
        'WarningImage
        '
        Me.WarningImage.Location = New System.Drawing.Point(0, 2)
        Me.WarningImage.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.WarningImage.Name = "WarningImage"
        Me.WarningImage.Size = New System.Drawing.Size(16, 24)
        Me.WarningImage.TabIndex = 0
        Me.WarningImage.TabStop = False
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.AutoSize = True
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.Controls.Add(Me.NoForcedAirWarning, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.AutoCalcWarningPanel, 0, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(16, 0)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 2
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(296, 82)
        Me.TableLayoutPanel6.TabIndex = 22
        '
        'NoForcedAirWarning
        '
        Me.NoForcedAirWarning.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.NoForcedAirWarning.ColumnCount = 1
        Me.NoForcedAirWarning.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 290.0!))
        Me.NoForcedAirWarning.Controls.Add(Me.Label6, 0, 0)
        Me.NoForcedAirWarning.Location = New System.Drawing.Point(3, 44)
        Me.NoForcedAirWarning.Name = "NoForcedAirWarning"
        Me.NoForcedAirWarning.RowCount = 1
        Me.NoForcedAirWarning.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.NoForcedAirWarning.Size = New System.Drawing.Size(290, 35)
        Me.NoForcedAirWarning.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(278, 26)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Warning: None of the rooms are specified to have forced air heating. Calculated r" & _
            "esults are not available."
        '
        'AutoCalcWarningPanel
        '
        Me.AutoCalcWarningPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AutoCalcWarningPanel.ColumnCount = 3
        Me.AutoCalcWarningPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 148.0!))
        Me.AutoCalcWarningPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.AutoCalcWarningPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.AutoCalcWarningPanel.Controls.Add(Me.Label4, 2, 1)
        Me.AutoCalcWarningPanel.Controls.Add(Me.Label3, 0, 1)
        Me.AutoCalcWarningPanel.Controls.Add(Me.Label2, 0, 0)
        Me.AutoCalcWarningPanel.Controls.Add(Me.LinkLabelUpdate, 1, 1)
        Me.AutoCalcWarningPanel.Location = New System.Drawing.Point(3, 3)
        Me.AutoCalcWarningPanel.Name = "AutoCalcWarningPanel"
        Me.AutoCalcWarningPanel.RowCount = 2
        Me.AutoCalcWarningPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AutoCalcWarningPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AutoCalcWarningPanel.Size = New System.Drawing.Size(290, 35)
        Me.AutoCalcWarningPanel.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(188, 13)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "the calculations."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 13)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "see up to date results, please"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.AutoCalcWarningPanel.SetColumnSpan(Me.Label2, 3)
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(257, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Warning: Auto Calculations are currently disabled. To"
        '
        'LinkLabelUpdate
        '
        Me.LinkLabelUpdate.AutoSize = True
        Me.LinkLabelUpdate.Location = New System.Drawing.Point(148, 13)
        Me.LinkLabelUpdate.Margin = New System.Windows.Forms.Padding(0)
        Me.LinkLabelUpdate.Name = "LinkLabelUpdate"
        Me.LinkLabelUpdate.Size = New System.Drawing.Size(40, 13)
        Me.LinkLabelUpdate.TabIndex = 3
        Me.LinkLabelUpdate.TabStop = True
        Me.LinkLabelUpdate.Text = "update"
        '
        'ToolTipRiserDrops
        '
        Me.ToolTipRiserDrops.AutomaticDelay = 50
        Me.ToolTipRiserDrops.AutoPopDelay = 10000
        Me.ToolTipRiserDrops.InitialDelay = 50
        Me.ToolTipRiserDrops.ReshowDelay = 10
        '
        'DuctSystemDisplayControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.MainTableLayoutPanel)
        Me.Name = "DuctSystemDisplayControl"
        Me.Size = New System.Drawing.Size(890, 412)
        Me.MainTableLayoutPanel.ResumeLayout(False)
        Me.MainTableLayoutPanel.PerformLayout()
        Me.FloorPlanTableLayoutPanel.ResumeLayout(False)
        Me.FloorPlanTableLayoutPanel.PerformLayout()
        Me.DuctLocationPercentageGroupBox.ResumeLayout(False)
        Me.DuctLocationPercentageGroupBox.PerformLayout()
        Me.PercentLocationTableLayoutPanel.ResumeLayout(False)
        Me.PercentLocationTableLayoutPanel.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.SeasonalResultsPanel.ResumeLayout(False)
        Me.SeasonalResultsPanel.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.NonCalcsWarningPanel.ResumeLayout(False)
        Me.NonCalcsWarningPanel.PerformLayout()
        CType(Me.WarningImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.NoForcedAirWarning.ResumeLayout(False)
        Me.NoForcedAirWarning.PerformLayout()
        Me.AutoCalcWarningPanel.ResumeLayout(False)
        Me.AutoCalcWarningPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DuctSystemDetailsColumnSplitter As LoopCAD.EvenSplitColumn.EvenSplitColumnControl
    Private WithEvents MainTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FloorplanLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents FloorPlanTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Private WithEvents RoundedFloorPlanAreaLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents DuctLocationPercentageGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents PercentLocationTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Private WithEvents ConditionedSpaceLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents SupplyPercentageLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents ReturnPercentageLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents AtticPercentageLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents OpenCrawlspaceLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents ClosedCrawlspaceLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents BasementCrawlspaceLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents SupplyUnderSlabLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents SeasonalResultsPanel As System.Windows.Forms.TableLayoutPanel
    Private WithEvents CoolingFactorLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents DuctSystemAreaSupplyLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents DuctSystemAreaReturnLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents HeatingFactorLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents LatentFactorLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents EditDuctSystemLinkLabel As System.Windows.Forms.LinkLabel
    Private WithEvents DeleteDuctSystemLinkLabel As System.Windows.Forms.LinkLabel
    Private WithEvents DuctSystemNameLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents RoundedFloorplanAreaValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents FlooplanValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents AtticPercentageSupplyValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents AtticPercentageReturnValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents OpenCrawlspaceSupplyValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents OpenCrawlspaceReturnValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents ClosedCrawlspaceSupplyValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents ClosedCrawlspaceReturnValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents BasementCrawlspaceSupplyValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents BasementCrawlspaceReturnValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents SupplyUnderSlabSupplyValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents SupplyUnderSlabReturnValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents ConditionedSpaceSupplyValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents ConditionedSpaceReturnValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents CoolingFactorValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents DuctSystemAreaSupplyValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents DuctSystemAreaReturnValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents HeatingFactorValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents LatentFactorValueLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents ScenarioLabelValue As DevComponents.DotNetBar.LabelX
    Private WithEvents ScenarioLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents UserSuppliedDuctSupplyLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Private WithEvents UserSuppliedDuctReturnLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents NonCalcsWarningPanel As TableLayoutPanel
    Friend WithEvents WarningImage As PictureBox
    Friend WithEvents AutoCalcWarningPanel As TableLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents LinkLabelUpdate As LinkLabel
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents NoForcedAirWarning As TableLayoutPanel
    Friend WithEvents Label6 As Label
    Friend WithEvents ToolTipRiserDrops As ToolTip
End Class
End Namespace
