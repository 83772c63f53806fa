<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class MJWallPropertiesControl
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.OverrideDesignTempsCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.DesignTempOverridesPanel = New System.Windows.Forms.Panel()
        Me.ExteriorSummerTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ExteriorWinterTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.TotalAreaBelowGradePanel = New System.Windows.Forms.Panel()
        Me.TotalAreaBelowGradeMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.TotalAreaBelowGradeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TotalGrossAreaPanel = New System.Windows.Forms.Panel()
        Me.TotalGrossAreaMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.TotalGrossAreaLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TotalLengthPanel = New System.Windows.Forms.Panel()
        Me.TotalLengthMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.TotalLengthLabelX = New DevComponents.DotNetBar.LabelX()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ExcludeFromHLCalcCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.AllowCircuitsBelowCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.BasementHeightPanel = New System.Windows.Forms.Panel()
        Me.BasementHeightAGInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.BasementHeightLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FullHBasementCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.DepthPanel = New System.Windows.Forms.Panel()
        Me.DepthBelowGradeInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.DepthBelowGradeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.HeightPanel = New System.Windows.Forms.Panel()
        Me.TotalWallHeightInputBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.BasementPanel = New System.Windows.Forms.Panel()
        Me.BasementConstructionInputTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.ConstructionPanel = New System.Windows.Forms.Panel()
        Me.WallConstructionInputTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Panel1.SuspendLayout()
        Me.DesignTempOverridesPanel.SuspendLayout()
        Me.TotalAreaBelowGradePanel.SuspendLayout()
        Me.TotalGrossAreaPanel.SuspendLayout()
        Me.TotalLengthPanel.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.BasementHeightPanel.SuspendLayout()
        Me.DepthPanel.SuspendLayout()
        Me.HeightPanel.SuspendLayout()
        Me.BasementPanel.SuspendLayout()
        Me.ConstructionPanel.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.OverrideDesignTempsCheckBoxX)
        Me.Panel1.Controls.Add(Me.DesignTempOverridesPanel)
        Me.Panel1.Location = New System.Drawing.Point(3, 233)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(565, 50)
        Me.Panel1.TabIndex = 37
        '
        'OverrideDesignTempsCheckBoxX
        '
        Me.OverrideDesignTempsCheckBoxX.AutoSize = True
        '
        '
        '
        Me.OverrideDesignTempsCheckBoxX.BackgroundStyle.Class = ""
        Me.OverrideDesignTempsCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OverrideDesignTempsCheckBoxX.Location = New System.Drawing.Point(147, 4)
        Me.OverrideDesignTempsCheckBoxX.Name = "OverrideDesignTempsCheckBoxX"
        Me.OverrideDesignTempsCheckBoxX.Size = New System.Drawing.Size(139, 15)
        Me.OverrideDesignTempsCheckBoxX.TabIndex = 16
        Me.OverrideDesignTempsCheckBoxX.Text = "Override Design Temps"
        '
        'DesignTempOverridesPanel
        '
        Me.DesignTempOverridesPanel.Controls.Add(Me.ExteriorSummerTempMeasureInputTextBox)
        Me.DesignTempOverridesPanel.Controls.Add(Me.LabelX3)
        Me.DesignTempOverridesPanel.Controls.Add(Me.ExteriorWinterTempMeasureInputTextBox)
        Me.DesignTempOverridesPanel.Controls.Add(Me.LabelX5)
        Me.DesignTempOverridesPanel.Location = New System.Drawing.Point(292, 3)
        Me.DesignTempOverridesPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DesignTempOverridesPanel.Name = "DesignTempOverridesPanel"
        Me.DesignTempOverridesPanel.Size = New System.Drawing.Size(273, 46)
        Me.DesignTempOverridesPanel.TabIndex = 37
        '
        'ExteriorSummerTempMeasureInputTextBox
        '
        Me.ExteriorSummerTempMeasureInputTextBox.AdditionalText = Nothing
        Me.ExteriorSummerTempMeasureInputTextBox.AllowEmpty = True
        Me.ExteriorSummerTempMeasureInputTextBox.AutoSize = True
        Me.ExteriorSummerTempMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ExteriorSummerTempMeasureInputTextBox.Location = New System.Drawing.Point(121, 23)
        Me.ExteriorSummerTempMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ExteriorSummerTempMeasureInputTextBox.Name = "ExteriorSummerTempMeasureInputTextBox"
        Me.ExteriorSummerTempMeasureInputTextBox.ShowButton = True
        Me.ExteriorSummerTempMeasureInputTextBox.ShowUnits = False
        Me.ExteriorSummerTempMeasureInputTextBox.Size = New System.Drawing.Size(105, 20)
        Me.ExteriorSummerTempMeasureInputTextBox.TabIndex = 31
        Me.ExteriorSummerTempMeasureInputTextBox.Template = Nothing
        Me.ExteriorSummerTempMeasureInputTextBox.TextBoxWidth = 105
        Me.ExteriorSummerTempMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.ExteriorSummerTempMeasureInputTextBox.WatermarkEnabled = True
        Me.ExteriorSummerTempMeasureInputTextBox.WatermarkFont = Nothing
        Me.ExteriorSummerTempMeasureInputTextBox.WaterMarkText = ""
        '
        'LabelX3
        '
        Me.LabelX3.AutoSize = True
        '
        '
        '
        Me.LabelX3.BackgroundStyle.Class = ""
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(3, 27)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(119, 15)
        Me.LabelX3.TabIndex = 30
        Me.LabelX3.Text = "Exterior Summer Temp:"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ExteriorWinterTempMeasureInputTextBox
        '
        Me.ExteriorWinterTempMeasureInputTextBox.AdditionalText = Nothing
        Me.ExteriorWinterTempMeasureInputTextBox.AllowEmpty = True
        Me.ExteriorWinterTempMeasureInputTextBox.AutoSize = True
        Me.ExteriorWinterTempMeasureInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ExteriorWinterTempMeasureInputTextBox.Location = New System.Drawing.Point(121, 2)
        Me.ExteriorWinterTempMeasureInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ExteriorWinterTempMeasureInputTextBox.Name = "ExteriorWinterTempMeasureInputTextBox"
        Me.ExteriorWinterTempMeasureInputTextBox.ShowButton = True
        Me.ExteriorWinterTempMeasureInputTextBox.ShowUnits = False
        Me.ExteriorWinterTempMeasureInputTextBox.Size = New System.Drawing.Size(105, 20)
        Me.ExteriorWinterTempMeasureInputTextBox.TabIndex = 31
        Me.ExteriorWinterTempMeasureInputTextBox.Template = Nothing
        Me.ExteriorWinterTempMeasureInputTextBox.TextBoxWidth = 105
        Me.ExteriorWinterTempMeasureInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.ExteriorWinterTempMeasureInputTextBox.WatermarkEnabled = True
        Me.ExteriorWinterTempMeasureInputTextBox.WatermarkFont = Nothing
        Me.ExteriorWinterTempMeasureInputTextBox.WaterMarkText = ""
        '
        'LabelX5
        '
        Me.LabelX5.AutoSize = True
        '
        '
        '
        Me.LabelX5.BackgroundStyle.Class = ""
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(3, 6)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(109, 15)
        Me.LabelX5.TabIndex = 30
        Me.LabelX5.Text = "Exterior Winter Temp:"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        Me.LabelX5.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'TotalAreaBelowGradePanel
        '
        Me.TotalAreaBelowGradePanel.Controls.Add(Me.TotalAreaBelowGradeMeasureLabel)
        Me.TotalAreaBelowGradePanel.Controls.Add(Me.TotalAreaBelowGradeLabelX)
        Me.TotalAreaBelowGradePanel.Location = New System.Drawing.Point(3, 211)
        Me.TotalAreaBelowGradePanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.TotalAreaBelowGradePanel.Name = "TotalAreaBelowGradePanel"
        Me.TotalAreaBelowGradePanel.Size = New System.Drawing.Size(565, 20)
        Me.TotalAreaBelowGradePanel.TabIndex = 40
        '
        'TotalAreaBelowGradeMeasureLabel
        '
        Me.TotalAreaBelowGradeMeasureLabel.AutoSize = True
        Me.TotalAreaBelowGradeMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalAreaBelowGradeMeasureLabel.Location = New System.Drawing.Point(147, 1)
        Me.TotalAreaBelowGradeMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TotalAreaBelowGradeMeasureLabel.Name = "TotalAreaBelowGradeMeasureLabel"
        Me.TotalAreaBelowGradeMeasureLabel.Size = New System.Drawing.Size(146, 18)
        Me.TotalAreaBelowGradeMeasureLabel.TabIndex = 35
        '
        'TotalAreaBelowGradeLabelX
        '
        Me.TotalAreaBelowGradeLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TotalAreaBelowGradeLabelX.AutoSize = True
        '
        '
        '
        Me.TotalAreaBelowGradeLabelX.BackgroundStyle.Class = ""
        Me.TotalAreaBelowGradeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalAreaBelowGradeLabelX.Location = New System.Drawing.Point(21, 3)
        Me.TotalAreaBelowGradeLabelX.Name = "TotalAreaBelowGradeLabelX"
        Me.TotalAreaBelowGradeLabelX.Size = New System.Drawing.Size(123, 15)
        Me.TotalAreaBelowGradeLabelX.TabIndex = 34
        Me.TotalAreaBelowGradeLabelX.Text = "Total Area Below Grade:"
        Me.TotalAreaBelowGradeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TotalGrossAreaPanel
        '
        Me.TotalGrossAreaPanel.Controls.Add(Me.TotalGrossAreaMeasureLabel)
        Me.TotalGrossAreaPanel.Controls.Add(Me.TotalGrossAreaLabelX)
        Me.TotalGrossAreaPanel.Location = New System.Drawing.Point(3, 189)
        Me.TotalGrossAreaPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.TotalGrossAreaPanel.Name = "TotalGrossAreaPanel"
        Me.TotalGrossAreaPanel.Size = New System.Drawing.Size(565, 20)
        Me.TotalGrossAreaPanel.TabIndex = 39
        '
        'TotalGrossAreaMeasureLabel
        '
        Me.TotalGrossAreaMeasureLabel.AutoSize = True
        Me.TotalGrossAreaMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalGrossAreaMeasureLabel.Location = New System.Drawing.Point(147, 1)
        Me.TotalGrossAreaMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TotalGrossAreaMeasureLabel.Name = "TotalGrossAreaMeasureLabel"
        Me.TotalGrossAreaMeasureLabel.Size = New System.Drawing.Size(146, 18)
        Me.TotalGrossAreaMeasureLabel.TabIndex = 35
        '
        'TotalGrossAreaLabelX
        '
        Me.TotalGrossAreaLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TotalGrossAreaLabelX.AutoSize = True
        '
        '
        '
        Me.TotalGrossAreaLabelX.BackgroundStyle.Class = ""
        Me.TotalGrossAreaLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalGrossAreaLabelX.Location = New System.Drawing.Point(56, 3)
        Me.TotalGrossAreaLabelX.Name = "TotalGrossAreaLabelX"
        Me.TotalGrossAreaLabelX.Size = New System.Drawing.Size(88, 15)
        Me.TotalGrossAreaLabelX.TabIndex = 34
        Me.TotalGrossAreaLabelX.Text = "Total Gross Area:"
        Me.TotalGrossAreaLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'TotalLengthPanel
        '
        Me.TotalLengthPanel.Controls.Add(Me.TotalLengthMeasureLabel)
        Me.TotalLengthPanel.Controls.Add(Me.TotalLengthLabelX)
        Me.TotalLengthPanel.Location = New System.Drawing.Point(3, 167)
        Me.TotalLengthPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.TotalLengthPanel.Name = "TotalLengthPanel"
        Me.TotalLengthPanel.Size = New System.Drawing.Size(565, 20)
        Me.TotalLengthPanel.TabIndex = 38
        '
        'TotalLengthMeasureLabel
        '
        Me.TotalLengthMeasureLabel.AutoSize = True
        Me.TotalLengthMeasureLabel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalLengthMeasureLabel.Location = New System.Drawing.Point(147, 1)
        Me.TotalLengthMeasureLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TotalLengthMeasureLabel.Name = "TotalLengthMeasureLabel"
        Me.TotalLengthMeasureLabel.Size = New System.Drawing.Size(147, 18)
        Me.TotalLengthMeasureLabel.TabIndex = 35
        '
        'TotalLengthLabelX
        '
        Me.TotalLengthLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TotalLengthLabelX.AutoSize = True
        '
        '
        '
        Me.TotalLengthLabelX.BackgroundStyle.Class = ""
        Me.TotalLengthLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TotalLengthLabelX.Location = New System.Drawing.Point(77, 3)
        Me.TotalLengthLabelX.Name = "TotalLengthLabelX"
        Me.TotalLengthLabelX.Size = New System.Drawing.Size(67, 15)
        Me.TotalLengthLabelX.TabIndex = 34
        Me.TotalLengthLabelX.Text = "Total Length:"
        Me.TotalLengthLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.ExcludeFromHLCalcCheckBoxX)
        Me.Panel6.Controls.Add(Me.AllowCircuitsBelowCheckBoxX)
        Me.Panel6.Location = New System.Drawing.Point(3, 139)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(565, 26)
        Me.Panel6.TabIndex = 37
        '
        'ExcludeFromHLCalcCheckBoxX
        '
        Me.ExcludeFromHLCalcCheckBoxX.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.ExcludeFromHLCalcCheckBoxX.BackgroundStyle.Class = ""
        Me.ExcludeFromHLCalcCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ExcludeFromHLCalcCheckBoxX.Location = New System.Drawing.Point(147, 6)
        Me.ExcludeFromHLCalcCheckBoxX.Name = "ExcludeFromHLCalcCheckBoxX"
        Me.ExcludeFromHLCalcCheckBoxX.Size = New System.Drawing.Size(194, 14)
        Me.ExcludeFromHLCalcCheckBoxX.TabIndex = 16
        Me.ExcludeFromHLCalcCheckBoxX.Text = "Exclude From Building Envelope"
        '
        'AllowCircuitsBelowCheckBoxX
        '
        Me.AllowCircuitsBelowCheckBoxX.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.AllowCircuitsBelowCheckBoxX.BackgroundStyle.Class = ""
        Me.AllowCircuitsBelowCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AllowCircuitsBelowCheckBoxX.Checked = True
        Me.AllowCircuitsBelowCheckBoxX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AllowCircuitsBelowCheckBoxX.CheckValue = "Y"
        Me.AllowCircuitsBelowCheckBoxX.Location = New System.Drawing.Point(382, 6)
        Me.AllowCircuitsBelowCheckBoxX.Name = "AllowCircuitsBelowCheckBoxX"
        Me.AllowCircuitsBelowCheckBoxX.Size = New System.Drawing.Size(147, 14)
        Me.AllowCircuitsBelowCheckBoxX.TabIndex = 33
        Me.AllowCircuitsBelowCheckBoxX.Text = "Allow Circuits Below"
        '
        'BasementHeightPanel
        '
        Me.BasementHeightPanel.Controls.Add(Me.BasementHeightAGInputBox)
        Me.BasementHeightPanel.Controls.Add(Me.BasementHeightLabelX)
        Me.BasementHeightPanel.Controls.Add(Me.FullHBasementCheckBoxX)
        Me.BasementHeightPanel.Location = New System.Drawing.Point(3, 111)
        Me.BasementHeightPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.BasementHeightPanel.Name = "BasementHeightPanel"
        Me.BasementHeightPanel.Size = New System.Drawing.Size(565, 26)
        Me.BasementHeightPanel.TabIndex = 37
        '
        'BasementHeightAGInputBox
        '
        Me.BasementHeightAGInputBox.AdditionalText = Nothing
        Me.BasementHeightAGInputBox.AllowEmpty = True
        Me.BasementHeightAGInputBox.AutoSize = True
        Me.BasementHeightAGInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementHeightAGInputBox.Location = New System.Drawing.Point(147, 2)
        Me.BasementHeightAGInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BasementHeightAGInputBox.Name = "BasementHeightAGInputBox"
        Me.BasementHeightAGInputBox.ShowButton = False
        Me.BasementHeightAGInputBox.ShowUnits = True
        Me.BasementHeightAGInputBox.Size = New System.Drawing.Size(105, 20)
        Me.BasementHeightAGInputBox.TabIndex = 35
        Me.BasementHeightAGInputBox.Template = Nothing
        Me.BasementHeightAGInputBox.TextBoxWidth = 105
        Me.BasementHeightAGInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementHeightAGInputBox.WatermarkEnabled = True
        Me.BasementHeightAGInputBox.WatermarkFont = Nothing
        Me.BasementHeightAGInputBox.WaterMarkText = ""
        '
        'BasementHeightLabelX
        '
        Me.BasementHeightLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BasementHeightLabelX.AutoSize = True
        '
        '
        '
        Me.BasementHeightLabelX.BackgroundStyle.Class = ""
        Me.BasementHeightLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BasementHeightLabelX.Location = New System.Drawing.Point(21, 6)
        Me.BasementHeightLabelX.Name = "BasementHeightLabelX"
        Me.BasementHeightLabelX.Size = New System.Drawing.Size(123, 15)
        Me.BasementHeightLabelX.TabIndex = 34
        Me.BasementHeightLabelX.Text = "Basement Above Grade:"
        Me.BasementHeightLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        Me.BasementHeightLabelX.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'FullHBasementCheckBoxX
        '
        Me.FullHBasementCheckBoxX.Anchor = System.Windows.Forms.AnchorStyles.Left
        '
        '
        '
        Me.FullHBasementCheckBoxX.BackgroundStyle.Class = ""
        Me.FullHBasementCheckBoxX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FullHBasementCheckBoxX.Checked = True
        Me.FullHBasementCheckBoxX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FullHBasementCheckBoxX.CheckValue = "Y"
        Me.FullHBasementCheckBoxX.Location = New System.Drawing.Point(382, 6)
        Me.FullHBasementCheckBoxX.Name = "FullHBasementCheckBoxX"
        Me.FullHBasementCheckBoxX.Size = New System.Drawing.Size(147, 14)
        Me.FullHBasementCheckBoxX.TabIndex = 33
        Me.FullHBasementCheckBoxX.Text = "Full Height Basement"
        '
        'DepthPanel
        '
        Me.DepthPanel.Controls.Add(Me.DepthBelowGradeInputBox)
        Me.DepthPanel.Controls.Add(Me.DepthBelowGradeLabelX)
        Me.DepthPanel.Location = New System.Drawing.Point(3, 83)
        Me.DepthPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DepthPanel.Name = "DepthPanel"
        Me.DepthPanel.Size = New System.Drawing.Size(565, 26)
        Me.DepthPanel.TabIndex = 37
        '
        'DepthBelowGradeInputBox
        '
        Me.DepthBelowGradeInputBox.AdditionalText = Nothing
        Me.DepthBelowGradeInputBox.AllowEmpty = True
        Me.DepthBelowGradeInputBox.AutoSize = True
        Me.DepthBelowGradeInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DepthBelowGradeInputBox.Location = New System.Drawing.Point(147, 2)
        Me.DepthBelowGradeInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.DepthBelowGradeInputBox.Name = "DepthBelowGradeInputBox"
        Me.DepthBelowGradeInputBox.ShowButton = False
        Me.DepthBelowGradeInputBox.ShowUnits = True
        Me.DepthBelowGradeInputBox.Size = New System.Drawing.Size(105, 20)
        Me.DepthBelowGradeInputBox.TabIndex = 31
        Me.DepthBelowGradeInputBox.Template = Nothing
        Me.DepthBelowGradeInputBox.TextBoxWidth = 105
        Me.DepthBelowGradeInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.DepthBelowGradeInputBox.WatermarkEnabled = True
        Me.DepthBelowGradeInputBox.WatermarkFont = Nothing
        Me.DepthBelowGradeInputBox.WaterMarkText = ""
        '
        'DepthBelowGradeLabelX
        '
        Me.DepthBelowGradeLabelX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DepthBelowGradeLabelX.AutoSize = True
        '
        '
        '
        Me.DepthBelowGradeLabelX.BackgroundStyle.Class = ""
        Me.DepthBelowGradeLabelX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DepthBelowGradeLabelX.Location = New System.Drawing.Point(43, 6)
        Me.DepthBelowGradeLabelX.Name = "DepthBelowGradeLabelX"
        Me.DepthBelowGradeLabelX.Size = New System.Drawing.Size(101, 15)
        Me.DepthBelowGradeLabelX.TabIndex = 30
        Me.DepthBelowGradeLabelX.Text = "Depth Below Grade:"
        Me.DepthBelowGradeLabelX.TextAlignment = System.Drawing.StringAlignment.Far
        Me.DepthBelowGradeLabelX.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'HeightPanel
        '
        Me.HeightPanel.Controls.Add(Me.TotalWallHeightInputBox)
        Me.HeightPanel.Controls.Add(Me.LabelX4)
        Me.HeightPanel.Location = New System.Drawing.Point(3, 55)
        Me.HeightPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.HeightPanel.Name = "HeightPanel"
        Me.HeightPanel.Size = New System.Drawing.Size(565, 26)
        Me.HeightPanel.TabIndex = 37
        '
        'TotalWallHeightInputBox
        '
        Me.TotalWallHeightInputBox.AdditionalText = Nothing
        Me.TotalWallHeightInputBox.AllowEmpty = True
        Me.TotalWallHeightInputBox.AutoSize = True
        Me.TotalWallHeightInputBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TotalWallHeightInputBox.Location = New System.Drawing.Point(147, 2)
        Me.TotalWallHeightInputBox.Margin = New System.Windows.Forms.Padding(0)
        Me.TotalWallHeightInputBox.Name = "TotalWallHeightInputBox"
        Me.TotalWallHeightInputBox.ShowButton = False
        Me.TotalWallHeightInputBox.ShowUnits = True
        Me.TotalWallHeightInputBox.Size = New System.Drawing.Size(105, 20)
        Me.TotalWallHeightInputBox.TabIndex = 31
        Me.TotalWallHeightInputBox.Template = Nothing
        Me.TotalWallHeightInputBox.TextBoxWidth = 105
        Me.TotalWallHeightInputBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.TotalWallHeightInputBox.WatermarkEnabled = True
        Me.TotalWallHeightInputBox.WatermarkFont = Nothing
        Me.TotalWallHeightInputBox.WaterMarkText = ""
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelX4.AutoSize = True
        '
        '
        '
        Me.LabelX4.BackgroundStyle.Class = ""
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(79, 6)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(65, 15)
        Me.LabelX4.TabIndex = 30
        Me.LabelX4.Text = "Total Height:"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'BasementPanel
        '
        Me.BasementPanel.Controls.Add(Me.BasementConstructionInputTextBox)
        Me.BasementPanel.Controls.Add(Me.LabelX2)
        Me.BasementPanel.Location = New System.Drawing.Point(3, 29)
        Me.BasementPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.BasementPanel.Name = "BasementPanel"
        Me.BasementPanel.Size = New System.Drawing.Size(565, 24)
        Me.BasementPanel.TabIndex = 37
        '
        'BasementConstructionInputTextBox
        '
        Me.BasementConstructionInputTextBox.AdditionalText = Nothing
        Me.BasementConstructionInputTextBox.AfterConstructionSelectionOperations = Nothing
        Me.BasementConstructionInputTextBox.AllowEmpty = True
        Me.BasementConstructionInputTextBox.AutoSize = True
        Me.BasementConstructionInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BasementConstructionInputTextBox.Location = New System.Drawing.Point(147, 2)
        Me.BasementConstructionInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BasementConstructionInputTextBox.Name = "BasementConstructionInputTextBox"
        Me.BasementConstructionInputTextBox.Selected = Nothing
        Me.BasementConstructionInputTextBox.ShowButton = True
        Me.BasementConstructionInputTextBox.ShowUnits = False
        Me.BasementConstructionInputTextBox.Size = New System.Drawing.Size(300, 20)
        Me.BasementConstructionInputTextBox.TabIndex = 31
        Me.BasementConstructionInputTextBox.Template = Nothing
        Me.BasementConstructionInputTextBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.BasementConstructionInputTextBox.TextBoxReadonly = False
        Me.BasementConstructionInputTextBox.TextBoxWidth = 300
        Me.BasementConstructionInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.BasementConstructionInputTextBox.WatermarkEnabled = True
        Me.BasementConstructionInputTextBox.WatermarkFont = Nothing
        Me.BasementConstructionInputTextBox.WaterMarkText = ""
        '
        'LabelX2
        '
        Me.LabelX2.AutoSize = True
        '
        '
        '
        Me.LabelX2.BackgroundStyle.Class = ""
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(3, 5)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(141, 15)
        Me.LabelX2.TabIndex = 30
        Me.LabelX2.Text = "Basement Wall Construction"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ConstructionPanel
        '
        Me.ConstructionPanel.Controls.Add(Me.WallConstructionInputTextBox)
        Me.ConstructionPanel.Controls.Add(Me.LabelX1)
        Me.ConstructionPanel.Location = New System.Drawing.Point(3, 1)
        Me.ConstructionPanel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ConstructionPanel.Name = "ConstructionPanel"
        Me.ConstructionPanel.Size = New System.Drawing.Size(565, 26)
        Me.ConstructionPanel.TabIndex = 37
        '
        'WallConstructionInputTextBox
        '
        Me.WallConstructionInputTextBox.AdditionalText = Nothing
        Me.WallConstructionInputTextBox.AfterConstructionSelectionOperations = Nothing
        Me.WallConstructionInputTextBox.AllowEmpty = True
        Me.WallConstructionInputTextBox.AutoSize = True
        Me.WallConstructionInputTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WallConstructionInputTextBox.Location = New System.Drawing.Point(147, 3)
        Me.WallConstructionInputTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.WallConstructionInputTextBox.Name = "WallConstructionInputTextBox"
        Me.WallConstructionInputTextBox.Selected = Nothing
        Me.WallConstructionInputTextBox.ShowButton = True
        Me.WallConstructionInputTextBox.ShowUnits = False
        Me.WallConstructionInputTextBox.Size = New System.Drawing.Size(300, 20)
        Me.WallConstructionInputTextBox.TabIndex = 31
        Me.WallConstructionInputTextBox.Template = Nothing
        Me.WallConstructionInputTextBox.TextBoxBackColor = System.Drawing.SystemColors.Window
        Me.WallConstructionInputTextBox.TextBoxReadonly = False
        Me.WallConstructionInputTextBox.TextBoxWidth = 300
        Me.WallConstructionInputTextBox.WatermarkColor = System.Drawing.SystemColors.GrayText
        Me.WallConstructionInputTextBox.WatermarkEnabled = True
        Me.WallConstructionInputTextBox.WatermarkFont = Nothing
        Me.WallConstructionInputTextBox.WaterMarkText = ""
        '
        'LabelX1
        '
        Me.LabelX1.AutoSize = True
        '
        '
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(52, 6)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(92, 15)
        Me.LabelX1.TabIndex = 30
        Me.LabelX1.Text = "Wall Construction:"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.ConstructionPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.BasementPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.HeightPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.DepthPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.BasementHeightPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel6)
        Me.FlowLayoutPanel1.Controls.Add(Me.TotalLengthPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.TotalGrossAreaPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.TotalAreaBelowGradePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.WebBrowser1)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(571, 473)
        Me.FlowLayoutPanel1.TabIndex = 36
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 287)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(565, 180)
        Me.WebBrowser1.TabIndex = 37
        '
        'MJWallPropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "MJWallPropertiesControl"
        Me.Size = New System.Drawing.Size(578, 476)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.DesignTempOverridesPanel.ResumeLayout(False)
        Me.DesignTempOverridesPanel.PerformLayout()
        Me.TotalAreaBelowGradePanel.ResumeLayout(False)
        Me.TotalAreaBelowGradePanel.PerformLayout()
        Me.TotalGrossAreaPanel.ResumeLayout(False)
        Me.TotalGrossAreaPanel.PerformLayout()
        Me.TotalLengthPanel.ResumeLayout(False)
        Me.TotalLengthPanel.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.BasementHeightPanel.ResumeLayout(False)
        Me.BasementHeightPanel.PerformLayout()
        Me.DepthPanel.ResumeLayout(False)
        Me.DepthPanel.PerformLayout()
        Me.HeightPanel.ResumeLayout(False)
        Me.HeightPanel.PerformLayout()
        Me.BasementPanel.ResumeLayout(False)
        Me.BasementPanel.PerformLayout()
        Me.ConstructionPanel.ResumeLayout(False)
        Me.ConstructionPanel.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents OverrideDesignTempsCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents DesignTempOverridesPanel As System.Windows.Forms.Panel
    Friend WithEvents ExteriorSummerTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ExteriorWinterTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalAreaBelowGradePanel As System.Windows.Forms.Panel
    Friend WithEvents TotalAreaBelowGradeMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents TotalAreaBelowGradeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalGrossAreaPanel As System.Windows.Forms.Panel
    Friend WithEvents TotalGrossAreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents TotalGrossAreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalLengthPanel As System.Windows.Forms.Panel
    Friend WithEvents TotalLengthMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents TotalLengthLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents ExcludeFromHLCalcCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents AllowCircuitsBelowCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents BasementHeightPanel As System.Windows.Forms.Panel
    Friend WithEvents BasementHeightAGInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents BasementHeightLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FullHBasementCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents DepthPanel As System.Windows.Forms.Panel
    Friend WithEvents DepthBelowGradeInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents DepthBelowGradeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeightPanel As System.Windows.Forms.Panel
    Friend WithEvents TotalWallHeightInputBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents BasementPanel As System.Windows.Forms.Panel
    Friend WithEvents BasementConstructionInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ConstructionPanel As System.Windows.Forms.Panel
    Friend WithEvents WallConstructionInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
