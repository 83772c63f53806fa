Namespace SupplyReturn
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupplyReturnSelectionControl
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
        Me.FloorplanLabelX = New DevComponents.DotNetBar.LabelX()
        Me.LengthLabelX = New DevComponents.DotNetBar.LabelX()
        Me.LengthMeasureInputTextBox = New Belderio.UI.MeasureInputTextBox()
        Me.AutoSizeCheckBoxX = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TubeLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TubeComboBoxEx = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.FittingPanel = New System.Windows.Forms.Panel()
        Me.FittingCaptionLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FittingLabelX = New DevComponents.DotNetBar.LabelX()
        Me.HeadlossPanel = New System.Windows.Forms.Panel()
        Me.TubeHeadlossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TubeHeadlossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.FittingHeadlossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.FittingHeadlossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.TotalHeadlossLabelX = New DevComponents.DotNetBar.LabelX()
        Me.TotalHeadlossMeasureLabel = New Belderio.UI.MeasureLabel()
        Me.FittingPanel.SuspendLayout()
        Me.HeadlossPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FloorplanLabelX
        '
        Me.FloorplanLabelX.Location = New System.Drawing.Point(3, 3)
        Me.FloorplanLabelX.Name = "FloorplanLabelX"
        Me.FloorplanLabelX.Size = New System.Drawing.Size(400, 20)
        '
        'LengthLabelX / LengthMeasureInputTextBox
        '
        Me.LengthLabelX.Location = New System.Drawing.Point(3, 31)
        Me.LengthLabelX.Name = "LengthLabelX"
        Me.LengthLabelX.Size = New System.Drawing.Size(180, 20)
        Me.LengthLabelX.Text = "Supply/Return Length:"
        Me.LengthMeasureInputTextBox.Location = New System.Drawing.Point(190, 29)
        Me.LengthMeasureInputTextBox.Name = "LengthMeasureInputTextBox"
        Me.LengthMeasureInputTextBox.Size = New System.Drawing.Size(180, 22)
        Me.LengthMeasureInputTextBox.TabIndex = 0
        '
        'AutoSizeCheckBoxX
        '
        Me.AutoSizeCheckBoxX.Location = New System.Drawing.Point(190, 57)
        Me.AutoSizeCheckBoxX.Name = "AutoSizeCheckBoxX"
        Me.AutoSizeCheckBoxX.Size = New System.Drawing.Size(200, 20)
        Me.AutoSizeCheckBoxX.TabIndex = 1
        Me.AutoSizeCheckBoxX.Text = "Size tubing automatically"
        '
        'TubeLabelX / TubeComboBoxEx
        '
        Me.TubeLabelX.Location = New System.Drawing.Point(3, 85)
        Me.TubeLabelX.Name = "TubeLabelX"
        Me.TubeLabelX.Size = New System.Drawing.Size(180, 20)
        Me.TubeLabelX.Text = "Tubing:"
        Me.TubeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TubeComboBoxEx.Location = New System.Drawing.Point(190, 84)
        Me.TubeComboBoxEx.Name = "TubeComboBoxEx"
        Me.TubeComboBoxEx.Size = New System.Drawing.Size(260, 21)
        Me.TubeComboBoxEx.TabIndex = 2
        '
        'FittingPanel
        '
        Me.FittingPanel.Controls.Add(Me.FittingCaptionLabelX)
        Me.FittingPanel.Controls.Add(Me.FittingLabelX)
        Me.FittingPanel.Location = New System.Drawing.Point(0, 111)
        Me.FittingPanel.Name = "FittingPanel"
        Me.FittingPanel.Size = New System.Drawing.Size(500, 26)
        Me.FittingCaptionLabelX.Location = New System.Drawing.Point(3, 3)
        Me.FittingCaptionLabelX.Name = "FittingCaptionLabelX"
        Me.FittingCaptionLabelX.Size = New System.Drawing.Size(180, 20)
        Me.FittingCaptionLabelX.Text = "Fitting:"
        Me.FittingLabelX.Location = New System.Drawing.Point(190, 3)
        Me.FittingLabelX.Name = "FittingLabelX"
        Me.FittingLabelX.Size = New System.Drawing.Size(300, 20)
        '
        'HeadlossPanel
        '
        Me.HeadlossPanel.Controls.Add(Me.TubeHeadlossLabelX)
        Me.HeadlossPanel.Controls.Add(Me.TubeHeadlossMeasureLabel)
        Me.HeadlossPanel.Controls.Add(Me.FittingHeadlossLabelX)
        Me.HeadlossPanel.Controls.Add(Me.FittingHeadlossMeasureLabel)
        Me.HeadlossPanel.Controls.Add(Me.TotalHeadlossLabelX)
        Me.HeadlossPanel.Controls.Add(Me.TotalHeadlossMeasureLabel)
        Me.HeadlossPanel.Location = New System.Drawing.Point(0, 143)
        Me.HeadlossPanel.Name = "HeadlossPanel"
        Me.HeadlossPanel.Size = New System.Drawing.Size(500, 80)
        Me.TubeHeadlossLabelX.Location = New System.Drawing.Point(3, 3)
        Me.TubeHeadlossLabelX.Name = "TubeHeadlossLabelX"
        Me.TubeHeadlossLabelX.Size = New System.Drawing.Size(180, 20)
        Me.TubeHeadlossLabelX.Text = "Tubing Head Loss:"
        Me.TubeHeadlossMeasureLabel.Location = New System.Drawing.Point(190, 3)
        Me.TubeHeadlossMeasureLabel.Name = "TubeHeadlossMeasureLabel"
        Me.TubeHeadlossMeasureLabel.Size = New System.Drawing.Size(180, 20)
        Me.FittingHeadlossLabelX.Location = New System.Drawing.Point(3, 29)
        Me.FittingHeadlossLabelX.Name = "FittingHeadlossLabelX"
        Me.FittingHeadlossLabelX.Size = New System.Drawing.Size(180, 20)
        Me.FittingHeadlossLabelX.Text = "Fitting Head Loss:"
        Me.FittingHeadlossMeasureLabel.Location = New System.Drawing.Point(190, 29)
        Me.FittingHeadlossMeasureLabel.Name = "FittingHeadlossMeasureLabel"
        Me.FittingHeadlossMeasureLabel.Size = New System.Drawing.Size(180, 20)
        Me.TotalHeadlossLabelX.Location = New System.Drawing.Point(3, 55)
        Me.TotalHeadlossLabelX.Name = "TotalHeadlossLabelX"
        Me.TotalHeadlossLabelX.Size = New System.Drawing.Size(180, 20)
        Me.TotalHeadlossLabelX.Text = "Total Head Loss:"
        Me.TotalHeadlossMeasureLabel.Location = New System.Drawing.Point(190, 55)
        Me.TotalHeadlossMeasureLabel.Name = "TotalHeadlossMeasureLabel"
        Me.TotalHeadlossMeasureLabel.Size = New System.Drawing.Size(180, 20)
        '
        'SupplyReturnSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FloorplanLabelX)
        Me.Controls.Add(Me.LengthLabelX)
        Me.Controls.Add(Me.LengthMeasureInputTextBox)
        Me.Controls.Add(Me.AutoSizeCheckBoxX)
        Me.Controls.Add(Me.TubeLabelX)
        Me.Controls.Add(Me.TubeComboBoxEx)
        Me.Controls.Add(Me.FittingPanel)
        Me.Controls.Add(Me.HeadlossPanel)
        Me.Name = "SupplyReturnSelectionControl"
        Me.Size = New System.Drawing.Size(650, 431)
        Me.FittingPanel.ResumeLayout(False)
        Me.HeadlossPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FloorplanLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LengthLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LengthMeasureInputTextBox As Belderio.UI.MeasureInputTextBox
    Friend WithEvents AutoSizeCheckBoxX As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TubeLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubeComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents FittingPanel As System.Windows.Forms.Panel
    Friend WithEvents FittingCaptionLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FittingLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeadlossPanel As System.Windows.Forms.Panel
    Friend WithEvents TubeHeadlossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TubeHeadlossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents FittingHeadlossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents FittingHeadlossMeasureLabel As Belderio.UI.MeasureLabel
    Friend WithEvents TotalHeadlossLabelX As DevComponents.DotNetBar.LabelX
    Friend WithEvents TotalHeadlossMeasureLabel As Belderio.UI.MeasureLabel

End Class
End Namespace
