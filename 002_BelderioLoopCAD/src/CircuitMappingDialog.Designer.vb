<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CircuitMappingDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CircuitMappingDialog))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ButtonTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.Settings = New System.Windows.Forms.TabPage()
        Me.PercentLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SafetyPercentDoubleInput = New DevComponents.Editors.DoubleInput()
        Me.SafetyPercentLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Calculate_ButtonSettings = New System.Windows.Forms.Button()
        Me.MapFPIndividuallyCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ProjectOptionsPage = New System.Windows.Forms.TabPage()
        Me.Calculate_Button = New System.Windows.Forms.Button()
        Me.TubeTypesGridView = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.ResultsPage = New System.Windows.Forms.TabPage()
        Me.EditMappingButton = New System.Windows.Forms.Button()
        Me.ExpandLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ProgressBar = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.CollapseLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TubeTypesLabel = New DevComponents.DotNetBar.LabelX()
        Me.ResultsTitleText = New DevComponents.DotNetBar.LabelX()
        Me.ResultsAdvTree = New DevComponents.AdvTree.AdvTree()
        Me.Node = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle = New DevComponents.DotNetBar.ElementStyle()
        Me.TubeTypeItemPanel = New DevComponents.DotNetBar.ItemPanel()
        Me.SummaryLabel = New DevComponents.DotNetBar.LabelX()
        Me.SummaryTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.TotalWastePercentValLabel = New DevComponents.DotNetBar.LabelX()
        Me.NumCoilsValLabel = New DevComponents.DotNetBar.LabelX()
        Me.TotalWasteValLabel = New DevComponents.DotNetBar.LabelX()
        Me.TotalCircuitLengthValLabel = New DevComponents.DotNetBar.LabelX()
        Me.TotalCircuitLengthLabel = New DevComponents.DotNetBar.LabelX()
        Me.TotalCoilLengthValLabel = New DevComponents.DotNetBar.LabelX()
        Me.TotalCoilLengthLabel = New DevComponents.DotNetBar.LabelX()
        Me.LengthUnusedLabel = New DevComponents.DotNetBar.LabelX()
        Me.NumberCoilsLabel = New DevComponents.DotNetBar.LabelX()
        Me.NumCircuitsValLabel = New DevComponents.DotNetBar.LabelX()
        Me.NumberCircuitsLabel = New DevComponents.DotNetBar.LabelX()
        Me.TotalWastePercentLabel = New DevComponents.DotNetBar.LabelX()
        Me.Calculate_Button_Results = New System.Windows.Forms.Button()
        Me.BackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.DlgButtonHelp = New System.Windows.Forms.Button()
        Me.BelderioHelpProvider1 = New Belderio.UI.BelderioHelpProvider()
        Me.CoilPercentDescriptionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ButtonTableLayoutPanel.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.Settings.SuspendLayout()
        CType(Me.SafetyPercentDoubleInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProjectOptionsPage.SuspendLayout()
        CType(Me.TubeTypesGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ResultsPage.SuspendLayout()
        CType(Me.ResultsAdvTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SummaryTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonTableLayoutPanel
        '
        Me.ButtonTableLayoutPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonTableLayoutPanel.CausesValidation = False
        Me.ButtonTableLayoutPanel.ColumnCount = 2
        Me.ButtonTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ButtonTableLayoutPanel.Controls.Add(Me.OK_Button, 0, 0)
        Me.ButtonTableLayoutPanel.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.ButtonTableLayoutPanel.Location = New System.Drawing.Point(825, 432)
        Me.ButtonTableLayoutPanel.Name = "ButtonTableLayoutPanel"
        Me.ButtonTableLayoutPanel.RowCount = 1
        Me.ButtonTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonTableLayoutPanel.Size = New System.Drawing.Size(146, 29)
        Me.ButtonTableLayoutPanel.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.CausesValidation = False
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "Cancel"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.Settings)
        Me.TabControl.Controls.Add(Me.ProjectOptionsPage)
        Me.TabControl.Controls.Add(Me.ResultsPage)
        Me.TabControl.HotTrack = True
        Me.TabControl.Location = New System.Drawing.Point(12, 12)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(959, 418)
        Me.TabControl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl.TabIndex = 0
        '
        'Settings
        '
        Me.Settings.Controls.Add(Me.CoilPercentDescriptionLabelX)
        Me.Settings.Controls.Add(Me.PercentLabelX)
        Me.Settings.Controls.Add(Me.SafetyPercentDoubleInput)
        Me.Settings.Controls.Add(Me.SafetyPercentLabelX)
        Me.Settings.Controls.Add(Me.Calculate_ButtonSettings)
        Me.Settings.Controls.Add(Me.MapFPIndividuallyCheckBoxX)
        Me.Settings.Location = New System.Drawing.Point(4, 22)
        Me.Settings.Name = "Settings"
        Me.Settings.Padding = New System.Windows.Forms.Padding(3)
        Me.Settings.Size = New System.Drawing.Size(951, 392)
        Me.Settings.TabIndex = 3
        Me.Settings.Text = "Settings"
        Me.Settings.UseVisualStyleBackColor = True
        '
        'PercentLabelX
        '
        '
        '
        '
        Me.PercentLabelX.BackgroundStyle.Class = ""
        Me.PercentLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PercentLabelX.Location = New System.Drawing.Point(193, 47)
        Me.PercentLabelX.Name = "PercentLabelX"
        Me.PercentLabelX.Size = New System.Drawing.Size(34, 26)
        Me.PercentLabelX.TabIndex = 9
        Me.PercentLabelX.Text = "%"
        '
        'SafetyPercentDoubleInput
        '
        '
        '
        '
        Me.SafetyPercentDoubleInput.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.SafetyPercentDoubleInput.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SafetyPercentDoubleInput.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.SafetyPercentDoubleInput.DisplayFormat = "0.##"
        Me.SafetyPercentDoubleInput.Increment = 1.0R
        Me.SafetyPercentDoubleInput.Location = New System.Drawing.Point(106, 50)
        Me.SafetyPercentDoubleInput.MaxValue = 75R
        Me.SafetyPercentDoubleInput.MinValue = 0R
        Me.SafetyPercentDoubleInput.Name = "SafetyPercentDoubleInput"
        Me.SafetyPercentDoubleInput.ShowUpDown = True
        Me.SafetyPercentDoubleInput.Size = New System.Drawing.Size(80, 20)
        Me.SafetyPercentDoubleInput.TabIndex = 8
        '
        'SafetyPercentLabelX
        '
        '
        '
        '
        Me.SafetyPercentLabelX.BackgroundStyle.Class = ""
        Me.SafetyPercentLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SafetyPercentLabelX.Location = New System.Drawing.Point(6, 49)
        Me.SafetyPercentLabelX.Name = "SafetyPercentLabelX"
        Me.SafetyPercentLabelX.Size = New System.Drawing.Size(96, 23)
        Me.SafetyPercentLabelX.TabIndex = 7
        Me.SafetyPercentLabelX.Text = "Coil Safety Factor:"
        '
        'Calculate_ButtonSettings
        '
        Me.Calculate_ButtonSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Calculate_ButtonSettings.Image = CType(resources.GetObject("Calculate_ButtonSettings.Image"), System.Drawing.Image)
        Me.Calculate_ButtonSettings.Location = New System.Drawing.Point(812, 359)
        Me.Calculate_ButtonSettings.Name = "Calculate_ButtonSettings"
        Me.Calculate_ButtonSettings.Size = New System.Drawing.Size(126, 28)
        Me.Calculate_ButtonSettings.TabIndex = 6
        Me.Calculate_ButtonSettings.Text = "Calculate"
        Me.Calculate_ButtonSettings.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Calculate_ButtonSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Calculate_ButtonSettings.UseVisualStyleBackColor = True
        '
        'MapFPIndividuallyCheckBoxX
        '
        '
        '
        '
        Me.MapFPIndividuallyCheckBoxX.BackgroundStyle.Class = ""
        Me.MapFPIndividuallyCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MapFPIndividuallyCheckBoxX.Location = New System.Drawing.Point(6, 20)
        Me.MapFPIndividuallyCheckBoxX.Name = "MapFPIndividuallyCheckBoxX"
        Me.MapFPIndividuallyCheckBoxX.Size = New System.Drawing.Size(261, 23)
        Me.MapFPIndividuallyCheckBoxX.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MapFPIndividuallyCheckBoxX.TabIndex = 5
        Me.MapFPIndividuallyCheckBoxX.Text = "Map floorplans individually"
        '
        'ProjectOptionsPage
        '
        Me.ProjectOptionsPage.Controls.Add(Me.Calculate_Button)
        Me.ProjectOptionsPage.Controls.Add(Me.TubeTypesGridView)
        Me.ProjectOptionsPage.Location = New System.Drawing.Point(4, 22)
        Me.ProjectOptionsPage.Name = "ProjectOptionsPage"
        Me.ProjectOptionsPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ProjectOptionsPage.Size = New System.Drawing.Size(951, 392)
        Me.ProjectOptionsPage.TabIndex = 1
        Me.ProjectOptionsPage.Text = "Coil Options"
        Me.ProjectOptionsPage.UseVisualStyleBackColor = True
        '
        'Calculate_Button
        '
        Me.Calculate_Button.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Calculate_Button.Image = CType(resources.GetObject("Calculate_Button.Image"), System.Drawing.Image)
        Me.Calculate_Button.Location = New System.Drawing.Point(812, 359)
        Me.Calculate_Button.Name = "Calculate_Button"
        Me.Calculate_Button.Size = New System.Drawing.Size(126, 28)
        Me.Calculate_Button.TabIndex = 3
        Me.Calculate_Button.Text = "Calculate"
        Me.Calculate_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Calculate_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Calculate_Button.UseVisualStyleBackColor = True
        '
        'TubeTypesGridView
        '
        Me.TubeTypesGridView.AllowUserToAddRows = False
        Me.TubeTypesGridView.AllowUserToDeleteRows = False
        Me.TubeTypesGridView.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TubeTypesGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TubeTypesGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TubeTypesGridView.DefaultCellStyle = DataGridViewCellStyle2
        Me.TubeTypesGridView.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.TubeTypesGridView.Location = New System.Drawing.Point(13, 13)
        Me.TubeTypesGridView.Name = "TubeTypesGridView"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TubeTypesGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.TubeTypesGridView.Size = New System.Drawing.Size(925, 342)
        Me.TubeTypesGridView.TabIndex = 1
        '
        'ResultsPage
        '
        Me.ResultsPage.Controls.Add(Me.EditMappingButton)
        Me.ResultsPage.Controls.Add(Me.ExpandLabelX)
        Me.ResultsPage.Controls.Add(Me.ProgressBar)
        Me.ResultsPage.Controls.Add(Me.CollapseLabelX)
        Me.ResultsPage.Controls.Add(Me.TubeTypesLabel)
        Me.ResultsPage.Controls.Add(Me.ResultsTitleText)
        Me.ResultsPage.Controls.Add(Me.ResultsAdvTree)
        Me.ResultsPage.Controls.Add(Me.TubeTypeItemPanel)
        Me.ResultsPage.Controls.Add(Me.SummaryLabel)
        Me.ResultsPage.Controls.Add(Me.SummaryTableLayoutPanel)
        Me.ResultsPage.Controls.Add(Me.Calculate_Button_Results)
        Me.ResultsPage.Location = New System.Drawing.Point(4, 22)
        Me.ResultsPage.Name = "ResultsPage"
        Me.ResultsPage.Size = New System.Drawing.Size(951, 392)
        Me.ResultsPage.TabIndex = 2
        Me.ResultsPage.Text = "Results"
        Me.ResultsPage.UseVisualStyleBackColor = True
        '
        'EditMappingButton
        '
        Me.EditMappingButton.Location = New System.Drawing.Point(766, 261)
        Me.EditMappingButton.Name = "EditMappingButton"
        Me.EditMappingButton.Size = New System.Drawing.Size(149, 29)
        Me.EditMappingButton.TabIndex = 28
        Me.EditMappingButton.Text = "Edit Mapping..."
        Me.EditMappingButton.UseVisualStyleBackColor = True
        '
        'ExpandLabelX
        '
        Me.ExpandLabelX.AutoSize = True
        '
        '
        '
        Me.ExpandLabelX.BackgroundStyle.Class = ""
        Me.ExpandLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ExpandLabelX.Location = New System.Drawing.Point(170, 368)
        Me.ExpandLabelX.Name = "ExpandLabelX"
        Me.ExpandLabelX.Size = New System.Drawing.Size(71, 15)
        Me.ExpandLabelX.TabIndex = 27
        Me.ExpandLabelX.Text = "<a>Expand All (+)</a>"
        '
        'ProgressBar
        '
        '
        '
        '
        Me.ProgressBar.BackgroundStyle.Class = ""
        Me.ProgressBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar.Location = New System.Drawing.Point(733, 347)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
        Me.ProgressBar.Size = New System.Drawing.Size(213, 19)
        Me.ProgressBar.TabIndex = 18
        Me.ProgressBar.Text = "ProgressBar"
        '
        'CollapseLabelX
        '
        Me.CollapseLabelX.AutoSize = True
        '
        '
        '
        Me.CollapseLabelX.BackgroundStyle.Class = ""
        Me.CollapseLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CollapseLabelX.Location = New System.Drawing.Point(249, 368)
        Me.CollapseLabelX.Name = "CollapseLabelX"
        Me.CollapseLabelX.Size = New System.Drawing.Size(73, 15)
        Me.CollapseLabelX.TabIndex = 27
        Me.CollapseLabelX.Text = "<a>Collapse All (-)</a>"
        '
        'TubeTypesLabel
        '
        '
        '
        '
        Me.TubeTypesLabel.BackgroundStyle.Class = ""
        Me.TubeTypesLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TubeTypesLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TubeTypesLabel.Location = New System.Drawing.Point(4, 7)
        Me.TubeTypesLabel.Name = "TubeTypesLabel"
        Me.TubeTypesLabel.Size = New System.Drawing.Size(160, 23)
        Me.TubeTypesLabel.TabIndex = 26
        Me.TubeTypesLabel.Text = "Tube Types"
        '
        'ResultsTitleText
        '
        '
        '
        '
        Me.ResultsTitleText.BackgroundStyle.Class = ""
        Me.ResultsTitleText.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ResultsTitleText.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultsTitleText.Location = New System.Drawing.Point(170, 7)
        Me.ResultsTitleText.Name = "ResultsTitleText"
        Me.ResultsTitleText.Size = New System.Drawing.Size(321, 23)
        Me.ResultsTitleText.TabIndex = 25
        Me.ResultsTitleText.Text = "ResultsTitleText"
        '
        'ResultsAdvTree
        '
        Me.ResultsAdvTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.ResultsAdvTree.AllowDrop = True
        Me.ResultsAdvTree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.ResultsAdvTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.ResultsAdvTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ResultsAdvTree.DragDropEnabled = False
        Me.ResultsAdvTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ResultsAdvTree.Location = New System.Drawing.Point(170, 31)
        Me.ResultsAdvTree.Name = "ResultsAdvTree"
        Me.ResultsAdvTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node})
        Me.ResultsAdvTree.NodesConnector = Me.NodeConnector1
        Me.ResultsAdvTree.NodeStyle = Me.ElementStyle
        Me.ResultsAdvTree.PathSeparator = ";"
        Me.ResultsAdvTree.Size = New System.Drawing.Size(557, 335)
        Me.ResultsAdvTree.Styles.Add(Me.ElementStyle)
        Me.ResultsAdvTree.TabIndex = 2
        Me.ResultsAdvTree.Text = "ResultsAdvTree"
        '
        'Node
        '
        Me.Node.Expanded = True
        Me.Node.Name = "Node"
        Me.Node.Text = "Node"
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle
        '
        Me.ElementStyle.Class = ""
        Me.ElementStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle.Name = "ElementStyle"
        Me.ElementStyle.TextColor = System.Drawing.SystemColors.ControlText
        '
        'TubeTypeItemPanel
        '
        '
        '
        '
        Me.TubeTypeItemPanel.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.TubeTypeItemPanel.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TubeTypeItemPanel.BackgroundStyle.BorderBottomWidth = 1
        Me.TubeTypeItemPanel.BackgroundStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.TubeTypeItemPanel.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TubeTypeItemPanel.BackgroundStyle.BorderLeftWidth = 1
        Me.TubeTypeItemPanel.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TubeTypeItemPanel.BackgroundStyle.BorderRightWidth = 1
        Me.TubeTypeItemPanel.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TubeTypeItemPanel.BackgroundStyle.BorderTopWidth = 1
        Me.TubeTypeItemPanel.BackgroundStyle.Class = ""
        Me.TubeTypeItemPanel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TubeTypeItemPanel.BackgroundStyle.PaddingBottom = 1
        Me.TubeTypeItemPanel.BackgroundStyle.PaddingLeft = 1
        Me.TubeTypeItemPanel.BackgroundStyle.PaddingRight = 1
        Me.TubeTypeItemPanel.BackgroundStyle.PaddingTop = 1
        Me.TubeTypeItemPanel.ContainerControlProcessDialogKey = True
        Me.TubeTypeItemPanel.FadeEffect = False
        Me.TubeTypeItemPanel.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.TubeTypeItemPanel.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.TubeTypeItemPanel.Location = New System.Drawing.Point(4, 31)
        Me.TubeTypeItemPanel.Name = "TubeTypeItemPanel"
        Me.TubeTypeItemPanel.Size = New System.Drawing.Size(160, 352)
        Me.TubeTypeItemPanel.TabIndex = 1
        Me.TubeTypeItemPanel.Text = "ItemPanel"
        '
        'SummaryLabel
        '
        '
        '
        '
        Me.SummaryLabel.BackgroundStyle.Class = ""
        Me.SummaryLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SummaryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryLabel.Location = New System.Drawing.Point(733, 7)
        Me.SummaryLabel.Name = "SummaryLabel"
        Me.SummaryLabel.Size = New System.Drawing.Size(207, 23)
        Me.SummaryLabel.TabIndex = 24
        Me.SummaryLabel.Text = "Total Project Summary"
        '
        'SummaryTableLayoutPanel
        '
        Me.SummaryTableLayoutPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SummaryTableLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SummaryTableLayoutPanel.ColumnCount = 2
        Me.SummaryTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SummaryTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SummaryTableLayoutPanel.Controls.Add(Me.TotalWastePercentValLabel, 1, 3)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.NumCoilsValLabel, 1, 4)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.TotalWasteValLabel, 1, 2)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.TotalCircuitLengthValLabel, 1, 1)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.TotalCircuitLengthLabel, 0, 1)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.TotalCoilLengthValLabel, 1, 0)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.TotalCoilLengthLabel, 0, 0)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.LengthUnusedLabel, 0, 2)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.NumberCoilsLabel, 0, 4)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.NumCircuitsValLabel, 1, 5)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.NumberCircuitsLabel, 0, 5)
        Me.SummaryTableLayoutPanel.Controls.Add(Me.TotalWastePercentLabel, 0, 3)
        Me.SummaryTableLayoutPanel.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.SummaryTableLayoutPanel.Location = New System.Drawing.Point(733, 31)
        Me.SummaryTableLayoutPanel.Name = "SummaryTableLayoutPanel"
        Me.SummaryTableLayoutPanel.RowCount = 6
        Me.SummaryTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SummaryTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SummaryTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SummaryTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SummaryTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SummaryTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SummaryTableLayoutPanel.Size = New System.Drawing.Size(216, 152)
        Me.SummaryTableLayoutPanel.TabIndex = 23
        '
        'TotalWastePercentValLabel
        '
        '
        '
        '
        Me.TotalWastePercentValLabel.BackgroundStyle.Class = ""
        Me.TotalWastePercentValLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalWastePercentValLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TotalWastePercentValLabel.Location = New System.Drawing.Point(114, 78)
        Me.TotalWastePercentValLabel.Name = "TotalWastePercentValLabel"
        Me.TotalWastePercentValLabel.Size = New System.Drawing.Size(100, 19)
        Me.TotalWastePercentValLabel.TabIndex = 12
        '
        'NumCoilsValLabel
        '
        '
        '
        '
        Me.NumCoilsValLabel.BackgroundStyle.Class = ""
        Me.NumCoilsValLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumCoilsValLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumCoilsValLabel.Location = New System.Drawing.Point(114, 103)
        Me.NumCoilsValLabel.Name = "NumCoilsValLabel"
        Me.NumCoilsValLabel.Size = New System.Drawing.Size(100, 19)
        Me.NumCoilsValLabel.TabIndex = 9
        '
        'TotalWasteValLabel
        '
        '
        '
        '
        Me.TotalWasteValLabel.BackgroundStyle.Class = ""
        Me.TotalWasteValLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalWasteValLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TotalWasteValLabel.Location = New System.Drawing.Point(114, 53)
        Me.TotalWasteValLabel.Name = "TotalWasteValLabel"
        Me.TotalWasteValLabel.Size = New System.Drawing.Size(100, 19)
        Me.TotalWasteValLabel.TabIndex = 5
        '
        'TotalCircuitLengthValLabel
        '
        '
        '
        '
        Me.TotalCircuitLengthValLabel.BackgroundStyle.Class = ""
        Me.TotalCircuitLengthValLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalCircuitLengthValLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TotalCircuitLengthValLabel.Location = New System.Drawing.Point(114, 28)
        Me.TotalCircuitLengthValLabel.Name = "TotalCircuitLengthValLabel"
        Me.TotalCircuitLengthValLabel.Size = New System.Drawing.Size(100, 19)
        Me.TotalCircuitLengthValLabel.TabIndex = 3
        '
        'TotalCircuitLengthLabel
        '
        '
        '
        '
        Me.TotalCircuitLengthLabel.BackgroundStyle.Class = ""
        Me.TotalCircuitLengthLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalCircuitLengthLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TotalCircuitLengthLabel.Location = New System.Drawing.Point(3, 28)
        Me.TotalCircuitLengthLabel.Name = "TotalCircuitLengthLabel"
        Me.TotalCircuitLengthLabel.PaddingLeft = 5
        Me.TotalCircuitLengthLabel.Size = New System.Drawing.Size(105, 19)
        Me.TotalCircuitLengthLabel.TabIndex = 2
        Me.TotalCircuitLengthLabel.Text = "Total Circuit Length:"
        '
        'TotalCoilLengthValLabel
        '
        '
        '
        '
        Me.TotalCoilLengthValLabel.BackgroundStyle.Class = ""
        Me.TotalCoilLengthValLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalCoilLengthValLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TotalCoilLengthValLabel.Location = New System.Drawing.Point(114, 3)
        Me.TotalCoilLengthValLabel.Name = "TotalCoilLengthValLabel"
        Me.TotalCoilLengthValLabel.Size = New System.Drawing.Size(100, 19)
        Me.TotalCoilLengthValLabel.TabIndex = 1
        '
        'TotalCoilLengthLabel
        '
        '
        '
        '
        Me.TotalCoilLengthLabel.BackgroundStyle.Class = ""
        Me.TotalCoilLengthLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalCoilLengthLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TotalCoilLengthLabel.Location = New System.Drawing.Point(3, 3)
        Me.TotalCoilLengthLabel.Name = "TotalCoilLengthLabel"
        Me.TotalCoilLengthLabel.PaddingLeft = 5
        Me.TotalCoilLengthLabel.Size = New System.Drawing.Size(105, 19)
        Me.TotalCoilLengthLabel.TabIndex = 0
        Me.TotalCoilLengthLabel.Text = "Total Coil Length:"
        '
        'LengthUnusedLabel
        '
        '
        '
        '
        Me.LengthUnusedLabel.BackgroundStyle.Class = ""
        Me.LengthUnusedLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LengthUnusedLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LengthUnusedLabel.Location = New System.Drawing.Point(3, 53)
        Me.LengthUnusedLabel.Name = "LengthUnusedLabel"
        Me.LengthUnusedLabel.PaddingLeft = 5
        Me.LengthUnusedLabel.Size = New System.Drawing.Size(105, 19)
        Me.LengthUnusedLabel.TabIndex = 6
        Me.LengthUnusedLabel.Text = "Length Unused:"
        '
        'NumberCoilsLabel
        '
        '
        '
        '
        Me.NumberCoilsLabel.BackgroundStyle.Class = ""
        Me.NumberCoilsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumberCoilsLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumberCoilsLabel.Location = New System.Drawing.Point(3, 103)
        Me.NumberCoilsLabel.Name = "NumberCoilsLabel"
        Me.NumberCoilsLabel.PaddingLeft = 5
        Me.NumberCoilsLabel.Size = New System.Drawing.Size(105, 19)
        Me.NumberCoilsLabel.TabIndex = 10
        Me.NumberCoilsLabel.Text = "Total # of Coils:"
        '
        'NumCircuitsValLabel
        '
        '
        '
        '
        Me.NumCircuitsValLabel.BackgroundStyle.Class = ""
        Me.NumCircuitsValLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumCircuitsValLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumCircuitsValLabel.Location = New System.Drawing.Point(114, 128)
        Me.NumCircuitsValLabel.Name = "NumCircuitsValLabel"
        Me.NumCircuitsValLabel.Size = New System.Drawing.Size(100, 21)
        Me.NumCircuitsValLabel.TabIndex = 7
        '
        'NumberCircuitsLabel
        '
        '
        '
        '
        Me.NumberCircuitsLabel.BackgroundStyle.Class = ""
        Me.NumberCircuitsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumberCircuitsLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumberCircuitsLabel.Location = New System.Drawing.Point(3, 128)
        Me.NumberCircuitsLabel.Name = "NumberCircuitsLabel"
        Me.NumberCircuitsLabel.PaddingLeft = 5
        Me.NumberCircuitsLabel.Size = New System.Drawing.Size(105, 21)
        Me.NumberCircuitsLabel.TabIndex = 8
        Me.NumberCircuitsLabel.Text = "Total # of Circuits:"
        Me.NumberCircuitsLabel.UseMnemonic = False
        '
        'TotalWastePercentLabel
        '
        '
        '
        '
        Me.TotalWastePercentLabel.BackgroundStyle.Class = ""
        Me.TotalWastePercentLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalWastePercentLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TotalWastePercentLabel.Location = New System.Drawing.Point(3, 78)
        Me.TotalWastePercentLabel.Name = "TotalWastePercentLabel"
        Me.TotalWastePercentLabel.PaddingLeft = 5
        Me.TotalWastePercentLabel.Size = New System.Drawing.Size(105, 19)
        Me.TotalWastePercentLabel.TabIndex = 11
        Me.TotalWastePercentLabel.Text = "Waste Percent:"
        Me.TotalWastePercentLabel.UseMnemonic = False
        '
        'Calculate_Button_Results
        '
        Me.Calculate_Button_Results.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Calculate_Button_Results.Image = CType(resources.GetObject("Calculate_Button_Results.Image"), System.Drawing.Image)
        Me.Calculate_Button_Results.Location = New System.Drawing.Point(766, 300)
        Me.Calculate_Button_Results.Name = "Calculate_Button_Results"
        Me.Calculate_Button_Results.Size = New System.Drawing.Size(149, 29)
        Me.Calculate_Button_Results.TabIndex = 21
        Me.Calculate_Button_Results.Text = "Calculate"
        Me.Calculate_Button_Results.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Calculate_Button_Results.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Calculate_Button_Results.UseVisualStyleBackColor = True
        '
        'BackgroundWorker
        '
        '
        'DlgButtonHelp
        '
        Me.DlgButtonHelp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DlgButtonHelp.Location = New System.Drawing.Point(12, 438)
        Me.DlgButtonHelp.Name = "DlgButtonHelp"
        Me.DlgButtonHelp.Size = New System.Drawing.Size(67, 23)
        Me.DlgButtonHelp.TabIndex = 5
        Me.DlgButtonHelp.Text = "Help"
        '
        'CoilPercentDescriptionLabelX
        '
        Me.CoilPercentDescriptionLabelX.AutoSize = True
        '
        '
        '
        Me.CoilPercentDescriptionLabelX.BackgroundStyle.Class = ""
        Me.CoilPercentDescriptionLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CoilPercentDescriptionLabelX.Location = New System.Drawing.Point(233, 53)
        Me.CoilPercentDescriptionLabelX.Name = "CoilPercentDescriptionLabelX"
        Me.CoilPercentDescriptionLabelX.Size = New System.Drawing.Size(182, 15)
        Me.CoilPercentDescriptionLabelX.TabIndex = 10
        Me.CoilPercentDescriptionLabelX.Text = "(Minimum % of each coil left unused)"
        '
        'CircuitMappingDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(983, 469)
        Me.Controls.Add(Me.DlgButtonHelp)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.ButtonTableLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.BelderioHelpProvider1.SetHelpKeyword(Me, "Materials/Circuit_Mapping.htm")
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CircuitMappingDialog"
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Coil Schedule"
        Me.ButtonTableLayoutPanel.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.Settings.ResumeLayout(False)
        Me.Settings.PerformLayout()
        CType(Me.SafetyPercentDoubleInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProjectOptionsPage.ResumeLayout(False)
        CType(Me.TubeTypesGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResultsPage.ResumeLayout(False)
        Me.ResultsPage.PerformLayout()
        CType(Me.ResultsAdvTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SummaryTableLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents ProjectOptionsPage As System.Windows.Forms.TabPage
    Friend WithEvents ResultsPage As System.Windows.Forms.TabPage
    Friend WithEvents TubeTypeItemPanel As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents SummaryTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SummaryLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumberCoilsLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumCoilsValLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumberCircuitsLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents NumCircuitsValLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LengthUnusedLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalWasteValLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalCircuitLengthValLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalCircuitLengthLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalCoilLengthValLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalCoilLengthLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubeTypesGridView As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents ResultsAdvTree As DevComponents.AdvTree.AdvTree
    Friend WithEvents Node As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Private WithEvents ElementStyle As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents TubeTypesLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ResultsTitleText As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalWastePercentLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalWastePercentValLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents Calculate_Button As System.Windows.Forms.Button

    Friend WithEvents Calculate_Button_Results As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents BelderioHelpProvider1 As Belderio.UI.BelderioHelpProvider
    Friend WithEvents Settings As System.Windows.Forms.TabPage
    Friend WithEvents MapFPIndividuallyCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents ExpandLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CollapseLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents EditMappingButton As System.Windows.Forms.Button
    Friend WithEvents Calculate_ButtonSettings As System.Windows.Forms.Button
    Friend WithEvents DlgButtonHelp As System.Windows.Forms.Button
    Friend WithEvents PercentLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SafetyPercentDoubleInput As DevComponents.Editors.DoubleInput
    Friend WithEvents SafetyPercentLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents CoilPercentDescriptionLabelX As DevComponents.DotNetBar.LabelX
End Class
