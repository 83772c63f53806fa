Namespace PropertyControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MJCeilingRoomsDlgControl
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.HeightPanel = New System.Windows.Forms.Panel()
        Me.HeightLabelX = New DevComponents.DotNetBar.LabelX()
        Me.HeightMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.AreaPanel = New System.Windows.Forms.Panel()
        Me.AreaLabelX = New DevComponents.DotNetBar.LabelX()
        Me.AreaMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.SpaceAbovePanel = New System.Windows.Forms.Panel()
        Me.SpaceAboveLabelX = New DevComponents.DotNetBar.LabelX()
        Me.SpaceAboveComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.DesignTempOverridesPanel = New System.Windows.Forms.Panel()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.ExteriorWinterTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ExteriorSummerTempMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.ConstructionPanel = New System.Windows.Forms.Panel()
        Me.ConstructionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.ConstructionInputTextBox = New Belderio.Heatloss.UI.BuildingConstructionInputTextBox()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.HeightPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.AreaPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.SpaceAbovePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.DesignTempOverridesPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.ConstructionPanel)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.WrapContents = False
        '
        'HeightPanel
        '
        Me.HeightPanel.Controls.Add(Me.HeightLabelX)
        Me.HeightPanel.Controls.Add(Me.HeightMeasureInputTextBox)
        Me.HeightPanel.Name = "HeightPanel"
        Me.HeightPanel.Size = New System.Drawing.Size(635, 26)
        Me.HeightLabelX.Location = New System.Drawing.Point(3, 3)
        Me.HeightLabelX.Name = "HeightLabelX"
        Me.HeightLabelX.Size = New System.Drawing.Size(200, 20)
        Me.HeightLabelX.Text = "Ceiling Height:"
        Me.HeightMeasureInputTextBox.Location = New System.Drawing.Point(210, 2)
        Me.HeightMeasureInputTextBox.Name = "HeightMeasureInputTextBox"
        Me.HeightMeasureInputTextBox.Size = New System.Drawing.Size(180, 22)
        Me.HeightMeasureInputTextBox.TabIndex = 0
        '
        'AreaPanel
        '
        Me.AreaPanel.Controls.Add(Me.AreaLabelX)
        Me.AreaPanel.Controls.Add(Me.AreaMeasureLabel)
        Me.AreaPanel.Name = "AreaPanel"
        Me.AreaPanel.Size = New System.Drawing.Size(635, 26)
        Me.AreaLabelX.Location = New System.Drawing.Point(3, 3)
        Me.AreaLabelX.Name = "AreaLabelX"
        Me.AreaLabelX.Size = New System.Drawing.Size(200, 20)
        Me.AreaLabelX.Text = "Ceiling Area:"
        Me.AreaMeasureLabel.Location = New System.Drawing.Point(210, 3)
        Me.AreaMeasureLabel.Name = "AreaMeasureLabel"
        Me.AreaMeasureLabel.Size = New System.Drawing.Size(180, 20)
        '
        'SpaceAbovePanel
        '
        Me.SpaceAbovePanel.Controls.Add(Me.SpaceAboveLabelX)
        Me.SpaceAbovePanel.Controls.Add(Me.SpaceAboveComboBoxEx)
        Me.SpaceAbovePanel.Name = "SpaceAbovePanel"
        Me.SpaceAbovePanel.Size = New System.Drawing.Size(635, 26)
        Me.SpaceAboveLabelX.Location = New System.Drawing.Point(3, 3)
        Me.SpaceAboveLabelX.Name = "SpaceAboveLabelX"
        Me.SpaceAboveLabelX.Size = New System.Drawing.Size(200, 20)
        Me.SpaceAboveLabelX.Text = "Space Above:"
        Me.SpaceAboveComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SpaceAboveComboBoxEx.Location = New System.Drawing.Point(210, 2)
        Me.SpaceAboveComboBoxEx.Name = "SpaceAboveComboBoxEx"
        Me.SpaceAboveComboBoxEx.Size = New System.Drawing.Size(260, 21)
        Me.SpaceAboveComboBoxEx.TabIndex = 1
        '
        'DesignTempOverridesPanel
        '
        Me.DesignTempOverridesPanel.Controls.Add(Me.LabelX5)
        Me.DesignTempOverridesPanel.Controls.Add(Me.ExteriorWinterTempMeasureInputTextBox)
        Me.DesignTempOverridesPanel.Controls.Add(Me.LabelX3)
        Me.DesignTempOverridesPanel.Controls.Add(Me.ExteriorSummerTempMeasureInputTextBox)
        Me.DesignTempOverridesPanel.Name = "DesignTempOverridesPanel"
        Me.DesignTempOverridesPanel.Size = New System.Drawing.Size(635, 52)
        Me.LabelX5.Location = New System.Drawing.Point(20, 3)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(183, 20)
        Me.LabelX5.Text = "Winter Temperature Above:"
        Me.ExteriorWinterTempMeasureInputTextBox.Location = New System.Drawing.Point(210, 2)
        Me.ExteriorWinterTempMeasureInputTextBox.Name = "ExteriorWinterTempMeasureInputTextBox"
        Me.ExteriorWinterTempMeasureInputTextBox.Size = New System.Drawing.Size(180, 22)
        Me.ExteriorWinterTempMeasureInputTextBox.TabIndex = 2
        Me.LabelX3.Location = New System.Drawing.Point(20, 29)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(183, 20)
        Me.LabelX3.Text = "Summer Temperature Above:"
        Me.ExteriorSummerTempMeasureInputTextBox.Location = New System.Drawing.Point(210, 28)
        Me.ExteriorSummerTempMeasureInputTextBox.Name = "ExteriorSummerTempMeasureInputTextBox"
        Me.ExteriorSummerTempMeasureInputTextBox.Size = New System.Drawing.Size(180, 22)
        Me.ExteriorSummerTempMeasureInputTextBox.TabIndex = 3
        '
        'ConstructionPanel
        '
        Me.ConstructionPanel.Controls.Add(Me.ConstructionLabelX)
        Me.ConstructionPanel.Controls.Add(Me.ConstructionInputTextBox)
        Me.ConstructionPanel.Name = "ConstructionPanel"
        Me.ConstructionPanel.Size = New System.Drawing.Size(635, 26)
        Me.ConstructionLabelX.Location = New System.Drawing.Point(3, 3)
        Me.ConstructionLabelX.Name = "ConstructionLabelX"
        Me.ConstructionLabelX.Size = New System.Drawing.Size(200, 20)
        Me.ConstructionLabelX.Text = "Ceiling Construction:"
        Me.ConstructionInputTextBox.Location = New System.Drawing.Point(210, 2)
        Me.ConstructionInputTextBox.Name = "ConstructionInputTextBox"
        Me.ConstructionInputTextBox.ShowButton = True
        Me.ConstructionInputTextBox.Size = New System.Drawing.Size(300, 22)
        Me.ConstructionInputTextBox.TabIndex = 4
        '
        'MJCeilingRoomsDlgControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "MJCeilingRoomsDlgControl"
        Me.Size = New System.Drawing.Size(804, 539)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents HeightPanel As System.Windows.Forms.Panel
    Friend WithEvents HeightLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeightMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents AreaPanel As System.Windows.Forms.Panel
    Friend WithEvents AreaLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents AreaMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents SpaceAbovePanel As System.Windows.Forms.Panel
    Friend WithEvents SpaceAboveLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpaceAboveComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents DesignTempOverridesPanel As System.Windows.Forms.Panel
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ExteriorWinterTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ExteriorSummerTempMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents ConstructionPanel As System.Windows.Forms.Panel
    Friend WithEvents ConstructionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents ConstructionInputTextBox As Belderio.Heatloss.UI.BuildingConstructionInputTextBox

End Class
End Namespace
